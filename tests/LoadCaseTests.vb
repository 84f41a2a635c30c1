Imports System.Reflection
Imports Xunit

Public Class LoadCaseTests
    ''' <summary>Inputs that Set_default keeps, as its comment names them.</summary>
    Private Shared ReadOnly Kept As String() = {"T", "TSBB", "CNZB", "SNO3ZB", "SNH4AN", "SNorgAN", "XorgNBM",
        "fC", "fN", "Druck_a", "Ober_a", "fint", "f_belastung", "oc_a", "LD"}

    ''' <summary>A load case whose every property holds its own value: True, or its index plus 0.25.</summary>
    Private Shared Function Filled() As LastfallVar
        Dim lf As New LastfallVar
        Dim props = GetType(LastfallVar).GetProperties()
        ' Booleans get True and every other property gets its index plus 0.25. For example, the
        ' property at index 3 holds 3.25, so values are distinct and non-default, and any field
        ' swapped or lost in a round trip fails.
        For i = 0 To props.Length - 1
            props(i).SetValue(lf, If(props(i).PropertyType Is GetType(Boolean), CObj(True), CObj(i + 0.25F)))
        Next
        Return lf
    End Function

    <Fact>
    Public Sub Serialize_masks_every_double_quote()
        ' The serialized text must contain no double quote. The XML declaration starts with the
        ' marker written in place of each quote.
        Dim text = Seriaz.Serialize_Object_LastfallVar(Filled())
        Assert.DoesNotContain("""", text)
        Assert.StartsWith("<?xml version=$$##$$1.0$$##$$", text)
        ' Element names with umlauts and mixed case must be written exactly as the property names
        ' are spelled.
        For Each element In {"<üsd>", "<Üsp>", "<ÜSdC>", "<tTSaerob2>", "<SNO3D3ist>"}
            Assert.Contains(element, text)
        Next
    End Sub

    <Fact>
    Public Sub DeSerialize_gives_back_every_value()
        Dim source = Filled()
        Dim copy = Seriaz.DeSerialize_Object_LastfallVar(Seriaz.Serialize_Object_LastfallVar(source))
        ' NotSame ensures deserializing builds a new object; AssertSameProperties then compares
        ' every value.
        Assert.NotSame(source, copy)
        AssertSameProperties(source, copy)
    End Sub

    <Fact>
    Public Sub DeSerialize_reads_plain_quotes_and_rejects_malformed_text()
        Dim source = Filled()
        ' Turning the markers back into real quotes gives standard XML, which the deserializer
        ' must also accept.
        Dim plain = Seriaz.Serialize_Object_LastfallVar(source).Replace("$$##$$", """")
        AssertSameProperties(source, Seriaz.DeSerialize_Object_LastfallVar(plain))
        ' An unclosed element and a non-numeric value must both raise InvalidOperationException.
        Assert.Throws(Of InvalidOperationException)(Function() Seriaz.DeSerialize_Object_LastfallVar("<LastfallVar><T>1</LastfallVar>"))
        Assert.Throws(Of InvalidOperationException)(Function() Seriaz.DeSerialize_Object_LastfallVar("<LastfallVar><T>abc</T></LastfallVar>"))
    End Sub

    <Fact>
    Public Sub Set_default_resets_calculated_values_and_keeps_the_named_inputs()
        Dim source = Filled()
        ' Set_default runs on a clone so that the source keeps the filled values to compare
        ' against.
        Dim lf = source.clone()
        lf.Set_default()
        For Each p As PropertyInfo In GetType(LastfallVar).GetProperties()
            If Kept.Contains(p.Name) Then
                Assert.True(Equals(p.GetValue(source), p.GetValue(lf)), p.Name)
            Else
                ' Every property not in Kept must equal its type's default as built by
                ' Activator.CreateInstance, which is 0 or False.
                Assert.True(Equals(Activator.CreateInstance(p.PropertyType), p.GetValue(lf)), p.Name)
            End If
        Next
    End Sub

    <Fact>
    Public Sub Clone_changes_apart_from_its_source()
        Dim source = Filled()
        Dim copy = source.clone()
        copy.üsd = -1
        copy.OVhmin_check = False
        ' Filled is deterministic, so comparing the source with a fresh Filled proves the changes
        ' to the copy did not reach it.
        AssertSameProperties(Filled(), source)
    End Sub
End Class
