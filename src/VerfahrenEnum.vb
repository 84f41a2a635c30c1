''' <summary>
''' A131 is 0 and therefore the default of an unset VerfahrenEnum value.
''' </summary>
Public Enum VerfahrenEnum
    A131 ' 2 Becken Verfahren
    SBR
    Membran
    IDEA
End Enum
