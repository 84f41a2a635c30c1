Imports System.IO
Imports Xunit

Public Class WriteStringToFileTests
    <Fact>
    Public Sub Writes_creates_folder_overwrites_and_appends()
        ' A random folder under the temp path keeps runs apart. Its "neu" subfolder does not
        ' exist, so the first write must create it.
        Dim root = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim file = Path.Combine(root, "neu", "text.xml")
        Dim bare = Path.GetRandomFileName()
        Try
            Assert.True(Seriaz.WriteStringToFile("erste", file))
            Assert.Equal("erste", IO.File.ReadAllText(file))
            ' Without the append argument, a second write replaces the content.
            Assert.True(Seriaz.WriteStringToFile("zweite", file))
            Assert.Equal("zweite", IO.File.ReadAllText(file))
            ' Passing True as the third argument appends to the existing text.
            Assert.True(Seriaz.WriteStringToFile("+dritte", file, True))
            Assert.Equal("zweite+dritte", IO.File.ReadAllText(file))
            ' A bare file name with no folder part is written relative to the current directory
            ' and deleted in Finally.
            Assert.True(Seriaz.WriteStringToFile("hier", bare))
            Assert.Equal("hier", IO.File.ReadAllText(bare))
        Finally
            IO.File.Delete(bare)
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Gives_false_when_folder_or_file_cannot_be_written()
        Dim root = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(root)
        Dim blocker = Path.Combine(root, "datei")
        Try
            IO.File.WriteAllText(blocker, "x")
            ' This path runs through an existing file as if it were a folder, so it cannot be
            ' created, and False is expected instead of an exception.
            Assert.False(Seriaz.WriteStringToFile("text", Path.Combine(blocker, "unter", "text.xml")))
            Assert.False(Seriaz.WriteStringToFile("text", root))
            ' The failed writes must leave the blocking file's content untouched.
            Assert.Equal("x", IO.File.ReadAllText(blocker))
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub
End Class
