' Holds one set of numeric and flag values as a LastfallVar and converts it, and a
' FlowChartInformation, to and from XML text with XmlSerializer, plus a helper that writes text to
' a file. LastfallVar keeps each value in a private field behind a public read/write property, and
' those properties are what XmlSerializer writes and reads, so their names are the XML element
' names. Serialize_Object_LastfallVar swaps every double quote for the marker $$##$$ and
' DeSerialize_Object_LastfallVar swaps it back first, so the two form a matched pair. The
' FlowChartInformation pair does no such swap.
Imports System.IO
Imports System.Xml.Serialization


Public Class LastfallVar

    ''' <summary>
    ''' Every field is a Single or Boolean starting at 0 or False, so a new instance, and any
    ''' element absent from the XML being read, both give zero or False.
    ''' </summary>
    Private T1 As Single = 0
    Private TSBB1 As Single = 0
    Private CNZB1 As Single = 0
    Private SNO3ZB1 As Single = 0
    Private SNH4AN1 As Single = 0
    Private SNorgAN1 As Single = 0
    Private XorgNBM1 As Single = 0
    Private SNO3AN1 As Single = 0
    Private SNO3D1 As Single = 0
    Private SNO3D12 As Single = 0
    Private SNO3D13 As Single = 0
    Private tTS1 As Single = 0
    Private tTSaerob1 As Single = 0
    Private tTSaerob1_2 As Single = 0
    Private fC1 As Single = 0
    Private fN1 As Single = 0
    Private VDV1 As Single = 0
    Private VDV_choosen1 As Single = 0
    Private tL1 As Single = 0
    Private OVdC1 As Single = 0
    Private OVdN1 As Single = 0
    Private OVdD1 As Single = 0
    Private OVh1 As Single = 0
    Private OVhmin1 As Single = 0
    Private OVhmin1_check As Boolean = False
    Private cx1 As Single = 0
    Private Patm1 As Single = 0
    Private Druck_a1 As Single = 0
    Private Druck_SOTR1 As Single = 0
    Private Druck_QL1 As Single = 0
    Private Ober_a1 As Single = 0
    Private Ober_SOTR1 As Single = 0
    Private üsd1 As Single = 0
    Private fint1 As Single = 0
    Private f_belastung1 As Single = 0
    Private Üsp_Basic1 As Single = 0
    Private Üsp1 As Single = 0
    Private fSBR1 As Single = 0
    Private oc_a1 As Single = 0
    Private LD1 As Single = 0
    Private ÜSdC1 As Single = 0
    Private XcsbBM1 As Single = 0
    Private XCSBinertBM1 As Single = 0
    Private XorgNinertBM1 As Single = 0
    Private x1 As Single = 0
    Private OVClaInt1 As Single = 0
    Private OVC1 As Single = 0
    Private OVCD1 As Single = 0
    Private PF1 As Single = 0
    Private SNH4AN_isCalculated1 As Boolean = False
    Private SOTR_MBR_CrossFlow1 As Single = 0


    ''' <summary>
    ''' XmlSerializer creates the object through a public parameterless constructor before filling
    ''' its properties; adding another constructor without keeping this one would break
    ''' deserialization.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Resets only part of the state: T, TSBB, CNZB, SNO3ZB, SNH4AN, SNorgAN, XorgNBM, fC, fN,
    ''' Druck_a, Ober_a, fint, f_belastung, oc_a and LD keep their current values, so a caller can
    ''' clear results while keeping those values.
    ''' </summary>
    Public Sub Set_default()


        SNO3AN1 = 0
        SNO3D1 = 0
        SNO3D13 = 0
        tTS1 = 0
        tTSaerob1 = 0
        tTSaerob1_2 = 0
        VDV1 = 0
        VDV_choosen1 = 0
        tL1 = 0
        OVdC1 = 0
        OVdN1 = 0
        OVdD1 = 0
        OVh1 = 0
        OVhmin1 = 0
        OVhmin1_check = False
        cx1 = 0
        Patm1 = 0
        Druck_SOTR1 = 0
        Druck_QL1 = 0
        Ober_SOTR1 = 0
        üsd1 = 0
        Üsp_Basic1 = 0
        Üsp1 = 0
        fSBR1 = 0
        ÜSdC1 = 0
        XcsbBM1 = 0
        XCSBinertBM1 = 0
        XorgNinertBM1 = 0
        OVClaInt1 = 0
        OVC1 = 0
        OVCD1 = 0
        x1 = 0
        PF1 = 0
        ' The flag returns to False while SNH4AN itself keeps its value, since SNH4AN1 is not
        ' among the reset fields.
        SNH4AN_isCalculated1 = False
        SOTR_MBR_CrossFlow1 = 0


    End Sub
    ''' <summary>
    ''' Each property here only reads or writes its backing field with no checks, so any Single,
    ''' including negative or NaN values, is stored as given.
    ''' </summary>
    Public Property SOTR_MBR_CrossFlow() As Single
        Get

            Return SOTR_MBR_CrossFlow1

        End Get
        Set(ByVal value As Single)
            SOTR_MBR_CrossFlow1 = value
        End Set
    End Property

    Public Property SNH4AN_isCalculated() As Boolean
        Get

            Return SNH4AN_isCalculated1

        End Get
        Set(ByVal value As Boolean)
            SNH4AN_isCalculated1 = value
        End Set
    End Property

    Public Property PF() As Single
        Get

            Return PF1

        End Get
        Set(ByVal value As Single)
            PF1 = value
        End Set
    End Property

    Public Property OVCD() As Single
        Get

            Return OVCD1

        End Get
        Set(ByVal value As Single)
            OVCD1 = value
        End Set
    End Property

    Public Property OVC() As Single
        Get

            Return OVC1

        End Get
        Set(ByVal value As Single)
            OVC1 = value
        End Set
    End Property

    Public Property OVClaInt() As Single
        Get

            Return OVClaInt1

        End Get
        Set(ByVal value As Single)
            OVClaInt1 = value
        End Set
    End Property

    Public Property x() As Single
        Get

            Return x1

        End Get
        Set(ByVal value As Single)
            x1 = value
        End Set
    End Property

    Public Property XorgNinertBM() As Single
        Get

            Return XorgNinertBM1

        End Get
        Set(ByVal value As Single)
            XorgNinertBM1 = value
        End Set
    End Property

    Public Property XCSBinertBM() As Single
        Get

            Return XCSBinertBM1

        End Get
        Set(ByVal value As Single)
            XCSBinertBM1 = value
        End Set
    End Property

    Public Property XcsbBM() As Single
        Get

            Return XcsbBM1

        End Get
        Set(ByVal value As Single)
            XcsbBM1 = value
        End Set
    End Property

    Public Property ÜSdC() As Single
        Get

            Return ÜSdC1

        End Get
        Set(ByVal value As Single)
            ÜSdC1 = value
        End Set
    End Property

    Public Property LD() As Single
        Get

            Return LD1

        End Get
        Set(ByVal value As Single)
            LD1 = value
        End Set
    End Property

    Public Property oc_a() As Single
        Get

            Return oc_a1

        End Get
        Set(ByVal value As Single)
            oc_a1 = value
        End Set
    End Property

    Public Property fSBR() As Single
        Get

            Return fSBR1

        End Get
        Set(ByVal value As Single)
            fSBR1 = value
        End Set
    End Property

    Public Property Üsp() As Single
        Get

            Return Üsp1

        End Get
        Set(ByVal value As Single)
            Üsp1 = value
        End Set
    End Property

    Public Property Üsp_Basic() As Single
        Get

            Return Üsp_Basic1

        End Get
        Set(ByVal value As Single)
            Üsp_Basic1 = value
        End Set
    End Property

    Public Property f_belastung() As Single
        Get

            Return f_belastung1

        End Get
        Set(ByVal value As Single)
            f_belastung1 = value
        End Set
    End Property
    Public Property fint() As Single
        Get

            Return fint1

        End Get
        Set(ByVal value As Single)
            fint1 = value
        End Set
    End Property

    Public Property üsd() As Single
        Get

            Return üsd1

        End Get
        Set(ByVal value As Single)
            üsd1 = value
        End Set
    End Property
    ''' <summary>
    ''' The XML element is named tTSaerob2 while the field is tTSaerob1_2; renaming the property
    ''' renames the element, and XML written under the old name is then skipped on reading, leaving
    ''' the value at 0.
    ''' </summary>
    Public Property tTSaerob2() As Single
        Get

            Return tTSaerob1_2

        End Get
        Set(ByVal value As Single)
            tTSaerob1_2 = value
        End Set
    End Property

    Public Property tTSaerob() As Single
        Get

            Return tTSaerob1

        End Get
        Set(ByVal value As Single)
            tTSaerob1 = value
        End Set
    End Property

    Public Property VDV_choosen() As Single
        Get

            Return VDV_choosen1

        End Get
        Set(ByVal value As Single)
            VDV_choosen1 = value
        End Set
    End Property

    Public Property OVhmin_check() As Boolean
        Get

            Return OVhmin1_check

        End Get
        Set(ByVal value As Boolean)
            OVhmin1_check = value
        End Set
    End Property

    Public Property SNO3D() As Single
        Get

            Return SNO3D1

        End Get
        Set(ByVal value As Single)
            SNO3D1 = value
        End Set
    End Property

    ''' <summary>
    ''' Backs SNO3D13 under the name SNO3D3ist, which is the element name used in the XML.
    ''' </summary>
    Public Property SNO3D3ist() As Single
        Get
            Return SNO3D13

        End Get
        Set(ByVal value As Single)
            SNO3D13 = value
        End Set
    End Property

    Public Property Patm() As Single
        Get

            Return Patm1

        End Get
        Set(ByVal value As Single)
            Patm1 = value
        End Set
    End Property

    Public Property Ober_SOTR() As Single
        Get

            Return Ober_SOTR1

        End Get
        Set(ByVal value As Single)
            Ober_SOTR1 = value
        End Set
    End Property

    Public Property Ober_a() As Single
        Get

            Return Ober_a1

        End Get
        Set(ByVal value As Single)
            Ober_a1 = value
        End Set
    End Property

    Public Property Druck_QL() As Single
        Get

            Return Druck_QL1

        End Get
        Set(ByVal value As Single)
            Druck_QL1 = value
        End Set
    End Property

    Public Property Druck_SOTR() As Single
        Get

            Return Druck_SOTR1

        End Get
        Set(ByVal value As Single)
            Druck_SOTR1 = value
        End Set
    End Property

    Public Property Druck_a() As Single
        Get

            Return Druck_a1

        End Get
        Set(ByVal value As Single)
            Druck_a1 = value
        End Set
    End Property

    Public Property cx() As Single
        Get

            Return cx1

        End Get
        Set(ByVal value As Single)
            cx1 = value
        End Set
    End Property

    Public Property OVhmin() As Single
        Get

            Return OVhmin1

        End Get
        Set(ByVal value As Single)
            OVhmin1 = value
        End Set
    End Property

    Public Property OVh() As Single
        Get

            Return OVh1

        End Get
        Set(ByVal value As Single)
            OVh1 = value
        End Set
    End Property

    Public Property OVdD() As Single
        Get

            Return OVdD1

        End Get
        Set(ByVal value As Single)
            OVdD1 = value
        End Set
    End Property

    Public Property OVdN() As Single
        Get

            Return OVdN1

        End Get
        Set(ByVal value As Single)
            OVdN1 = value
        End Set
    End Property

    Public Property OVdC() As Single
        Get

            Return OVdC1

        End Get
        Set(ByVal value As Single)
            OVdC1 = value
        End Set
    End Property

    Public Property tL() As Single
        Get

            Return tL1

        End Get
        Set(ByVal value As Single)
            tL1 = value
        End Set
    End Property

    Public Property VDV() As Single
        Get

            Return VDV1

        End Get
        Set(ByVal value As Single)
            VDV1 = value
        End Set
    End Property

    Public Property fN() As Single
        Get

            Return fN1

        End Get
        Set(ByVal value As Single)
            fN1 = value
        End Set
    End Property

    Public Property fC() As Single
        Get

            Return fC1

        End Get
        Set(ByVal value As Single)
            fC1 = value
        End Set
    End Property

    Public Property tTS() As Single
        Get

            Return tTS1

        End Get
        Set(ByVal value As Single)
            tTS1 = value
        End Set
    End Property


    Public Property SNO3AN() As Single
        Get

            Return SNO3AN1

        End Get
        Set(ByVal value As Single)
            SNO3AN1 = value
        End Set
    End Property

    Public Property XorgNBM() As Single
        Get

            Return XorgNBM1

        End Get
        Set(ByVal value As Single)
            XorgNBM1 = value
        End Set
    End Property

    Public Property SNorgAN() As Single
        Get

            Return SNorgAN1

        End Get
        Set(ByVal value As Single)
            SNorgAN1 = value
        End Set
    End Property

    Public Property SNH4AN() As Single
        Get

            Return SNH4AN1

        End Get
        Set(ByVal value As Single)
            SNH4AN1 = value
        End Set
    End Property

    Public Property SNO3ZB() As Single
        Get

            Return SNO3ZB1

        End Get
        Set(ByVal value As Single)
            SNO3ZB1 = value
        End Set
    End Property

    Public Property CNZB() As Single
        Get

            Return CNZB1

        End Get
        Set(ByVal value As Single)
            CNZB1 = value
        End Set
    End Property

    Public Property T() As Single
        Get

            Return T1

        End Get
        Set(ByVal value As Single)
            T1 = value
        End Set
    End Property

    Public Property TSBB() As Single
        Get

            Return TSBB1

        End Get
        Set(ByVal value As Single)
            TSBB1 = value
        End Set
    End Property


    ''' <summary>
    ''' MemberwiseClone copies every field; because all fields are Single or Boolean, the copy
    ''' shares nothing with the original and can be changed independently.
    ''' </summary>
    Public Function clone() As LastfallVar
        Return DirectCast(Me.MemberwiseClone, LastfallVar)
    End Function
End Class
''' <summary>
''' Each function builds a new XmlSerializer for its type on every call and works through an
''' in-memory string, so no state is kept between calls.
''' </summary>
Public Module Seriaz


#Region "VariablenFormatting"

    ''' <summary>
    '''   DeSerialize from the given XML 
    '''   back to the object.
    ''' </summary> 

    'Verfahren
    Public Function DeSerialize_Object_LastfallVar(ByVal str As String) As LastfallVar

        Dim lastfallFromXML As LastfallVar
        Dim myXmlSerializer As XmlSerializer = New XmlSerializer(GetType(LastfallVar))
        ' Reverses the swap made on serializing: version=$$##$$1.0$$##$$ in the declaration
        ' becomes version="1.0" again, and text that already has real quotes passes through
        ' unchanged. A Nothing argument throws here.
        str = str.Replace("$$##$$", Chr(34))
        Dim rdr As New StringReader(str)
        ' Malformed XML, or a root element other than LastfallVar, makes Deserialize throw
        ' InvalidOperationException, which reaches the caller.
        lastfallFromXML = DirectCast(myXmlSerializer.Deserialize(rdr), LastfallVar)

        rdr.Close()
        ' Returns a field-by-field copy of the object just read rather than that object itself.
        Return lastfallFromXML.clone

    End Function

    ''' <summary>
    ''' Objekt wird in einen XML String umgewandelt
    ''' </summary>
    Public Function Serialize_Object_LastfallVar(ByVal obj As Object) As String

        Dim myXmlSerializer As XmlSerializer = New XmlSerializer(GetType(LastfallVar))
        Dim w As New StringWriter
        ' StringWriter reports UTF-16, so the XML declaration written here names utf-16 as its
        ' encoding.
        myXmlSerializer.Serialize(w, obj)
        Dim output As String = w.ToString
        w.Close()
        ' Every double quote, in the declaration, the namespace attributes and anywhere else,
        ' becomes $$##$$; only DeSerialize_Object_LastfallVar turns the marker back, so the result
        ' is not plain XML for other readers.
        Return output.Replace(Chr(34), "$$##$$")
    End Function
#End Region


#Region "VariablenFlowChart"

    'Verfahren
    Public Function DeSerialize_Object_FlowChartInformation(ByVal str As String) As FlowChartInformation

        Dim flowChartFromXML As FlowChartInformation
        Dim myXmlSerializer As XmlSerializer = New XmlSerializer(GetType(FlowChartInformation))
        ' No marker is turned back into a quote here, so the input must contain real double
        ' quotes; a string carrying $$##$$ markers is not valid XML and Deserialize throws.
        Dim rdr As New StringReader(str)
        flowChartFromXML = DirectCast(myXmlSerializer.Deserialize(rdr), FlowChartInformation)
        rdr.Close()
        Return flowChartFromXML

    End Function

    ''' <summary>
    ''' Objekt wird in einen XML String umgewandelt
    ''' </summary>
    Public Function Serialize_Object_FlowChartInformation(ByVal obj As FlowChartInformation) As String

        Dim myXmlSerializer As XmlSerializer = New XmlSerializer(GetType(FlowChartInformation))
        Dim w As New StringWriter
        myXmlSerializer.Serialize(w, obj)
        Dim output As String = w.ToString
        w.Close()
        ' Returned with its quotes intact, matching what DeSerialize_Object_FlowChartInformation
        ' expects.
        Return output
    End Function
#End Region
    ''' <summary>
    ''' Returns True only when the text was written; a folder that cannot be created or a failed
    ''' write both end in False without an exception reaching the caller.
    ''' </summary>
    Public Function WriteStringToFile(ByVal content As String, ByVal fileName As String, Optional ByVal append As Boolean = False) As Boolean
        ' Sets the function's result first, so every exit that does not reach the Return True,
        ' including the empty Catch below, yields False.
        WriteStringToFile = False
        Dim directoryName As String = IO.Path.GetDirectoryName(fileName)
        ' A file name without a folder part is written in the current directory. If the folder
        ' cannot be created, the function ends here with False and no write is tried.
        If (directoryName <> "" AndAlso Not IO.Directory.Exists(directoryName)) Then
            Try
                IO.Directory.CreateDirectory(directoryName)
            Catch
                WriteStringToFile = False
                Exit Function
            End Try
        End If
        Try
            ' With append True the text is added to the end of the file; with the default False
            ' any existing file is replaced. A missing file is created in both cases.
            My.Computer.FileSystem.WriteAllText(fileName,
                                                content, append)
            Return True
        Catch
        End Try
    End Function
End Module
