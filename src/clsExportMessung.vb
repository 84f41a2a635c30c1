''' <summary>
''' Record for one measuring point, holding its texts and type values. It copies itself and gives a
''' short spreadsheet row.
''' </summary>
Public Class clsExportMessung

    ''' <summary>
    ''' New assigns nothing, so Integer fields start at 0 and String fields at Nothing until set.
    ''' The enum fields start at their zero value.
    ''' </summary>
    Private id_ As Integer
    Private index_ As Integer
    Private name_ As String
    ''' <summary>
    ''' This text is kept apart from verfahrensstufeEnum_ and stufeAbkuerz_. Nothing in the class
    ''' keeps them in step, so a caller that changes one must set the others itself.
    ''' </summary>
    Private verfahrensstufe_ As String
    Private BMKZ_ As String
    ''' <summary>
    ''' This value is only stored. ToExcelStringArray does not write it into the row, so the row
    ''' number travels with the record but not with the exported cells.
    ''' </summary>
    Private ExcelRowNumber_ As Integer
    Private itemAbkuerz_ As String
    Private stufeAbkuerz_ As String
    Private hersteller_ As String
    Private spannung_ As String
    Private schutzartIP_ As String
    Private exBereich_ As String
    Private bemerkung_ As String
    Private aendDatum_ As String
    Private messgroesse_ As String
    Private einbauort_ As String
    Private messprinzip_ As String
    Private durchschnitt_ As String
    ''' <summary>
    ''' This free text is independent of typEnum_; setting Typ leaves TypEnum as it was.
    ''' </summary>
    Private typ_ As String
    Private prozessanschluss_ As String
    Private messbereich_ As String
    Private ersatzwert_ As String
    Private typEnum_ As MaschinenEnum.EnumMessungenTyp
    Private verfahrensstufeEnum_ As MaschinenEnum.EnumVerfahrensstufenTyp
    Private stufeIndex_ As Integer

    ''' <summary>
    ''' Each property from here on reads or writes its field directly with no check, so Nothing,
    ''' empty text and negative numbers are kept exactly as given.
    ''' </summary>
    Public Property TypEnum() As MaschinenEnum.EnumMessungenTyp
        Get
            Return typEnum_
        End Get
        Set(value As MaschinenEnum.EnumMessungenTyp)
            typEnum_ = value
        End Set
    End Property
    Public Property StufeIndex() As Integer
        Get
            Return stufeIndex_
        End Get
        Set(value As Integer)
            stufeIndex_ = value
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

    ''' <summary>
    ''' Index and StufeIndex are separate integers; no rule ties them together or bounds their
    ''' range.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return index_
        End Get
        Set(ByVal value As Integer)
            index_ = value
        End Set
    End Property

    Public Property Messgroesse As String
        Get
            Return messgroesse_
        End Get
        Set(ByVal value As String)
            messgroesse_ = value
        End Set
    End Property

    Public Property Einbauort As String
        Get
            Return einbauort_
        End Get
        Set(ByVal value As String)
            einbauort_ = value
        End Set
    End Property
    Public Property Messprinzip As String
        Get
            Return messprinzip_
        End Get
        Set(ByVal value As String)
            messprinzip_ = value
        End Set
    End Property
    Public Property Durchschnitt As String
        Get
            Return durchschnitt_
        End Get
        Set(ByVal value As String)
            durchschnitt_ = value
        End Set
    End Property
    Public Property Typ As String
        Get
            Return typ_
        End Get
        Set(ByVal value As String)
            typ_ = value
        End Set
    End Property
    Public Property Prozessanschluss As String
        Get
            Return prozessanschluss_
        End Get
        Set(ByVal value As String)
            prozessanschluss_ = value
        End Set
    End Property
    Public Property Messbereich As String
        Get
            Return messbereich_
        End Get
        Set(ByVal value As String)
            messbereich_ = value
        End Set
    End Property
    Public Property Ersatzwert As String
        Get
            Return ersatzwert_
        End Get
        Set(ByVal value As String)
            ersatzwert_ = value
        End Set
    End Property
    Public Property Verfahrensstufe As String
        Get
            Return verfahrensstufe_
        End Get
        Set(value As String)
            verfahrensstufe_ = value
        End Set
    End Property
    ''' <summary>
    ''' This value goes to cell 3 of the row built by ToExcelStringArray; if it is Nothing, that
    ''' cell is Nothing too.
    ''' </summary>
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

    Public Property ItemAbkuerz() As String
        Get
            Return itemAbkuerz_
        End Get
        Set(ByVal value As String)
            itemAbkuerz_ = value
        End Set
    End Property

    ''' <summary>
    ''' This value goes to cell 4 of the exported row.
    ''' </summary>
    Public Property Name() As String
        Get
            Return name_
        End Get
        Set(ByVal value As String)
            name_ = value
        End Set
    End Property

    ''' <summary>
    ''' Every field keeps its default here, so a new record exports "0" in cell 0 and Nothing in
    ''' cells 2, 3 and 4.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies every field as it stands, including Index and StufeIndex. Strings cannot be changed
    ''' in place, so giving one copy a new text leaves the other unchanged.
    ''' </summary>
    Public Function Clone() As clsExportMessung
        ' MemberwiseClone creates an object of the instance's runtime type, so the DirectCast
        ' cannot fail, and a derived instance comes back as the derived type.
        Return DirectCast(MemberwiseClone(), clsExportMessung)
    End Function

    ''' <summary>
    ''' Export as Excel string array
    ''' </summary>
    Public Function ToExcelStringArray() As String()
        ' Seven cells, indices 0 to 6. Only 0, 2, 3 and 4 are filled; 1, 5 and 6 stay Nothing, and
        ' no other field reaches the row.
        Dim tmp(6) As String
        ' If anything throws, the cells set so far are returned with the rest Nothing.
        Try
            ' Cells are fixed positions, so the order of these assignments does not affect the
            ' row.
            tmp(2) = verfahrensstufe_
            ' CStr writes the integer as plain digits, for example 42 gives "42" and -5 gives
            ' "-5", so cell 0 is never Nothing once this line has run.
            tmp(0) = CStr(id_)
            tmp(3) = BMKZ_
            ' Cells 2 to 4 take the field texts as they stand, so a field holding Nothing or an
            ' empty string passes straight into its cell unchanged.
            tmp(4) = name_

        Catch ex As Exception

        End Try

        ' A new array is built on every call, so a caller can write into the returned cells
        ' without changing this record or any later export.
        Return tmp
    End Function
End Class
