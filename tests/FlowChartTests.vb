Imports Xunit

Public Class FlowChartTests
    ''' <summary>An SBR flowchart with two machines and two measuring points.</summary>
    Private Shared Function Sample() As FlowChartInformation
        ' The second machine and second measuring point leave most fields unset, so the round trip
        ' also covers default and empty values.
        Dim fc As New FlowChartInformation With {.Verfahren = VerfahrenEnum.SBR}
        ' leistungq 120.5 has a fraction, so the XML check can confirm that the number is written
        ' with a dot.
        Dim pump As New MaschinenEnum.aggregat With {.ort = "Zulauf", .art = "Kreiselpumpe", .anzahl = 2, .leistungq = 120.5F, .qeinheit = "m³/h", .pmotor = 7.5F}
        fc.MachineList.Add(New clsExportMaschine(pump, "ZPW", "P1", "Zulaufpumpe") With {
            .Id = 1, .BMKZ = "=ZPW+P1", .IstVonDB = True, .StufeIndex = 3, .MaschineIndex = 4,
            .TypEnum = MaschinenEnum.EnumMaschinenTyp.Kreiselpumpe,
            .VerfahrensstufeEnum = MaschinenEnum.EnumVerfahrensstufenTyp.Zulaufpumpwerk,
            .StrasseTypEnum = MaschinenEnum.EnumStrassenTyp.PWKreiselpumpen})
        ' The Membranmodul stage belongs to the second machine, so the XML check proves machines
        ' after the first are written too.
        fc.MachineList.Add(New clsExportMaschine(New MaschinenEnum.aggregat With {.art = "Gebläse"}, "BB", "G1", "Gebläse") With {
            .Id = 2, .TypEnum = MaschinenEnum.EnumMaschinenTyp.Drehkolbengeblaese,
            .VerfahrensstufeEnum = MaschinenEnum.EnumVerfahrensstufenTyp.Membranmodul})
        fc.MeasurementList.Add(New clsExportMessung With {.Id = 10, .Name = "Zulaufmenge", .BMKZ = "=ZM+F1", .Verfahrensstufe = "Zulauf",
            .TypEnum = MaschinenEnum.EnumMessungenTyp.F, .VerfahrensstufeEnum = MaschinenEnum.EnumVerfahrensstufenTyp.Zulaufmessung})
        fc.MeasurementList.Add(New clsExportMessung With {.Id = 11, .Name = "Druck", .Messbereich = "0-10 bar",
            .TypEnum = MaschinenEnum.EnumMessungenTyp.Druck, .VerfahrensstufeEnum = MaschinenEnum.EnumVerfahrensstufenTyp.SBR})
        Return fc
    End Function

    <Fact>
    Public Sub Serialize_writes_variant_machines_and_measuring_points()
        ' Only substrings are checked, so element order and whitespace are free. Enum values must
        ' appear by name, not by number.
        Dim xml = Seriaz.Serialize_Object_FlowChartInformation(Sample())
        For Each part In {"<Verfahren>SBR</Verfahren>", "<TypEnum>Kreiselpumpe</TypEnum>", "<VerfahrensstufeEnum>Membranmodul</VerfahrensstufeEnum>",
                          "<StrasseTypEnum>PWKreiselpumpen</StrasseTypEnum>", "<leistungq>120.5</leistungq>", "<Name>Druck</Name>", "<TypEnum>Druck</TypEnum>"}
            Assert.Contains(part, xml)
        Next
    End Sub

    <Fact>
    Public Sub DeSerialize_gives_back_the_flowchart()
        ' The round trip runs through the XML string only, with no file involved.
        Dim back = Seriaz.DeSerialize_Object_FlowChartInformation(Seriaz.Serialize_Object_FlowChartInformation(Sample()))
        Assert.Equal(VerfahrenEnum.SBR, back.Verfahren)
        Assert.Equal(2, back.MachineList.Count)
        Dim pump = back.MachineList(0)
        Assert.Equal({"ZPW", "P1", "Zulaufpumpe", "=ZPW+P1"}, {pump.StufeAbkuerz, pump.MaschineAbkuerz, pump.Name, pump.BMKZ})
        ' The aggregat read back is compared by Equals with one built by a fresh Sample, so all of
        ' its fields must survive reading.
        Assert.Equal(Sample().MachineList(0).Maschine, pump.Maschine)
        ' Id and both indices must survive the round trip, unlike AssignValues, which skips the
        ' indices.
        Assert.Equal({1, 3, 4}, {pump.Id, pump.StufeIndex, pump.MaschineIndex})
        Assert.True(pump.IstVonDB)
        Assert.Equal(MaschinenEnum.EnumStrassenTyp.PWKreiselpumpen, pump.StrasseTypEnum)
        ' The second machine had no aggregat values beyond art, yet its enums must still come
        ' back.
        Assert.Equal(MaschinenEnum.EnumMaschinenTyp.Drehkolbengeblaese, back.MachineList(1).TypEnum)
        Assert.Equal(MaschinenEnum.EnumVerfahrensstufenTyp.Membranmodul, back.MachineList(1).VerfahrensstufeEnum)
        Assert.Equal(2, back.MeasurementList.Count)
        ' The second measuring point has no BMKZ or Verfahrensstufe, so only the first is checked
        ' for them.
        Assert.Equal({"Zulaufmenge", "=ZM+F1", "Zulauf"}, {back.MeasurementList(0).Name, back.MeasurementList(0).BMKZ, back.MeasurementList(0).Verfahrensstufe})
        Assert.Equal(MaschinenEnum.EnumMessungenTyp.F, back.MeasurementList(0).TypEnum)
        Assert.Equal("0-10 bar", back.MeasurementList(1).Messbereich)
        Assert.Equal(MaschinenEnum.EnumMessungenTyp.Druck, back.MeasurementList(1).TypEnum)
        Assert.Equal(MaschinenEnum.EnumVerfahrensstufenTyp.SBR, back.MeasurementList(1).VerfahrensstufeEnum)
    End Sub

    <Fact>
    Public Sub Clone_shares_lists_while_record_copies_change_apart()
        Dim fc = Sample()
        ' The flowchart copy shares its lists with the source. Adding to the copy raises fc's
        ' machine count to 3, and clearing the copy's measurements empties fc's.
        Dim copy = fc.Clone()
        copy.MachineList.Add(New clsExportMaschine)
        copy.MeasurementList.Clear()
        Assert.Equal(3, fc.MachineList.Count)
        Assert.Empty(fc.MeasurementList)

        Dim machine = Sample().MachineList(0)
        Dim machineCopy = machine.Clone()
        ' Maschine is read, changed and assigned back. The source still reporting 7.5 shows the
        ' machine clone holds its own aggregat.
        Dim changed = machineCopy.Maschine
        changed.pmotor = 99
        machineCopy.Maschine = changed
        machineCopy.Name = "neu"
        Assert.Equal(7.5F, machine.Maschine.pmotor)
        Assert.Equal("Zulaufpumpe", machine.Name)

        Dim point = Sample().MeasurementList(0)
        ' A cloned measuring point keeps its own Name and Id, so changing them leaves the source
        ' at "Zulaufmenge" and 10.
        Dim pointCopy = point.Clone()
        pointCopy.Name = "neu"
        pointCopy.Id = 0
        Assert.Equal("Zulaufmenge", point.Name)
        Assert.Equal(10, point.Id)
    End Sub
End Class
