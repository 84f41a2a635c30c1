''' <summary>
''' Declares the shared type lists used for plant items: machine kinds, measurement kinds,
''' EnumStrassenTyp variants and process stages, plus the aggregat structure that groups one unit's
''' label, value and unit fields. Every enum begins with None at 0, which is also the value an
''' unassigned enum variable or field holds. Apart from one explicit number in
''' EnumVerfahrensstufenTyp, members are numbered by position, so their order fixes their values.
''' </summary>
Public Module MaschinenEnum



    ''' <summary>
    ''' Values follow declaration order from None = 0, so Pumpe is 1 and Kreiselpumpe is 2;
    ''' inserting or moving a member shifts every later value and changes what an already stored
    ''' number means.
    ''' </summary>
    Public Enum EnumMaschinenTyp
        None
        Pumpe

        Kreiselpumpe
        Schwimmschlammpumpe
        Ruehrwerk
        Geblaese
        Drehkolbengeblaese
        Druckluftheber
        Oberflaechenbeluefter
        Exzentorschneckenpumpe
        Raeumerantrieb
        Schneckenpumpe
        Schneckenfoerderer
        Siebschnecke
        Gegenstromrechen
        GegenstromrechenMitPresse
        Vielzellenverdichter
        Sandklassierer
        Fettfoerderung
        Sandfoerderschnecke
        Sandfangraeumer
        Rezirkulation
        Ventilator
        Motor
        Raeumer
        Rinnenreinigung
        Kraehlwerk
        Exzenterpumpe
        Duennschlammpumpe
        AntriebEindickmaschine
        Dickschlammpumpe
        Polymerdosierpumpe
        Rohschlammpumpe
        Umwaelzpumpe
        Primaerschlamm
        Ueberschussschlamm
        Entwaesserung
        Schlammaustragsschnecke
        Filtratpumpe
        Schildantrieb
        Membranpumpe
        Presse
        Container
        Schwimmstoffpumpe
        Fettschild
        Dekanter

    End Enum



    Public Enum EnumMessungenTyp
        None


        ''' <summary>
        ''' P and Druck are separate members, 6 and 13, so a comparison against one never matches
        ''' the other.
        ''' </summary>
        F ' Durchfluß  
        L ' Füllstand  
        Leitf ' Leitfähigkeit  
        PH ' PH-Wert  
        T ' Temperatur  
        P ' Druck  
        O2 ' Sauerstoffgehalt  
        NH4 ' Ammonium  
        NO3 ' Nitrat
        Redox ' Oxidations-Reduktionspotenzial  
        TS ' Trockensubstanz  
        Truebung   ' Trübung  
        Druck

    End Enum

    Public Enum EnumStrassenTyp
        None
        Stufenrechen
        RechenMitPresse
        RechenMitSiebschnecke
        PWKreiselpumpen
        PWSchneckenpumpen
        PWDruckluftheber
        Rund
        Rechteck
        Trichter
        flacheSohle
        VerfahrenIntermetierent
        VerfahrenVorgeschaltetDeni
        VerfahrenKombiniert
        VerfahrenSimultan
        VerfahrenNitrifikation
        verfahrenKohlenstoffabbau
    End Enum

    Public Enum EnumVerfahrensstufenTyp
        None '= 0
        Zulaufpumpwerk ' = 1
        Zulaufmessung ' = 2
        GrobFang ' = 3
        Rechen ' = 4
        Sandfang ' = 5
        Vorklaerung ' = 6
        Zwischenpumpwerk ' = 7
        Anaerobbecken ' = 8
        Selektor ' = 9
        Belebung ' = 10
        Nachklaerung ' = 11
        Ruecklaufschlammpumpwerk ' = 12
        Ablaufpumpwerk ' = 13
        Ablaufmessung ' = 14
        Eindicker ' = 15
        UeSEindickung ' = 16
        Rohschlammpumpwerk ' = 17
        Faulturm ' = 18
        Nacheindicker ' = 19
        Schlammentwaesserung ' = 20
        Truebwasser ' = 21
        Schlammsilo ' = 22
        Ueberschussschlamm ' = 23
        ''' <summary>
        ''' Only this member has an explicit value, so 24 is skipped and the members after it count
        ''' on from 25: SandUndFettfang 26, Pufferbecken 27, Faellmitteldosierung 28, Leitung 29,
        ''' Fettfang 30, SBR 31, Membranmodul 32.
        ''' </summary>
        AerobeSchlammstabilisierung = 25
        SandUndFettfang ' = 26
        Pufferbecken ' = 27
        Faellmitteldosierung ' = 28
        Leitung ' = 29
        Fettfang
        SBR
        Membranmodul
    End Enum


    ''' <summary>
    ''' As a value type, assigning an aggregat copies all fields; string fields start as Nothing and
    ''' the Short and Single fields as 0 until set.
    ''' </summary>
    Structure aggregat
        Public ort As String
        Public art As String
        Public anzahl As Short

        Public qtext As String
        Public leistungq As Single
        Public qeinheit As String

        Public patext As String
        Public paufnahme As Single
        Public etamotor As Single
        Public pmtext As String
        Public pmotor As Single
        Public peinheit As String

        Public eigenart1 As String
        Public eigenartw As Single
        Public eigenarteinheit As String

        Public lzeit As Single
        Public verbr_d As Single
        Public eta As Single

    End Structure

End Module
