Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class ExportRowTests
    ''' <summary>
    ''' Text fields are fixed and only the database flag and the three figures vary, so each case
    ''' isolates the rules for cells 12, 13 and 18.
    ''' </summary>
    Private Shared Function Machine(fromDb As Boolean, pmotor As Single, paufnahme As Single, leistungq As Single) As clsExportMaschine
        Dim agg As New MaschinenEnum.aggregat With {.ort = "Belebung", .art = "Rührwerk", .pmotor = pmotor, .paufnahme = paufnahme,
                                                   .leistungq = leistungq, .qeinheit = "m³/h"}
        Return New clsExportMaschine(agg, "BB", "RW1", "Rührwerk 1") With {.Id = 7, .BMKZ = "=BB+RW1", .Hersteller = "Hersteller",
            .Spannung = "400 V", .U = "1450", .IstVonDB = fromDb}
    End Function

    <Fact>
    Public Sub Machine_row_fills_its_cells_by_the_rules()
        Dim saved = Thread.CurrentThread.CurrentCulture
        ' Expected numbers use en-US separators (1234.5 is written "1,234.50"), so the culture is
        ' pinned here and restored in Finally even when an assertion fails.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Try
            ' With fromDb True, pmotor 1234.5 and the rest zero, the row has 23 cells. Cell 12
            ' holds pmotor with grouping and two decimals, while zero paufnahme and leistungq
            ' leave cells 13 and 18 as Nothing, like every unset column.
            Dim row = Machine(True, 1234.5F, 0, 0).ToExcelStringArray()
            Assert.Equal(23, row.Length)
            Dim expected(22) As String
            expected(0) = "7" : expected(1) = "Belebung" : expected(2) = "=BB+RW1" : expected(3) = "Rührwerk 1"
            expected(6) = "Hersteller" : expected(7) = "Rührwerk" : expected(10) = "400 V" : expected(12) = "1,234.50"
            expected(14) = "1450" : expected(19) = "m³/h"
            Assert.Equal(expected, row)

            ' With pmotor 0, cell 12 is Nothing while paufnahme 2.25 fills cell 13, so a zero
            ' figure is treated as absent.
            row = Machine(True, 0, 2.25F, 80).ToExcelStringArray()
            Assert.Null(row(12))
            Assert.Equal("2.25", row(13))
            Assert.Equal("80.00", row(18))

            ' With IstVonDB False, both motor cells stay Nothing despite non-zero values, yet
            ' leistungq still fills cell 18. Only cells 12 and 13 depend on the flag.
            row = Machine(False, 1234.5F, 2.25F, 80).ToExcelStringArray()
            Assert.Null(row(12))
            Assert.Null(row(13))
            Assert.Equal("80.00", row(18))
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub Measuring_point_row_fills_cells_0_2_3_and_4()
        Dim point As New clsExportMessung With {.Id = 5, .Verfahrensstufe = "Nachklärung", .BMKZ = "=NK+L1", .Name = "Füllstand",
                                                .Hersteller = "Hersteller", .Messbereich = "0-5 m", .ItemAbkuerz = "L1"}
        ' The row has seven cells. Hersteller, Messbereich and ItemAbkuerz are set but appear
        ' nowhere, and cells 1, 5 and 6 stay Nothing.
        Assert.Equal({"5", Nothing, "Nachklärung", "=NK+L1", "Füllstand", Nothing, Nothing}, point.ToExcelStringArray())
    End Sub

    <Fact>
    Public Sub AssignValues_takes_over_values_but_not_the_indices()
        ' Distinct indices and Name "alt" let the test see which values AssignValues overwrites
        ' and which it keeps.
        Dim target As New clsExportMaschine With {.StufeIndex = 1, .MaschineIndex = 2, .Name = "alt"}
        Dim source = Machine(True, 3, 4, 5)
        source.AendDatum = "2026-01-01" : source.Ueberwachung = "Thermo" : source.ExBereich = "Zone 1" : source.SchutzartIP = "IP55"
        source.Stromstaerke = "10 A" : source.Bemerkung = "Bem" : source.ExcelRowNumber = 9 : source.StufeIndex = 8 : source.MaschineIndex = 9
        source.TypEnum = MaschinenEnum.EnumMaschinenTyp.Ruehrwerk
        source.VerfahrensstufeEnum = MaschinenEnum.EnumVerfahrensstufenTyp.Belebung
        source.StrasseTypEnum = MaschinenEnum.EnumStrassenTyp.Rund
        target.AssignValues(source)
        ' Every public property except the two indices must match the source, including the extra
        ' strings and the three enums set just above.
        AssertSameProperties(source, target, "StufeIndex", "MaschineIndex")
        Assert.Equal({1, 2}, {target.StufeIndex, target.MaschineIndex})

        ' Passing Nothing must leave the target unchanged, neither throwing nor clearing it.
        target.AssignValues(Nothing)
        Assert.Equal("Rührwerk 1", target.Name)
        Assert.Equal({1, 2}, {target.StufeIndex, target.MaschineIndex})
    End Sub
End Class
