Imports Xunit

Module PropertyAssert
    ''' <summary>Asserts that every public property of actual equals expected's, except those named in skip.</summary>
    Sub AssertSameProperties(Of T)(expected As T, actual As T, ParamArray skip As String())
        For Each p In GetType(T).GetProperties()
            If Not skip.Contains(p.Name) Then Assert.True(Equals(p.GetValue(expected), p.GetValue(actual)), p.Name)
        Next
    End Sub
End Module
