Partial Public Class PlanEx_Main

#Region "Variablen Deklarationen"

#Region "Kommunikation Vorgabe"

#End Region

#Region "Analyse - Variablen"

#End Region

#Region "Disposition Pläne"

#End Region

#End Region

#Region "Gruppe 52 - Bahnanlage"

#Region "Gruppe 57 - Gleisanlage"

    ' Prozedur-Kopfdaten
    ' --------------------------------------------------------------
    ' Modul             : PlanEx
    ' Gruppe            : 52 - Bahnanlage
    ' Untergruppe       : 57 - gleisanlage
    ' Prozedur-Nummer   : 001
    ' Name              : P57_GleisTabellenGrundstellen
    ' Version           : 1.5
    ' Datum             : 20.08.2004
    ' Kurzbeschrieb     : Loeschen Gleis-Tabelle(n) fuer externe und interne Validierung
    ' Beschreibung      : siehe Box innerhalb der Prozedur
    ' 
    Public Shared Sub P57_GleisTabellenGrundstellen()
        'Parameter:
        ' Uebergabe     :  -
        ' Rueckgabe     : *   GlAnl_GleisSymbol       Byte    Gleisabschnitt: Symbol-Code (ganzer Gleisabschnitt)
        '               : *   GlAnl_Ausrichtung       Byte    Gleisabschnitt: Ausrichtung : + Drehung (nur bei unsymmetr. Symbolen) + Spiegel-X/Y-Achse
        '               : *   GlAnl_Markiert          Byte    Gleisabschnitt: fuer spaetere Kontrolle
        '               : *   GlAnl_FehlerNr          Byte    Gleisabschnitt: Fehlernummer Validierung
        '               : *   GlAnl_StartZiel         Byte    Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: Start/Ziel
        '               : *   GlAnl_GleisNummer       Integer Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: Nummer des Gleises
        '               : *   GlAnl_LfdGlId_TeilBl    Integer Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: WeichenTeilbereich: Lfd.Nr. des Gleises
        '               : *   GlAnl_LfdWeicheId       Integer Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: WeichenTeilbereich: Lfd.Nr. der Weiche
        '               : *   GlAnl_Ziel              Boolean Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: Zuordnung Bahnsteig zu Zielgleis
        '               : *   GlAnl_Start             Byte    Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: Zuordnung Startgleis zu Bahnsteig (ein Start pro Bahnsteig, mehrere Bahnsteige pro Start möglich)
        '               : *   GlAnl_ZielKonflikt      Boolean Gleis-Teilbereich einer Bahnsteigseite / Ausrichtung: Konflikt bei Hinzuf.=neuer Zielbahnsteig
        ' 
        '------------------------------------------------------------------------------
        '   A   P57_GleisTabellenGrundstellen / loeschen Gleisarrays (extern / intern)
        '       Vorarbeit:  -
        '       Aufgabe:    Resetten aller Gleis-Tabellen
        '       Retourgabe: siehe Box '-- RetourGabe --' in der Box HauptProgramm
        '       Story:      Siehe Anhang I, Segment Validieren - Technische Daten / Belegungsprüfung
        '                   Die Anpassung der Tabellen erfolgt bei den einzelnen Funktionen betreffend Gleis-Hinzufuegen/ -Ersetzen/ -Loeschen
        ' 
        ' Es werden alle Gleis-Tabellen zurück auf 0 bzw. "leer" gesetzt
        '
        ' - bei der ersten Anlage
        ' - je neuer Anlage zu Beginn der Neuanlage oder ersten Analyse
        ' - je explizitem (manuellem) "neue Anlage"
        ' - beim Beenden des Programmes "PlanEx"
        '
        ' Eine Bearbeitung der Tabellen erfolgt bei:
        '
        ' - Disposition von Zug-Fahrten
        ' - Hinzufügen eines Gleises / mehrerer Gleise
        ' - Ersetzen von Gleis(en)
        ' - Löschen von Gleis(en)
        ' - Validieren von Gleis-Anlagen
        '
        ' Resetten der Tabellen:
        ' ----------------------
        ' a) fuer interne Validieriung (HV: Hinzufügen/ Ersetzen)
        ' b) für externe Validieriung (Gl-Löschen)
        ' c) für "Vordefinierte Gleise" (analog Hinzufügen/ Ersetzen)
        '
        ' Eingaben:         -   keine
        '
        ' externer Variablen-Lese-Zugriff: - keine
        '                   
        ' externer Variablen-Schreib-Zugriff: - GlAnl_GleisSymbol
        '                   - GlAnl_Ausrichtung
        '                   - GlAnl_Markiert
        '                   - GlAnl_FehlerNr
        '                   - GlAnl_StartZiel
        '                   - GlAnl_GleisNummer
        '                   - GlAnl_LfdGlId_TeilBl
        '                   - GlAnl_LfdWeicheId
        '                   - GlAnl_Ziel
        '                   - GlAnl_Start
        '                   - GlAnl_ZielKonflikt
        '                   - GlAnl_AnzGleiseAkt
        '                   - GlAnl_LaengeAkt (?)
        '                   - GlAnl_BreiteAkt (?)
        '                   - GlAnl_AnzBahnst_XAchse
        '                   - GlAnl_EndGleiseOst(i)
        '                   - GlAnl_EndGleiseWest(i)
        '
        ' Aenderungen:
        ' Version   Datum       Bemerkung
        ' 1.5       20.08.2004  B02008 - Validierung: Test Konsistenz Fehlernummer (kein Test bei Gl-Hinzufuegen)
        '------------------------------------------------------------------------------
        '
        ' Variablen-Deklaration
        ' ---------------------

        Dim Xn, Yn As Byte

        '
        ' Zyklus
        ' ------

        ' clear / loeschen Gleistabelle(n)
        For Xn = 0 To 100
            ' Every table is reset over indices 0 to 100 in both directions, so each GlAnl_ array
            ' must be dimensioned at least 101 by 101 before this runs.
            For Yn = 0 To 100
                ' 255 is the empty value that P59 skips when counting tracks, so a cleared layout
                ' counts as 0 tracks.
                GlAnl_GleisSymbol(Xn, Yn) = 255
                GlAnl_Ausrichtung(Xn, Yn) = 0
                GlAnl_Markiert(Xn, Yn) = 0
                GlAnl_FehlerNr(Xn, Yn) = 0
                GlAnl_StartZiel(Xn, Yn) = 255 'muss hier 255 sein, da beim Aufruf von Z_54_BahnstZuordnen überschreiben
                GlAnl_GleisNummer(Xn, Yn) = 0
                GlAnl_LfdGlId_TeilBl(Xn, Yn) = 0
                GlAnl_LfdWeicheId(Xn, Yn) = 0
                GlAnl_Ziel(Xn, Yn) = False
                GlAnl_Start(Xn, Yn) = 0
                GlAnl_ZielKonflikt(Xn, Yn) = False
            Next Yn
        Next Xn
        'resetten/loeschen arrays "Endgleise"
        For Xn = 0 To 100
            ' 255 marks an unused end-track entry. Both arrays need at least 101 entries.
            GlAnl_EndGleiseWest(Xn) = 255
            GlAnl_EndGleiseOst(Xn) = 255
        Next Xn
        '
        ' Loeschen Anzahl Gleis-Teilbloecke
        '
        GlAnl_AnzGleiseAkt = 0
        '
        ' GlAnl_LaengeAkt, GlAnl_BreiteAkt loeschen
        '
        GlAnl_LaengeAkt = 0
        GlAnl_BreiteAkt = 0
        '
        '      Anzahl Bahnsteige in X-Richtung loeschen
        '
        GlAnl_AnzBahnst_XAchse = 0

        '--------------------
        'Initialisierungen (vordefinierte Stilart/Stil, Stilart, Laenge, Breite, Bahnsteig)

        GlAnl_Name = "[Neu]"
        ' The string is padded to four digits, so 42 becomes "0042". It is set before the call
        ' below because it is passed in.
        GlAnl_StilId = Vor_GleisId.ToString("0000")
        P68_GleisStilBezErmitteln(GlAnl_StilId, GlAnl_Stil, Vor_GleisId_X)
        GlAnl_Oberleitung = Vor_Oberleitg
        GlAnl_GlHoehe = Vor_GlHoehe
        GlAnl_Winkel = Vor_Winkel
        ' Any Vor_Winkel other than 0 or 1 falls to the last case.
        Select Case Vor_Winkel
            Case 0 : GlAnl_LaengeObj = 8048.84D
            Case 1 : GlAnl_LaengeObj = 4011.84D
            Case Else : GlAnl_LaengeObj = 2660.56D
        End Select
        GlAnl_LaengeBahnst = Vor_LgBahnst
        ' Vor_MaxLaenge is a percentage, and "/" avoids integer division. For example, with
        ' Vor_Winkel 0 and 50 % this gives 8048.84 * 0.5 = 4024.42.
        GlAnl_LaengeMax = GlAnl_LaengeObj * (Vor_MaxLaenge / 100)
        GlAnl_LaengeWarnKz = False
        ' The warning threshold is 80 % of the maximum, so 4024.42 gives 3219.536.
        GlAnl_LaengeWarnung = GlAnl_LaengeMax / 5 * 4
        ' With Vor_MaxBreite 20 the maximum width is 90, and the line below sets its warning
        ' threshold to 72.
        GlAnl_BreiteMax = 4.5 * Vor_MaxBreite
        GlAnl_BreiteWarnKz = False
        GlAnl_BreiteWarnung = GlAnl_BreiteMax / 5 * 4

        'Bahnsteige berechnen
        P24_BahnstBerechnen()

        '
        'Kennzeichen Eckpunkte
        '
        KzEckpunkte = False

        '
        ' Kennzeichen "Änderung" bzw. BauAuspraegung auf Grundwert
        '
        KzVeraendert = False
        ' The modified flag and BauAuspraegung are reset last, so the defaults set above do not
        ' count as a change.
        BauAuspraegung = 0

    End Sub

    ' Prozedur-Kopfdaten
    ' --------------------------------------------------------------
    ' Modul             : PlanEx
    ' Gruppe            : 52 - Bahnanlage
    ' Untergruppe       : 57 - gleisanlage
    ' Prozedur-Nummer   : 003
    ' Name              : P58_ValidierungsTabEinlesen
    ' Version           : 1.0
    ' Datum             : --.10.2003
    ' Kurzbeschrieb     : Einlesen der Validierung-Tabelle
    ' Beschreibung      : entnommen aus dem Oeffnen-Code
    ' 
    Public Shared Sub P58_ValidierungsTabEinlesen()
        'Parameter:
        ' Uebergabe    	:  -
        ' Rueckgabe	      : *   ValiTab        Byte    Werte-Tabelle Lesen von GleisSymbole (Text "Validierung.txt")
        '
        '------------------------------------------------------------------------------
        '       Vorarbeit:  - 
        '       Aufgabe:    Validierung-Tabelle einlesen aus Textdatei
        '       Retourgabe: siehe Box '-- RetourGabe --' in der Box HauptProgramm
        '       Story:      Siehe Anhang I, Segment "Gleistilarten und Gleis-Stilarten
        '                   Gleisgrundtypen, Gleissymbole und Gleiskomponenten"
        '
        '       Ablauf:     - File oeffnen / lesen / schliessen
        '
        ' Eingaben:         - File EinstUeb
        '
        ' Aenderungen:
        ' Version   Datum       Bemerkung
        ' 1.5       18.08.2004  ValiTab & GlNrTab erweitern B02005 - Gleis scharfe Kurve
        ' 1.7       18.08.2004  ValiTab & GlNrTab erweitern B02007 - Gleiserkennung: Similare Symbole SKreuz (2 Gleiswahlen)

        Dim ValiMatrix(5) As Byte

        ' OpenText throws if the settings file does not exist. An empty file reads no records and
        ' leaves the tables as they were.
        Dim DateiLesen As System.IO.StreamReader
        Dim SatzGelesen As String
        Dim VergDatei As String
        ' SymCode and SymBild index the tables directly, so each value read must lie within the
        ' bounds the tables were dimensioned with, and above 255 CByte throws.
        Dim SymCode, SymBild, i As Byte

        'Read in File - Vergleichmatrix-Grundtypen nach "Obj3.txt"

        ' Setting File Path
        VergDatei = Pfad_PlanEx & "Einstellungen\Validierung1.txt"

        ' Open text file for reading
        DateiLesen = System.IO.File.OpenText(VergDatei)

        ' Reading text file and build table
        Do While DateiLesen.Peek > -1

            ' Reading one record
            SatzGelesen = DateiLesen.ReadLine + System.Environment.NewLine

            ' Setting symbol code
            SymCode = CByte(Mid(SatzGelesen, 1, 2))
            ' Setting symbol picture
            SymBild = CByte(Mid(SatzGelesen, 3, 1))

            ' i runs to 7 only for GlNrTab_SK, which gets eight entries per symbol. ValiTab and
            ' GlNrTab get six (i = 0 to 5), so their third dimension needs only indices 0 to 5.
            For i = 0 To 7
                If i < 6 Then
                    ' Mid is 1-based, so a record holds the symbol code in chars 1-2 and the
                    ' picture in char 3, with char 4 skipped. ValiTab takes chars 5-10, char 11 is
                    ' skipped, GlNrTab takes 12-17, char 18 is skipped, and GlNrTab_SK takes
                    ' 19-26. Every one of these chars must be a single digit.
                    ValiTab(SymCode, SymBild, i) = CByte(Mid(SatzGelesen, i + 5, 1))                    '3-8
                    GlNrTab(SymCode, SymBild, i) = CByte(Mid(SatzGelesen, i + 12, 1))                   '10-15
                End If
                GlNrTab_SK(SymCode, SymBild, i) = CByte(Mid(SatzGelesen, i + 19, 1))                '17-22 analog GlNrTab
            Next i
        Loop
        ' Close is reached only if every record parses. A record that fails leaves the reader
        ' open.
        DateiLesen.Close()

    End Sub


    ' Prozedur-Kopfdaten
    ' --------------------------------------------------------------
    ' Modul             : PlanEx
    ' Gruppe            : 52 - Bahnanlage
    ' Untergruppe       : 57 - gleisanlage
    ' Prozedur-Nummer   : 026
    ' Name              : P59_AnzGleiseAktualisieren
    ' Version           : 1.0
    ' Datum             : --.08.2004
    ' Kurzbeschrieb     : Zaehlen und  aktualisieren Anzahl Gleise
    ' Beschreibung      : siehe Box innerhalb der Prozedur
    ' 
    Public Shared Sub P59_AnzGleiseAktualisieren()
        'Parameter
        ' Uebergabe     :   -
        ' Rueckgabe     : * GlAnl_AnzGleiseAkt       Integer Gleisabschnitt: Anzahl Gleise
        ' 
        '------------------------------------------------------------------------------
        '   A   P59_AnzGleiseAktualisieren / Zaehlen und aktualisieren Anzahl Gleise
        '       Vorarbeit:  - P108_GleisStilBezErmitteln
        '       Aufgabe:    bestimmen Anzahl Gleise
        '       Retourgabe: siehe Box '-- RetourGabe --' in der Box HauptProgramm
        '       Story:      ein Gleis-Grund-Type (z.B. Gerade, horizontal) besteht aus
        '                   (0 =) 1 oder p > 1 Gleisen
        '
        ' Zyklisch beschreiten aller Bahnsteigseiten / -ausrichtungen, und die jeweilige Anzahl
        ' Gleise pro Gleis-Grundtype (1.Ausr.) und Bahnsteig (1.Seite)
        ' aufsummieren im Integer-Feld GlAnl_AnzGleiseAktualisieren. Pro Gleis-Ende sind ein oder zwei Gleise aktiv. Demnach entstehen auch
        ' zwei Endgleis-Eintragungen im Endgleis-Feld.
        '
        'In den Arrays GlSym_BahnstGlTeile für Bahnsteigteile und GlSym_AnzGlTyp für "Gleis-Grund-Type" sind diese Werte wie folgt festgelegt:
        '
        '[1]*  Schmal-Bahnsteig (GlobOp_GleisStd = 0):              [0.214, 0.214, 0.171, 0.171, 0.171, 0,    0,    0,    0,    0]
        '[2]*  Normal-Bahnsteig (GlobOp_GleisStd: 0, 1, 2 und 3):   [0.214, 0.214, 0.214, 0.214, 0.228, 0.228]


        Dim Ni, s, Xn, Yn As Byte

        'Storyline Anz Gleise (GlAnl_AnzGleiseAkt)

        '
        ' Zyklus alle Gl-Symbole
        ' ----------------------
        GlAnl_AnzGleiseAkt = 0

        ' Only the rectangle from Glx_Low..Glx_High by Gly_Low..Gly_High is counted. If a low
        ' bound exceeds its high bound, the count stays 0.
        For Xn = Glx_Low To Glx_High
            For Yn = Gly_Low To Gly_High

                s = GlAnl_GleisSymbol(Xn, Yn)
                ' 255 is the empty-cell value that P57 writes, so cleared cells add nothing. Cells
                ' holding symbol 15 are also left out of the count.
                If s <> 255 And s <> 15 Then
                    If s < 12 Then                                  'Feldumpositionierug 5=Kreuz, 6=Kreuz mit Ueberf. 13 inaktiv
                        ' The per-symbol count comes from GlSym_AnzGlTyp(s), so that array needs
                        ' entries 0 to 11. The conversion to Short throws if the total passes
                        ' 32767.
                        GlAnl_AnzGleiseAkt = CType(GlAnl_AnzGleiseAkt + GlSym_AnzGlTyp(s), Short)
                    Else
                        'Bst-Seiten Ni, Weichenteile G
                        For Ni = 0 To 9
                            ' Every cell with a symbol of 12 or above, other than 15, adds the
                            ' same number: the count of leading non-zero entries in
                            ' GlSym_BahnstGlTeile, at most 10. If entries 0 to 4 are non-zero and
                            ' entry 5 is 0, each such cell adds 5.
                            If GlSym_BahnstGlTeile(Ni) = 0 Then Exit For
                            GlAnl_AnzGleiseAkt = CType(GlAnl_AnzGleiseAkt + 1, Short)
                        Next Ni
                    End If
                End If

            Next Yn
        Next Xn

    End Sub

    ' Prozedur-Kopfdaten
    ' --------------------------------------------------------------
    ' Modul             : PlanEx
    ' Gruppe            : 52 - Bahnanlage
    ' Untergruppe       : 57 - gleisanlage
    ' Prozedur-Nummer   : 029_a
    ' Name              : P60_DimDiAnpassenWege
    ' Version           : 1.5
    ' Datum             : 18.11.2003
    ' Kurzbeschrieb     : Anpassen Dimensionen Scratch- und GB-Arrays DiPla Wege
    ' Beschreibung      : siehe Box innerhalb der Prozedur
    ' 
    Public Shared Sub P60_DimDiAnpassenWege()
        '------------------------------------------------------------------------------
        '   A   P60_DimDiAnpassenWege / Anpassen Dimensionen Scratch- & GB-Arrays DiPla Wege
        '------------------------------------------------------------------------------
        '       Vorarbeit:  - P59_AnzGleiseAktualisieren
        '       Aufgabe:    Verlaengern Dimensionen
        '       Retourgabe: siehe Box '-- RetourGabe --' in der Box HauptProgramm
        '
        '       Ablauf:     -   Verlaengerung Dimensionen der Arrays:
        '                           *   alt = Dim
        '                           *   neu = Dim + 10
        '                       fuer die Arrays (Type/Groesse):
        '                           *   x (Byte/100 x 8 x neu = für 801 Gleisabschnitte gilt: 800/8 x 100)
        '                           *   y (Byte/100 x 8 x neu)
        '                           *   M (Boolean/100 x 8 x neu)
        '                           *   S (Boolean/100 x 8 x neu)
        '                           *   V (char/800 x 7 x neu)
        '                           *   W (char/800 x 7 x neu)
        '                           *   R (char/800 x 7 x neu)
        '                           *   K (Integer/800 x 7 x neu)
        '                       zbL neu = alt + 10
        '                       unten Vorlauf und Nachlauf hinzufuegen (=Grundstellen)
        '       Story:      siehe z.B. P30_WegErmitteln
        '
        'Act         Angaben             Retour          IO
        '^301            Vorbereitung    .
        '.   *               keine
        '1   *               setting
        '2                   Dimensionen loeschen
        '.1       *                       neue Dimens.    <
        '.2       *                       neue Dimens.    <
        '.9       *                       neue Dimens.    <
        'X   *               fertig
        '------------------------------------------------------------------------------
        '
        '
        'Parameter (analog P30_WegErmitteln):
        ' Uebergabe     : *   DiPla_DimWeg               Byte
        '               : *   DiPla_DimFilter            Byte
        ' Rueckgabe     : *   DiPla_DimWeg               Byte
        '               : *   DiPla_DimFilter            Byte
        '               : *   DiPla_weg_x                Array   Byte
        '               : *   DiPla_weg_y                Array   Byte
        '               : *   DiPla_weg_M / _weg_S       Array   Byte
        '               : *   DiPla_falter               Array   Byte
        '------------------------------------------------------------------------------
        '
        ' Variablen-Deklaration
        ' ---------------------

        Dim Ni, Yi, Ki, Y As Byte

        ' Y keeps the old upper bound so that only the added slots are filled below. The Byte
        ' conversion that follows throws once DiPla_DimWeg + 10 would pass 255.
        Y = DiPla_DimWeg

        '
        ' Loesch-Zyklus (Grundstellen Vorlauf)
        ' ------------------------------------

        DiPla_DimWeg = CType(DiPla_DimWeg + 10, Byte)

        ' ReDim Preserve keeps the existing entries but may change only the last dimension, so the
        ' first two bounds must stay 100 and 7 as first dimensioned.
        ReDim Preserve DiPla_Weg_X(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_Y(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_N(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_M(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_S(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_V(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_W(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_R(100, 7, DiPla_DimWeg)
        ReDim Preserve DiPla_Weg_K(100, 7, DiPla_DimWeg)

        'resetten/loeschen Tabellen (xScratch/ GB)
        For Ni = 0 To 100
            ' The start list ends at the first 255, and each destination list ends at its first
            ' 255. Rows after either end are not filled, so their new slots keep the ReDim
            ' defaults of 0, False and Chr(0).
            If DiPla_StartGleis(Ni) = 255 Then Exit For
            For Yi = 0 To 7
                If DiPla_ZielGleise(Ni, Yi) = 255 Then Exit For
                ' Ki starts at the old size Y, not Y + 1, so the last old slot is overwritten too.
                ' For example, growing from 20 to 30 refills slots 20 to 30, which is 11 slots.
                For Ki = Y To DiPla_DimWeg
                    DiPla_Weg_X(Ni, Yi, Ki) = 255
                    DiPla_Weg_Y(Ni, Yi, Ki) = 255
                    DiPla_Weg_N(Ni, Yi, Ki) = False
                    DiPla_Weg_M(Ni, Yi, Ki) = False
                    DiPla_Weg_S(Ni, Yi, Ki) = False
                    DiPla_Weg_V(Ni, Yi, Ki) = "X"c
                    DiPla_Weg_W(Ni, Yi, Ki) = "X"c
                    DiPla_Weg_R(Ni, Yi, Ki) = "X"c
                    DiPla_Weg_K(Ni, Yi, Ki) = 999     'würgarounde für WegSuche (gegen Endlosschlaufe xKantenBew)
                Next Ki
            Next Yi
        Next Ni

    End Sub

    ' Prozedur-Kopfdaten
    ' --------------------------------------------------------------
    ' Modul             : PlanEx
    ' Gruppe            : 52 - Bahnanlage
    ' Untergruppe       : 57 - gleisanlage
    ' Prozedur-Nummer   : 029_B
    ' Name              : P61_DimDiAnpassenFilter
    ' Version           : 1.5
    ' Datum             : 18.11.2003
    ' Kurzbeschrieb     : Anpassen Dimensionen Scratch- und GB-Arrays DiPla-Filter
    ' Beschreibung      : siehe Box innerhalb der Prozedur
    ' 
    Public Shared Sub P61_DimDiAnpassenFilter()
        '------------------------------------------------------------------------------
        '   B   DiPlaDim / Anpassen Dimensionen Scratch- und Gb-Arrays DiPla-Filter
        '------------------------------------------------------------------------------
        '       Vorarbeit:  - P59_AnzGleiseAktualisieren
        '                   - G_DiAnpassenWege
        '       Aufgabe:    Verlaengern Dimensionen
        '       Retourgabe: siehe Box '-- RetourGabe --' in der Box HauptProgramm
        '
        '       Ablauf:     -   Verlaengerung Dimensionen der Arrays:
        '                           *   alt = Dim
        '                           *   neu = Dim + 10
        '                       fuer die Arrays (Type/Groesse):
        '                           *   Filter (String/100 x (neu + 1))
        '                               (d.h. bis und mit Max. Gleis-Nr. im GB (neu) 
        '                               sowie fuer die Pos. 0)
        '                       az neu = alt + 10
        '                       unten Vorlauf und Nachlauf hinzufuegen (=Grundstellen)
        '       Story:      1.  Phase (Startgleis -> Zielgleis)
        '                           ZykLW setzen, damit Z_30_DiWegErmitteln gestartet wird
        '                   2.  Phase (Meist - Filter)
        '                       siehe z.B. P30_WegErmitteln
        '
        'Act         Angaben             Retour          IO
        '^301        *   Vorbereitung    .
        '.                   keine
        '1   *              setting
        '2   *              Dimensionen loeschen
        '.1       *                      neue Dimens.    <
        'X   *              fertig
        '------------------------------------------------------------------------------

        Dim Ni, Ki, Y As Byte

        'Parameter:
        ' Uebergabe     : *   DiPla_StartGleis           Byte
        '               : *   DiPla_DimFilter            Byte
        ' Rueckgabe     : *   DiPla_DimFilter            Byte
        '               : *   DiPla_filter               Array   Byte
        '------------------------------------------------------------------------------
        '
        '
        ' Zyklus
        ' ------


        Y = DiPla_DimFilter
        '
        '
        ' Loesch-Zyklus (Grundstellen Vorlauf)
        '

        DiPla_DimFilter = CType(DiPla_DimFilter + 10, Byte)                         '20.08.2004

        ' Only the second bound may change under Preserve, so the first must stay 100. Y, saved
        ' before the increase, marks where the new slots begin, and the Byte conversion throws
        ' once the size would pass 255.
        ReDim Preserve DiPla_Filter(100, DiPla_DimFilter)

        'resetten/loeschen Filter-Tabelle (0 - neue)
        For Ni = 0 To 100
            ' Rows from the first 255 in DiPla_StartGleis onward are not blanked, so their new
            ' slots stay Nothing rather than eight spaces.
            If DiPla_StartGleis(Ni) = 255 Then Exit For
            ' Ki starts at the old size Y, so the last old filter slot is blanked again. Growing
            ' from 10 to 20 blanks slots 10 to 20 for each active start track.
            For Ki = Y To DiPla_DimFilter
                DiPla_Filter(Ni, Ki) = "        "
            Next Ki
        Next

    End Sub

#End Region

#End Region

End Class
