Imports Serialization

''' <summary>
''' Writes a flowchart with two machines and two measuring points to the file named by the first
''' argument, reads it back and prints each spreadsheet row.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        ' The first argument is the output path; the same path is written and then read back.
        Dim fileName = args(0)
        Dim fc As New FlowChartInformation With {.Verfahren = VerfahrenEnum.SBR}
        ' IstVonDB is True only for the first machine, and its pmotor and leistungq are non-zero.
        ' ExportRowTests shows that this flag and non-zero values decide whether the power and
        ' flow cells of its row are filled.
        fc.MachineList.Add(New clsExportMaschine(New MaschinenEnum.aggregat With {.ort = "Zulauf", .art = "Kreiselpumpe", .pmotor = 7.5F,
                                                 .leistungq = 120, .qeinheit = "m³/h"}, "ZPW", "P1", "Zulaufpumpe") With {.Id = 1, .BMKZ = "=ZPW+P1", .IstVonDB = True})
        fc.MachineList.Add(New clsExportMaschine(New MaschinenEnum.aggregat With {.ort = "Belebung", .art = "Drehkolbengebläse", .pmotor = 30,
                                                 .qeinheit = "Nm³/h"}, "BB", "G1", "Gebläse 1") With {.Id = 2, .BMKZ = "=BB+G1"})
        fc.MeasurementList.Add(New clsExportMessung With {.Id = 10, .Verfahrensstufe = "Zulauf", .BMKZ = "=ZM+F1", .Name = "Zulaufmenge"})
        fc.MeasurementList.Add(New clsExportMessung With {.Id = 11, .Verfahrensstufe = "Belebung", .BMKZ = "=BB+O1", .Name = "Sauerstoff"})

        ' WriteStringToFile reports failure by returning False rather than throwing, as
        ' WriteStringToFileTests checks, so exit code 1 comes from that result.
        If Not Seriaz.WriteStringToFile(Seriaz.Serialize_Object_FlowChartInformation(fc), fileName) Then
            Console.Error.WriteLine("Cannot write " & fileName)
            Return 1
        End If
        ' The file is parsed again, so the printed rows show what survived the XML round trip
        ' rather than the objects built above.
        Dim back = Seriaz.DeSerialize_Object_FlowChartInformation(IO.File.ReadAllText(fileName))
        Console.WriteLine("Verfahren: " & back.Verfahren.ToString())
        For Each machine In back.MachineList
            Console.WriteLine("Maschine: " & String.Join(" | ", machine.ToExcelStringArray()))
        Next
        For Each point In back.MeasurementList
            Console.WriteLine("Messung: " & String.Join(" | ", point.ToExcelStringArray()))
        Next
        ' Exit code 0 means the flowchart was written and read back.
        Return 0
    End Function
End Module
