Partial Public Class PlanEx_Main

    '================================================================================================
    ' *** DienstplanEingabeMaske
    '================================================================================================
    ' 12.2.2            Dienstpläne
    ' **************

    ' 12.2.3            Werte aus dem Layoutplan
    ' **************

    '12.3              Tabellenwerte                  

    '================================================================================================
    ' *** TaktTabelleEingabeMaske
    '================================================================================================
    ' 12.2.2            Kommunikations-Array
    ' **************

    '=================================================================================================
    '14.2.2        Fehlerkorrektur
    '=================================================================================================

    '=================================================================================================
    '10.2.78       Taktkontakte verwalten
    '=================================================================================================
    Public Shared Sub P69_KontaktTabelleDimensionieren()
        '================================================
        Tak_Dimension = CShort(Tak_Dimension + 10)      'Kontakt-Dimension um 10 Plätze erweitern
        ' All fifteen Tak_ arrays are indexed by contact and must keep the same upper bound; any
        ' new Tak_ array has to be grown here too. Tak_Dimension is the upper bound, so going from
        ' 0 to 10 gives 11 slots.
        ReDim Preserve Tak_ZielTyp(Tak_Dimension)        'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Typ(Tak_Dimension)        'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_ZielNr(Tak_Dimension)    'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_ZielAdresse(Tak_Dimension)    'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_EEPKontaktZiel(Tak_Dimension)    'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_KontaktAdresseTyp(Tak_Dimension)    'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_KontaktAdresse(Tak_Dimension) 'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_AdrInGleis(Tak_Dimension)    'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Richtung(Tak_Dimension)  'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Funktion(Tak_Dimension)      'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_AnfangOderEnde(Tak_Dimension) 'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Verzoegerung(Tak_Dimension) 'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Umkehr(Tak_Dimension)     'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Filter(Tak_Dimension) 'Kommunikations-Array um 10 Plätze erweitern
        ReDim Preserve Tak_Route(Tak_Dimension)  'Kommunikations-Array um 10 Plätze erweitern
    End Sub

    '=================================================================================================
    '11.2.9        PotentielleÜbergänge ermitteln
    '=================================================================================================
    Public Shared Sub P70_PotParaUebergaengeErmitteln()
        '====================================================
        Dim i As Byte
        Dim FeldSymbol As String
        Dim GleisSymbol As String
        Dim Gl_Symbol(2) As String
        Dim Dimension As Byte
        Dim x, y As Byte  'Gleis-Feld-Spalte und -Zeile
        Dim zaehler As Byte
        Dim UebergangsMoeglichkeit As Byte

        ' A Mid assignment replaces characters in place and cannot lengthen a string, so both keys
        ' start as three blanks.
        FeldSymbol = "   "
        GleisSymbol = "   "

        'Vorbelegen der Parallelübergang-Tabellen!
        zaehler = 0
        ' Only slots 0 to 128 are preset, so the four tables need an upper bound of at least 128.
        While zaehler <= 128             'Übergangstabellen "Maximale-Tiefe" mit "Null" vorbelegen
            PotParaUebergangN_X(zaehler) = 255     '255: Das ist nur eine ganz hoch gewählte überschreibbare Null!!!
            PotParaUebergangN_Y(zaehler) = 255     '255: Das ist nur eine ganz hoch gewählte überschreibbare Null!!!
            PotParaUebergangS_X(zaehler) = 255     '255: Das ist nur eine ganz hoch gewählte überschreibbare Null!!!
            PotParaUebergangS_Y(zaehler) = 255     '255: Das ist nur eine ganz hoch gewählte überschreibbare Null!!!
            zaehler = CByte(zaehler + 1)
        End While
        '	Erläuterungen zu den Werten im Feld Gl_Symbol()
        '	Die Werte sind immer als Dreier-Gruppen zu verstehen. Erster Wert = Gleis-Symbol, zweiter Wert = Gleis-Status, dritter Wert = Gleis-Ausrichtung
        '	Diese Dreiergruppen sind aus Platzgründen hintereinander kopiert
        '	Die einzelnen Dreiergruppen werden durch ein Leerzeichen voneinander getrennt
        '	Die Eintragungen gelten für die Standard-Ausrichtungen von 0 - 3!
        '	Gl_Symbol(1) = Standard Ausrichtung 0 und 2 ebenerdige Parallelübergänge
        '	Gl_Symbol(2) = Standard Ausrichtung 1 und 3 ebenerdige Parallelübergänge
        Gl_Symbol(1) = _
        "011 021 022 042 051 052 062 063 072 073 081 082 091 092 101 102 110 111 112 113"
        Gl_Symbol(2) = _
        "013 020 023 040 050 053 060 061 070 071 080 083 090 093 100 103 110 111 112 113"
        'Erläuterung:
        '011 - Deckung vertikal rechts um eine Position nach oben versetzt"
        '021 - Deckung vertikal rechts"
        '022 - Deckung diagonal rechts von unten nach oben"
        '042 - Deckung diagonal links oben nach unten"
        '051 - Deckung vertikal links um eine Position nach oben versetzt"
        '052 - Deckung vertikal links"
        '062 - Kreuzung"
        '063 - eben veränderte Kreuzung"
        '072 - kreuzende Parallelübergänge"
        '073 - kreuzende Parallelübergänge"
        '081 - LW-Weiche vertikal nach links um 1 Plz. nach oben versetzt"
        '082 - LW-Weiche vertikal nach links"
        '091 - LW-Weiche vertikal nach links um 1 Plz. nach oben versetzt"
        '092 - LW-Weiche vertikal nach links"
        '101 - RW-Weiche vertikal nach rechts"
        '102 - RW-Weiche vertikal nach rechts um 1 Plz. nach oben versetzt"
        '110 - Parallellauf vertikal"
        '111 - Parallellauf vertikal (im Tunnel)"
        '112 - Parallellauf vertikal unter einer eben verlaufenden Kreuzung"
        '113 - Parallellauf vertikal unter einer erhöhten Kreuzung"

        ' Die Matrix des Gleis-Anlagen-Plans horizontal durchlaufen!
        For x = Glx_Low To Glx_High
            ' Die Matrix des Gleis-Anlagen-Plans vertikal durchlaufen!
            For y = Gly_Low To Gly_High
                'Zunächst alle Positionen klassifizieren, die für die Überprüfung auf PartialÜbergänge nicht in Frage kommen!
                'Übergang in der Aktion: Nur klassifizieren, ob ein Parallel-EBENER-Übergang grundsätzlich möglich ist. Vorher gibt es ja keine Fahrstraße,
                'und somit auch keine Richtungsinfo. Eine Sperre kann somit aufgrund fehlender Richtungsinformation noch nicht verifiziert werden. 
                If GlAnl_GleisSymbol(x, y) <> 0 And GlAnl_GleisSymbol(x, y) <> 3 _
                   And GlAnl_GleisSymbol(x, y) <> 255 Then
                    'Das aktuelle Symbole-Paar für den Vergleich aufbereiten!
                    Mid(FeldSymbol, 1, 2) = GlAnl_GleisSymbol(x, y).ToString("00")
                    ' The key is the two-digit symbol plus one orientation digit, e.g. symbol 2
                    ' with orientation 1 gives "021".
                    Mid(FeldSymbol, 3, 1) = GlAnl_Ausrichtung(x, y).ToString("0")
                    ' The partner cell is always the one below (y + 1), so the layout arrays must
                    ' have a row Gly_High + 1.
                    Mid(GleisSymbol, 1, 2) = GlAnl_GleisSymbol(x, y + 1).ToString("00")
                    Mid(GleisSymbol, 3, 1) = GlAnl_Ausrichtung(x, y + 1).ToString("0")
                    'Mittleren Gleisstatus löschen!
                    If Mid(FeldSymbol, 1, 2) = "11" Then Mid(FeldSymbol, 3, 1) = "0"
                    '21.4.0   Potentielle Übergangstabellen aufbauen!
                    UebergangsMoeglichkeit = 0
                    Select Case FeldSymbol
                        Case "010", "020", "023", "043", "050", "053", "062", _
                             "063", "072", "073", "080", "083", "090", "093", "100", _
                             "103"
                            UebergangsMoeglichkeit = 1     'Erste Übergangsmöglichkeit
                        Case "012", "021", "022", "041", "051", "052", "060", "061", _
                             "070", "071", "081", "082", "091", "092", "101", "102"
                            UebergangsMoeglichkeit = 2     'Zweite Übergangsmöglichkeit
                        Case "110"
                            'Der aktuelle Übergang ist GRUNDSÄTZLICH möglich. Jedoch erst im Dienstplan wird festgestellt, ob eine Sperre angebracht werden muss!
                            PotParaUebergangN_X(i) = x
                            PotParaUebergangN_Y(i) = y
                            PotParaUebergangS_X(i) = x
                            PotParaUebergangS_Y(i) = CByte(y + 1)
                            i = CByte(i + 1)
                            UebergangsMoeglichkeit = 0
                    End Select

                    If UebergangsMoeglichkeit <> 0 Then
                        For Dimension = 0 To 19
                            ' Entry k of a list starts at position 1 + 4k, e.g. Dimension 2 reads
                            ' position 9, which is "022" in list 1. Each list holds every code
                            ' once, so a cell adds at most one pair.
                            If Mid(Gl_Symbol(UebergangsMoeglichkeit), 1 + Dimension * 4, 3) = GleisSymbol Then
                                'Der aktuelle Übergang ist GRUNDSÄTZLICH möglich. Jedoch erst im Dienstplan wird festgestellt, ob eine Sperre angebracht werden muss!
                                PotParaUebergangN_X(i) = x
                                PotParaUebergangN_Y(i) = y
                                PotParaUebergangS_X(i) = x
                                PotParaUebergangS_Y(i) = CByte(y + 1)
                                i = CByte(i + 1)
                            End If
                        Next Dimension
                    End If
                End If
            Next y
        Next x


    End Sub

    '=================================================================================================
    '11.4              Dienstplan-Widersprüche prüfen
    '=================================================================================================
    Public Shared Sub P71_DienstplanWiderspruechePruefen(ByRef KzFunktion As Char, ByRef KzFehl As Boolean)

        Dim PrfMerker As String
        Dim KzPruef As Char
        Dim PrfMerkerDP As String
        Dim KzPruefDP As Char
        Dim StringQ As String, StringZ As String
        Dim FilterSpalte1, FilterSpalte2 As Byte
        Dim Fehler As Boolean
        Dim PruefIndex As Byte
        Dim DpZeile1_Index As Byte
        Dim PruefIndex_Start As Char
        Dim DpZeile1_Start As Char


        'Vor der eigentlichen Widerspruchsprüfung wird der Filter des zu bearbeitenden Filters geprüft
        'Es wird nämlich in der aktuellen DiPla-Zeile nach Widersprüchen innerhalb dieser Zeile gesucht!
        '-----------------------------------------------------------------------------------------------

        KzFehl = False
        ' "G" only empties the contradiction list. The current row is then not checked against
        ' itself, but the cross-row check below still runs and records into the emptied list.
        If KzFunktion = "G" Then           'loeschen der widerspruchsliste
            DiWid_Index = 0

        Else                ' Es wird die aktuelle Zeile auf Widersprüche überprüft!
            FilterSpalte1 = 0
            Do
                ' The scan stops at the first slot holding exactly eight blanks, so filters are
                ' expected to be packed from column 0 with no gaps.
                If DiPla_Filter(DiPla_Index, FilterSpalte1) = "        " Then Exit Do 'Ist der Filter nicht belegt dann abbrechen!
                PrfMerker = RTrim(DiPla_Filter(DiPla_Index, FilterSpalte1)) 'Löscht möglicherweise vorhandene Leerzeichen am Ende des Strings!!!!!!
                ' The route flag belongs to the whole row, so both filters compared here are
                ' always of the same kind.
                If DiPla_RoutenFilter(DiPla_Index) = True Then
                    KzPruef = "R" ' Hier wird geprüft, ob der Vergleichs-Filter ein Routenfilter ist oder ein Folgefilter!
                    KzPruefDP = "R" ' Hier wird geprüft, ob der Dienstplan-Filter ein Routenfilter ist oder ein Folgefilter!
                Else
                    KzPruef = "F" ' Hier wird geprüft, ob der Vergleichs-Filter ein Routenfilter ist oder ein Folgefilter!
                    KzPruefDP = "F" ' Hier wird geprüft, ob der Dienstplan-Filter ein Routenfilter ist oder ein Folgefilter!
                End If

                For FilterSpalte2 = FilterSpalte1 + 1 To DiPla_DimFilter
                    If DiPla_Filter(DiPla_Index, FilterSpalte2) = "        " Then Exit For 'Ist der Filter nicht belegt dann abbrechen!
                    PrfMerkerDP = RTrim(DiPla_Filter(DiPla_Index, FilterSpalte2)) 'Löscht möglicherweise vorhandene Leerzeichen am Ende des Strings!!!!!!

                    P72_WiderspruchFeststellen(PrfMerker, PrfMerkerDP, KzPruef, KzPruefDP, Fehler)

                    ' A contradiction inside the row being edited is shown at once, whatever
                    ' KzFunktion is, and nothing is recorded.
                    If Fehler = True Then
                        PruefIndex = DiPla_Index     'Zeile für die Meldung merken
                        GoTo Widerspruch_Zeile    'Sofort melden
                    End If
                Next FilterSpalte2
                FilterSpalte1 = CByte(FilterSpalte1 + 1)
            Loop
        End If

        'Widersprüche zwischen den einzelnen Diensplanzeilen prüfen!
        '----------------------------------------------------------
        If DiPla_Index = 0 Then Exit Sub    'Wenn nur 1 Dienstplan-Eingabezeile, dann gibt es nichts zu prüfen!

        PruefIndex = 0
        ' This loop checks rows 0 to DiPla_Index - 1 against themselves and compares each of them
        ' with all later rows. The last row is checked against itself only by the block above.
        Do Until PruefIndex > DiPla_Index - 1 'Alle belegten Dienstplan-Zeilen durchlaufen!

            '          Diese Überprüfung soll verhindern, dass ein Zug aus dem gleichen
            '     Start-Gleis mehr als einmal angemeldet werden kann.
            PruefIndex_Start = DiPla_Weg_R(PruefIndex, 0, 0)
            FilterSpalte1 = 0
            Do
                If DiPla_Filter(PruefIndex, FilterSpalte1) = "        " Then Exit Do 'Ist der Filter nicht belegt dann abbrechen!
                PrfMerker = RTrim(DiPla_Filter(PruefIndex, FilterSpalte1)) 'Löscht möglicherweise vorhandene Leerzeichen am Ende des Strings!!!!!!
                If DiPla_RoutenFilter(PruefIndex) = True Then
                    KzPruef = "R" ' Hier wird geprüft, ob der Vergleichs-Filter ein Routen- oder ein Folgefilter ist
                    KzPruefDP = "R" ' Hier wird geprüft, ob der Dienstplan-Filter ein Routen- oder ein Folgefilter ist
                Else
                    KzPruef = "F" ' Hier wird geprüft, ob der Vergleichs-Filter ein Routen- oder ein Folgefilter ist
                    KzPruefDP = "F" ' Hier wird geprüft, ob der Dienstplan-Filter ein Routen- oder ein Folgefilter ist
                End If

                For FilterSpalte2 = FilterSpalte1 + 1 To DiPla_DimFilter
                    If DiPla_Filter(PruefIndex, FilterSpalte2) = "        " Then Exit For 'Ist der Filter nicht belegt dann abbrechen!
                    PrfMerkerDP = RTrim(DiPla_Filter(PruefIndex, FilterSpalte2)) 'Löscht möglicherweise vorhandene Leerzeichen am Ende des Strings!!!!!!

                    P72_WiderspruchFeststellen(PrfMerker, PrfMerkerDP, KzPruef, KzPruefDP, Fehler)

                    If Fehler = True Then
                        'Bei KzFunktion = "E" wird der Widerspruch sofort gemeldet.
                        If KzFunktion = "E" Then GoTo Widerspruch_Zeile
                        KzFehl = True
                        ' Both row arguments are PruefIndex because the two filters lie in the
                        ' same row.
                        P73_WiderspruecheVerwalten(PruefIndex, PrfMerker, KzPruef, PruefIndex, PrfMerkerDP, KzPruefDP)
                    End If

                Next FilterSpalte2
                FilterSpalte1 = CByte(FilterSpalte1 + 1)
            Loop

            'Jetzt werden alle folgenden Dienstplanzeilen mit gleichem Start-Gleis mit der aktuellen Zeile verglichen.
            DpZeile1_Index = CByte(PruefIndex + 1)
            Do Until DpZeile1_Index > DiPla_Index
                DpZeile1_Start = DiPla_Weg_R(DpZeile1_Index, 0, 0)
                ' Rows are compared only when both the start track and the first route character
                ' match. Each pair of rows is visited once, with the earlier row as the source.
                If DiPla_StartGleis(PruefIndex) <> DiPla_StartGleis(DpZeile1_Index) Or PruefIndex_Start <> DpZeile1_Start Then
                    'Verschiedene Start-Gleise: hier gibt es nichts zu prüfen!
                Else
                    'PruefIndex: Vergleichsdienstplan
                    FilterSpalte1 = 0
                    Do
                        If DiPla_Filter(PruefIndex, FilterSpalte1) = "        " Then Exit Do   'Ist der Filter nicht belegt dann abbrechen!
                        PrfMerker = RTrim(DiPla_Filter(PruefIndex, FilterSpalte1)) 'Löscht möglicherweise vorhandene Leerzeichen am Ende des Strings!!!!!!
                        If DiPla_RoutenFilter(PruefIndex) = True Then KzPruef = "R" Else KzPruef = "F"

                        ' Unlike the in-row checks, the second row is scanned from column 0 and
                        ' its own route flag sets KzPruefDP. Two rows of different kinds on the
                        ' same start track therefore always contradict.
                        For FilterSpalte2 = 0 To DiPla_DimFilter
                            'DpZeile1_Index: Dienstplan, mit dem Vergleichsdienstplan verglichen werden soll!
                            If DiPla_Filter(DpZeile1_Index, FilterSpalte2) = "        " Then Exit For 'Ist der Filter nicht belegt dann abbrechen!
                            PrfMerkerDP = RTrim(DiPla_Filter(DpZeile1_Index, FilterSpalte2)) 'Löscht möglicherweise vorhandene Leerzeichen am Ende des Strings!!!!!!
                            If DiPla_RoutenFilter(DpZeile1_Index) = True Then
                                KzPruefDP = "R" ' Hier wird geprüft, ob der Dienstplan-Filter ein Routenfilter ist oder ein Folgefilter!
                            Else
                                KzPruefDP = "F" ' Hier wird geprüft, ob der Dienstplan-Filter ein Routenfilter ist oder ein Folgefilter!
                            End If
                            P72_WiderspruchFeststellen(PrfMerker, PrfMerkerDP, KzPruef, KzPruefDP, Fehler)
                            If Fehler = True Then
                                If KzFunktion = "E" Then GoTo Widerspruch_Zeilen 'In diesem Falle wird der Widerspruch sofort gemeldet.
                                KzFehl = True
                                P73_WiderspruecheVerwalten(PruefIndex, PrfMerker, KzPruef, _
                                DpZeile1_Index, PrfMerkerDP, KzPruefDP)
                            End If
                        Next FilterSpalte2
                        FilterSpalte1 = CByte(FilterSpalte1 + 1)
                    Loop
                End If
                DpZeile1_Index = CByte(DpZeile1_Index + 1)
            Loop
            PruefIndex = CByte(PruefIndex + 1)
        Loop
        Exit Sub

        'Ausgabe der Meldung für einen Widerspruch innerhalb einer Dienstplanzeile!
        '-------------------------------------------------------------------------------------------------------
Widerspruch_Zeile:
        Dim WiderspruchsListe(6) As String

        WiderspruchsListe(0) = "Widerspruch in der Dienstplanzeile ["
        ' Rows are shown 1-based. FilterSpalte1 and FilterSpalte2 still hold the columns of the
        ' pair that contradicted.
        WiderspruchsListe(1) = (PruefIndex + 1).ToString
        WiderspruchsListe(2) = "] - Die Zug-Auswahl ["
        WiderspruchsListe(3) = DiPla_Filter(PruefIndex, FilterSpalte1)
        WiderspruchsListe(4) = "] ist widersprüchlich zu ["
        WiderspruchsListe(5) = DiPla_Filter(PruefIndex, FilterSpalte2)
        WiderspruchsListe(6) = "] Dieser Widerspruch würde dazu " & _
        "führen, dass  ein Zug vom selben Start-Gleis aus mehr als eine" & _
        " Anmeldung auslösen würde. Das wiederum  hätte unweigerlich" & _
        " eine Fehlsteuerung in der Anlage zur Folge und ist deshalb nicht" & _
        " möglich!"
        MessageBox.Show( _
            String.Concat(WiderspruchsListe), "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
        KzFehl = True
        Exit Sub

        'Ausgabe der Meldung für einen Widerspruch zwischen zwei Dienstplanzeilen!
        '-------------------------------------------------------------------------------------------------------
Widerspruch_Zeilen:
        ' Follow filters are labelled "S/I" in messages and in the list; route filters keep their
        ' letter.
        If KzPruef = "F" Then StringQ = "S/I" Else StringQ = KzPruef
        If KzPruefDP = "F" Then StringZ = "S/I" Else StringZ = KzPruefDP
        Dim WiderspruchsListeZ(12) As String

        WiderspruchsListeZ(0) = "Widerspruch in der Dienstplanzeile ["
        WiderspruchsListeZ(1) = (PruefIndex + 1).ToString
        WiderspruchsListeZ(2) = "] - Die Zug-Auswahl ["
        WiderspruchsListeZ(3) = StringQ
        WiderspruchsListeZ(4) = " = "
        WiderspruchsListeZ(5) = DiPla_Filter(PruefIndex, FilterSpalte1)
        WiderspruchsListeZ(6) = "] ist widersprüchlich zu Dienstplanzeile ["
        WiderspruchsListeZ(7) = (DpZeile1_Index + 1).ToString
        WiderspruchsListeZ(8) = "] mit der Zugauswhl ["
        WiderspruchsListeZ(9) = StringZ
        WiderspruchsListeZ(10) = " = "
        WiderspruchsListeZ(11) = DiPla_Filter(DpZeile1_Index, FilterSpalte2)
        WiderspruchsListeZ(12) = "] Dieser Widerspruch würde dazu " & _
        "führen, dass  ein Zug vom selben Start-Gleis aus mehr als eine" & _
        " Anmeldung auslösen würde. Das wiederum  hätte unweigerlich" & _
        " eine Fehlsteuerung in der Anlage zur Folge und ist deshalb nicht" & _
        " möglich!"
        MessageBox.Show( _
            String.Concat(WiderspruchsListeZ), "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
        KzFehl = True
    End Sub

    '=================================================================================================
    '11.4.1        Widerspruch feststellen
    '=================================================================================================
    Public Shared Sub P72_WiderspruchFeststellen(ByVal Feld1 As String, ByVal Feld2 As String, _
                ByVal FiQ As Char, ByVal FiZ As Char, ByRef KzWiderspruch As Boolean)

        Dim PruefLaenge1 As Byte
        Dim PruefLaenge2 As Byte
        Dim PruefLaenge As Byte
        Dim Zeiger1 As Short
        Dim Zeiger2 As Short

        KzWiderspruch = False
        ' Different filter kinds skip this block and fall through to the final assignment, so a
        ' route filter and a follow filter are always reported as contradicting each other.
        If FiQ = FiZ Then 'Nur bei gleichen Filterarten werden die Filter im Einzelnen verglichen!
            PruefLaenge1 = CByte(Len(Feld1))
            PruefLaenge2 = CByte(Len(Feld2))
            If FiQ = "F" Then 'Richtungsstaerken nur bei Folgefilter pruefen!!! Bei Routenfiltern ist die Richtung bereits in der Filterdefinition beruecksichtigt!
                'Zunaechst müssen alle Sterne bis auf die geltenden entfernt werden
                For Zeiger1 = PruefLaenge1 To 1 Step -1
                    If Mid(Feld1, Zeiger1, 1) <> "*" Then Exit For 'Aufhören, wenn wieder eine beliebige Zahl kommt
                    Mid(Feld1, Zeiger1, 1) = " " 'Sterne löschen!
                Next
                PruefLaenge1 = CByte(Len(RTrim(Feld1))) 'Abschneiden der unnötigen Leerzeichen rechts für Filter-Zuordnung unter widerspruechlich speichern.
                For Zeiger2 = PruefLaenge2 To 1 Step -1
                    If Mid(Feld2, Zeiger2, 1) <> "*" Then Exit For 'Aufhören, wenn wieder eine beliebige Zahl kommt
                    Mid(Feld2, Zeiger2, 1) = " " 'Sterne löschen!
                Next
                PruefLaenge2 = CByte(Len(RTrim(Feld2))) 'Abschneiden der unnötigen Leerzeichen rechts für Filter-Zuordnung unter widerspruechlich speichern.
            Else
                ' Route filters contradict only when they are identical; equal strings then pass
                ' the character loop and end in True.
                If Feld1 <> Feld2 Then Exit Sub 'Bei Routenfiltern ist nur ein Widerspruch, wenn beide Filter gleich sind!
            End If


            ' The comparison runs over the shorter length, so a filter that is a prefix of the
            ' other contradicts it, e.g. "12" against "123". A star in either filter matches any
            ' character: "1*3" against "143" contradicts, "12" against "13" does not.
            If PruefLaenge2 < PruefLaenge1 Then PruefLaenge = PruefLaenge2 Else PruefLaenge = PruefLaenge1
            For Zeiger1 = 1 To PruefLaenge 'Beide Felder durchlaufen und prüfen, ob gleiche Werte oder Bereiche vorhanden sind. * = beliebiger Wert!
                If Mid(Feld1, Zeiger1, 1) <> "*" And Mid(Feld2, Zeiger1, 1) <> "*" Then
                    If Mid(Feld1, Zeiger1, 1) <> Mid(Feld2, Zeiger1, 1) Then Exit Sub 'Keine Übereinstimmung! Also hier raus und nächste Zeile prüfen!
                End If
            Next Zeiger1
        End If
        KzWiderspruch = True
    End Sub

    '================================================================================================'
    '11.4.2        Widersprüche verwalten'
    '================================================================================================'
    Public Shared Sub P73_WiderspruecheVerwalten(ByRef qd As Byte, ByRef qf As String, ByRef FiQ As Char, _
                                        ByRef zd As Byte, ByRef zf As String, ByRef FiZ As Char)

        Dim StringQ As String, StringZ As String

        If FiQ = "F" Then StringQ = "S/I" Else StringQ = FiQ
        If FiZ = "F" Then StringZ = "S/I" Else StringZ = FiZ
        ' The four DiWid_ arrays grow together. Starting from 0, the first entry raises
        ' DiWid_Dimen to 10 (bounds 0 to 10), and the entry at index 10 raises it to 20.
        If DiWid_Index > (DiWid_Dimen - 1) Then 'Feldgröße um 10 erweitern wenn Rand erreicht!
            DiWid_Dimen = CShort(DiWid_Dimen + 10)
            ReDim Preserve DiWid_DiPlaZeiQ(DiWid_Dimen)
            ReDim Preserve DiWid_DiPlaFilQ(DiWid_Dimen)
            ReDim Preserve DiWid_DiPlaZeiZ(DiWid_Dimen)
            ReDim Preserve DiWid_DiPlaFilZ(DiWid_Dimen)
        End If
        ' Row numbers are stored 1-based for output. Filters are stored with their kind label,
        ' e.g. "S/I = 12**".
        DiWid_DiPlaZeiQ(DiWid_Index) = CByte(qd + 1) 'Eins für Ausgabeformatierung oben aufmachen!
        DiWid_DiPlaFilQ(DiWid_Index) = StringQ & " = " & qf
        DiWid_DiPlaZeiZ(DiWid_Index) = CByte(zd + 1) 'Eins für Ausgabeformatierung oben aufmachen!
        DiWid_DiPlaFilZ(DiWid_Index) = StringZ & " = " & zf
        DiWid_Index = CShort(DiWid_Index + 1)

    End Sub

    '================================================================================================
    '12.8          Registry-Einträge
    '================================================================================================
    Public Shared Sub P90_RegistryEintraege(ByRef KzFehler As Boolean, ByRef MyForm As Form3_Main)

        Dim String1 As String
        Dim SoftVersion As Double
        Dim VersionText As String
        Dim Schluessel As Microsoft.Win32.RegistryKey
        Dim Kz_oben As Boolean = False

        'Pfad_app (..\\PlanEx.exe) auspuhlen und Nachfolgendes auf Eignung untersuchen!
        String1 = Application.StartupPath 'Pfad für die Ablage der Arbeitsdateien erarbeiten
        ' A start path under "C:\Dokumente und" sets Kz_oben. Pfad_PlanEx is then left unchanged
        ' and the definition files are not copied.
        If Mid(String1, 1, 16) = "C:\Dokumente und" Then
            Kz_oben = True
        Else
            Pfad_PlanEx = String1 & "\"
        End If

        ' KzFehler is reset only after the path step, so that step never reports an error.
        KzFehler = False

        '+ liest den Pfad für EEP links vom Öffnungsdialog-Register aus und speichert ihn in der globalen Variable 'Pfad_EEP ab
        Schluessel = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey( _
        "Software\Software Untergrund\EEXP", False)
        If Schluessel Is Nothing Then 'Kein EEP installiert
            MessageBox.Show( _
                "PlanEx erfordert als Basis-System EEP 5, oder EEP 6! Es ist entweder überhaupt kein EEP, oder eine frühere Version verfügbar!" & _
                "PlanEx kann unter diesen Umständen nicht sinnvoll eingesetzt werden!", "Fehler", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            KzFehler = True
            Exit Sub
        End If
        ' Pfad_EEP always ends with "\", so folder names can be appended directly.
        Pfad_EEP = CStr(Schluessel.GetValue("ResBase") & "\")
        Schluessel.Close()

        'Versionsüberprüfung
        Schluessel = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey( _
        "Software\Software Untergrund\EEXP", False)
        SoftVersion = CDbl(Schluessel.GetValue("VERSION"))
        Schluessel.Close()
        VersionText = SoftVersion.ToString("000000")

        ' Only these two VERSION values, formatted to six digits, are accepted. Any other value
        ' sets KzFehler and skips the file copy.
        If VersionText = "393216" Or VersionText = "327680" Then
            ' ok
        Else
            MessageBox.Show( _
                "PlanEx erfordert als Basis-System EEP 5, oder EEP 6! Es ist entweder überhaupt kein EEP, oder eine frühere Version verfügbar!" & _
                "PlanEx kann unter diesen Umständen nicht sinnvoll eingesetzt werden!", "Fehler", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            KzFehler = True
            Exit Sub
        End If

        ' Tausch der Definitions-Dateien für die Verfolgung von Sperrgleisen
        If Kz_oben = False Then
            ' Only the track file is tested for existence; the road file must also be present or
            ' CopyFile throws. Existing files in the simulator folders are overwritten.
            If System.IO.File.Exists(Pfad_PlanEx & "Einstellungen\PlanEx_Gleis.def") = True Then
                My.Computer.FileSystem.CopyFile(Pfad_PlanEx & "Einstellungen\PlanEx_Gleis.def", Pfad_EEP & _
                "Gleisstile\Gleise\PlanEx_Gleis.def", True)
                My.Computer.FileSystem.CopyFile(Pfad_PlanEx & "Einstellungen\PlanEx_Strasse.def", Pfad_EEP & _
                "Gleisstile\Strassen\PlanEx_Strasse.def", True)
            End If
        End If
    End Sub

End Class
