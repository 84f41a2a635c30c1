''' <summary>
''' Holds one machine record for export. An aggregat value sits alongside descriptive strings, a
''' database-origin flag, three enum classifications and two indices. Instances are built empty or
''' from an aggregat plus optional abbreviations and name. They can be duplicated with Clone or
''' overwritten from another instance with AssignValues. ToExcelStringArray flattens the record into
''' a fixed 23-slot row, mixing the class's own strings with fields read from the aggregat.
''' </summary>
Public Class clsExportMaschine

    ''' <summary>
    ''' Source of the location, type, power and flow values that ToExcelStringArray writes into the
    ''' row.
    ''' </summary>
    Private maschine_ As MaschinenEnum.aggregat
    Private id_ As Integer
    Private name_ As String
    Private BMKZ_ As String
    Private ExcelRowNumber_ As Integer
    Private maschineAbkuerz_ As String
    Private stufeAbkuerz_ As String
    Private hersteller_ As String
    Private spannung_ As String
    Private U_ As String
    Private stromstaerke_ As String
    Private schutzartIP_ As String
    Private exBereich_ As String
    Private ueberwachung_ As String
    Private bemerkung_ As String
    Private aendDatum_ As String
    ''' <summary>
    ''' Gates the two motor-power columns in ToExcelStringArray; when False, slots 12 and 13 stay
    ''' empty even if the aggregat carries power values.
    ''' </summary>
    Private istVonDB_ As Boolean
    Private typEnum_ As MaschinenEnum.EnumMaschinenTyp
    Private verfahrensstufeEnum_ As MaschinenEnum.EnumVerfahrensstufenTyp
    Private strasseTypEnum_ As MaschinenEnum.EnumStrassenTyp
    ''' <summary>
    ''' StufeIndex and MaschineIndex are set by neither constructor nor AssignValues, so a target of
    ''' AssignValues keeps its own indices; only Clone carries them over.
    ''' </summary>
    Private stufeIndex_ As Integer
    Private maschineIndex_ As Integer


    Public Property StufeIndex As Integer
        Get
            Return stufeIndex_
        End Get
        Set(value As Integer)
            stufeIndex_ = value
        End Set
    End Property


    Public Property MaschineIndex As Integer
        Get
            Return maschineIndex_
        End Get
        Set(value As Integer)
            maschineIndex_ = value
        End Set
    End Property
    Public Property StrasseTypEnum() As MaschinenEnum.EnumStrassenTyp
        Get
            Return strasseTypEnum_
        End Get
        Set(value As MaschinenEnum.EnumStrassenTyp)
            strasseTypEnum_ = value
        End Set
    End Property
    Public Property VerfahrensstufeEnum() As MaschinenEnum.EnumVerfahrensstufenTyp
        Get
            Return verfahrensstufeEnum_
        End Get
        Set(value As MaschinenEnum.EnumVerfahrensstufenTyp)
            verfahrensstufeEnum_ = value
        End Set
    End Property
    Public Property TypEnum() As MaschinenEnum.EnumMaschinenTyp
        Get
            Return typEnum_
        End Get
        Set(value As MaschinenEnum.EnumMaschinenTyp)
            typEnum_ = value
        End Set
    End Property

    Public Property IstVonDB() As Boolean
        Get
            Return istVonDB_
        End Get
        Set(ByVal value As Boolean)
            istVonDB_ = value
        End Set
    End Property

    Public Property BMKZ() As String
        Get
            Return BMKZ_
        End Get
        Set(ByVal value As String)
            BMKZ_ = value
        End Set
    End Property

    Public Property ExcelRowNumber() As Integer
        Get
            Return ExcelRowNumber_
        End Get
        Set(ByVal value As Integer)
            ExcelRowNumber_ = value
        End Set
    End Property

    Public Property Id() As Integer
        Get
            Return id_
        End Get
        Set(ByVal value As Integer)
            id_ = value
        End Set
    End Property

    Public Property AendDatum() As String
        Get
            Return aendDatum_
        End Get
        Set(ByVal value As String)
            aendDatum_ = value
        End Set
    End Property

    Public Property Bemerkung() As String
        Get
            Return bemerkung_
        End Get
        Set(ByVal value As String)
            bemerkung_ = value
        End Set
    End Property

    Public Property Ueberwachung() As String
        Get
            Return ueberwachung_
        End Get
        Set(ByVal value As String)
            ueberwachung_ = value
        End Set
    End Property

    Public Property ExBereich() As String
        Get
            Return exBereich_
        End Get
        Set(ByVal value As String)
            exBereich_ = value
        End Set
    End Property

    Public Property SchutzartIP() As String
        Get
            Return schutzartIP_
        End Get
        Set(ByVal value As String)
            schutzartIP_ = value
        End Set
    End Property

    Public Property Stromstaerke() As String
        Get
            Return stromstaerke_
        End Get
        Set(ByVal value As String)
            stromstaerke_ = value
        End Set
    End Property

    Public Property U() As String
        Get
            Return U_
        End Get
        Set(ByVal value As String)
            U_ = value
        End Set
    End Property

    Public Property Spannung() As String
        Get
            Return spannung_
        End Get
        Set(ByVal value As String)
            spannung_ = value
        End Set
    End Property

    Public Property Hersteller() As String
        Get
            Return hersteller_
        End Get
        Set(ByVal value As String)
            hersteller_ = value
        End Set
    End Property

    Public Property StufeAbkuerz() As String
        Get
            Return stufeAbkuerz_
        End Get
        Set(ByVal value As String)
            stufeAbkuerz_ = value
        End Set
    End Property

    Public Property MaschineAbkuerz() As String
        Get
            Return maschineAbkuerz_
        End Get
        Set(ByVal value As String)
            maschineAbkuerz_ = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return name_
        End Get
        Set(ByVal value As String)
            name_ = value
        End Set
    End Property

    Public Property Maschine() As MaschinenEnum.aggregat
        Get
            Return maschine_
        End Get
        Set(ByVal value As MaschinenEnum.aggregat)
            maschine_ = value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Every omitted optional argument becomes an empty string rather than Nothing. All fields not
    ''' listed here keep their defaults: Nothing strings, zero numbers, False flag and zero-valued
    ''' enums.
    ''' </summary>
    Public Sub New(ByVal mc As MaschinenEnum.aggregat, Optional ByVal stufeAbkuerz As String = "", Optional ByVal maschineAbkuerz As String = "",
                   Optional ByVal maschineName As String = "")
        maschine_ = mc
        stufeAbkuerz_ = stufeAbkuerz
        maschineAbkuerz_ = maschineAbkuerz
        name_ = maschineName
    End Sub
    ''' <summary>
    ''' MemberwiseClone copies every field, including the two indices. Strings are immutable, so the
    ''' copy's strings cannot be changed through the original.
    ''' </summary>
    Public Function Clone() As clsExportMaschine
        Return DirectCast(MemberwiseClone(), clsExportMaschine)
    End Function
    ''' <summary>
    ''' A Nothing source is ignored and the instance is left unchanged. Otherwise all fields except
    ''' stufeIndex_ and maschineIndex_ are copied. Id goes through its property, which only stores
    ''' the value. aendDatum_ is read directly from the source, which is allowed inside the same
    ''' class.
    ''' </summary>
    Public Sub AssignValues(ByVal mc As clsExportMaschine)
        If mc IsNot Nothing Then
            maschine_ = mc.Maschine
            Me.Id = mc.Id
            name_ = mc.Name
            maschineAbkuerz_ = mc.MaschineAbkuerz
            stufeAbkuerz_ = mc.StufeAbkuerz
            hersteller_ = mc.Hersteller
            spannung_ = mc.Spannung
            U_ = mc.U
            stromstaerke_ = mc.Stromstaerke
            schutzartIP_ = mc.SchutzartIP
            exBereich_ = mc.ExBereich
            ueberwachung_ = mc.Ueberwachung
            bemerkung_ = mc.Bemerkung
            aendDatum_ = mc.aendDatum_
            BMKZ_ = mc.BMKZ
            ExcelRowNumber_ = mc.ExcelRowNumber
            istVonDB_ = mc.IstVonDB
            typEnum_ = mc.TypEnum
            verfahrensstufeEnum_ = mc.VerfahrensstufeEnum
            strasseTypEnum_ = mc.StrasseTypEnum
        End If
    End Sub

    ''' <summary>
    ''' Export as Excel string array
    ''' </summary>
    ''' <returns>String Array for Excel Export. Entries of aggregat!</returns>
    Public Function ToExcelStringArray() As String()
        ' An upper bound of 22 gives 23 slots, 0 to 22. Slots 4, 5, 8, 9, 11, 15–17 and 20–22 are
        ' never assigned and stay Nothing. The column positions are fixed, so moving a value
        ' shifts it in the exported sheet.
        Dim tmp(22) As String
        ' If any assignment throws, the exception is swallowed. The slots filled before it keep
        ' their values, the later ones stay Nothing, and the partly filled array is still
        ' returned.
        Try
            tmp(0) = id_.ToString
            tmp(1) = maschine_.ort
            tmp(2) = BMKZ_
            tmp(3) = name_
            tmp(6) = hersteller_
            tmp(7) = maschine_.art
            tmp(10) = spannung_
            ' The motor values are written only for records flagged as coming from the database.
            ' The "N" format uses the current culture with two decimals and group separators; for
            ' example, 7.5 becomes "7.50" under en-US and "7,50" under de-DE.
            If istVonDB_ Then
                ' Zero or negative values leave the slot as Nothing instead of writing "0.00".
                If maschine_.pmotor > 0 Then
                    tmp(12) = maschine_.pmotor.ToString("N")
                End If
                If maschine_.paufnahme > 0 Then
                    tmp(13) = maschine_.paufnahme.ToString("N")
                End If
            End If
            tmp(14) = U_
            ' Unlike the motor values, the flow value does not depend on istVonDB_; it is written
            ' whenever it is positive. The unit in slot 19 is always written, even when slot 18
            ' stays empty.
            If maschine_.leistungq > 0 Then
                tmp(18) = maschine_.leistungq.ToString("N")
            End If
            tmp(19) = maschine_.qeinheit
        Catch ex As Exception

        End Try

        ' Returned whether the Try block finished or was cut short, so callers may receive Nothing
        ' in any slot.
        Return tmp
    End Function
End Class
