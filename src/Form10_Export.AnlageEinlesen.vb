Option Strict Off
Option Explicit On

Partial Public Class Form10_Export
	Inherits System.Windows.Forms.Form
	
	
	'-----------------------------------------------------------------------
	'   Folgende Variable sind für die Abbildung des Fahrstraßen-Filters
	'   notwendig.
	'-----------------------------------------------------------------------
	
	'------------------------------------------------------------------
	'   filter-tab (Filter der DiPlan-Datei) in die "Filter-Tabelle"
	'------------------------------------------------------------------
	
	'----------------------------------------------------
	'   filter-tab mit Joker aufbereiten (Agieren mit *)
	'----------------------------------------------------
	
	'-------------------------------------------------------------------
	'   Variablen für die Festlegung der Symbol-Position im Gleis System
	'-------------------------------------------------------------------
	
	'--------------------------------------------------------------------------------------
	'   Variablen für die Festlegung der Ziel-Konflikte (Warnung für den Fahrdienstleiter)
	'--------------------------------------------------------------------------------------
	
	
	'------------------------------------------------------------------------
	'   Eingabe-Bereich der Kontakt-Symbole mit StartNr, GleisNr, AnmeldNr,
	'   Refz. Nr. usw. festlegen und danach schreiben
	'------------------------------------------------------------------------
	
		''' <summary>
		''' Looks up a switch in WeichenTab and turns the relative offsets stored there into
		''' absolute numbers. The 6-character key is the symbol as two digits, then Ausrichtung,
		''' WegRichtung, WegEingang and WegAusgang, one character each. Example: symbol 2,
		''' Ausrichtung 1, "O", "N", "S" give "021ONS".
		''' </summary>
		Private Sub P78_WchGleisNrErmitteln(ByRef x As Byte, ByRef y As Byte, ByRef Symbol As Byte, ByRef Ausrichtung As Byte, ByRef WegRichtung As Char, ByRef WegEingang As Char, ByRef WegAusgang As Char, ByRef WeicheNr As Short, ByRef GleisNr As Short, ByRef Funktion As Char)
		'   --------------------------------------------
		'   Dann z.B. Weiche 4, Gleis 25 statt 4, 26
		'   --------------------------------------------
		
        Dim LfdWeicheId As Short 'aus lfd. Weichen-ID (Gleis-Anlagen-Datei) wird 4 (= Start_Weichen_Nr)
        Dim StartGleisNr As Short 'aus übergebenen Gleisplan-Koordinaten x und y
        Dim ZeichenKette As String
        Dim ipa As Byte
		
		
        LfdWeicheId = P.GlAnl_LfdWeicheId(x, y)
        StartGleisNr = P.GlAnl_GleisNummer(x, y)
        
		ZeichenKette = "      "       'Bereich, in den die 6 Zeichen von oben gesammelt werden
		
		'   Die Symbolnummer:
		'   -----------------
		Mid(ZeichenKette, 1, 2) = Symbol.ToString("00")
		
		' CStr of a value above 9 yields two characters, but the Mid statement writes only one, so
		' only the first digit enters the key.
		Mid(ZeichenKette, 3, 1) = CStr(Ausrichtung)
		Mid(ZeichenKette, 4, 1) = CStr(WegRichtung)
		Mid(ZeichenKette, 5, 1) = CStr(WegEingang)
		Mid(ZeichenKette, 6, 1) = CStr(WegAusgang)
		
        ' Only the first 84 entries are searched, so WeichenTab must hold at least 84. In each
        ' entry, characters 1 to 6 are the key, 7 and 8 are single-digit offsets, and 9 is the
        ' function code.
        For ipa = 0 To 84 - 1
            If ZeichenKette = Mid(WeichenTab(ipa), 1, 6) Then
                ' Example: LfdWeicheId 4 with offset 0 gives switch 4, and StartGleisNr 25 with
                ' offset 1 gives track 26.
                WeicheNr = LfdWeicheId + CByte(Mid(WeichenTab(ipa), 7, 1))
                GleisNr = StartGleisNr + CByte(Mid(WeichenTab(ipa), 8, 1))
                Funktion = Mid(WeichenTab(ipa), 9, 1)
                Exit For
            End If
        Next ipa
		
        ' ipa is 84 only when the loop ended without a match. WeicheNr, GleisNr and Funktion then
        ' keep the values passed in, and the caller has to check KzFehler.
        If ipa >= 84 Then
            MessageBox.Show("In der Tabelle 'WeichenTab' fehlt der Eintrag " + ZeichenKette.ToString + " !", "Interner Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            KzFehler = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' For the first step (w = 0), the entry side comes from the start track symbol and its
    ''' orientation. For later steps, it is the previous exit side WegW mirrored: N and S swap, and
    ''' any other letter passes through. Start symbols not listed, and orientations above 3 for
    ''' symbol 2, leave WegEingang unchanged.
    ''' </summary>
    Private Sub P79_WegEingangErmitteln(ByRef w As Byte, ByRef StartGleisSym As Byte, ByRef StartGleisAus As Byte, ByRef WegR As Char, ByRef WegW As Char, ByRef WegEingang As Char)
        If w = 0 Then
            Select Case StartGleisSym
                Case 0, 3, 12, 13, 14
                    WegEingang = "M"
                Case 2
                    Select Case StartGleisAus
                        Case 0, 3
                            ' For symbol 2, the same direction gives opposite sides depending on
                            ' orientation. "O" gives S for orientations 0 and 3 but N for 1 and 2.
                            If WegR = "O" Then
                                WegEingang = "S"
                            Else
                                WegEingang = "N"
                            End If
                        Case 1, 2
                            If WegR = "O" Then
                                WegEingang = "N"
                            Else
                                WegEingang = "S"
                            End If
                    End Select
            End Select
        Else
            WegEingang = WegW
            Select Case WegEingang
                Case "N"
                    WegEingang = "S"
                Case "S"
                    WegEingang = "N"
            End Select
        End If

    End Sub


	
    ''' <summary>
    ''' Everything before the dialog runs even when the dialog is cancelled. Everything after it
    ''' runs only for a chosen file.
    ''' </summary>
    Private Sub P80_AnlageEinlesen()
        Dim ix As Short 'Abarbeitungs-Vorschub der "Tabelle"
        Dim DateiName As String

        '------------------------------------------------------------------------------
        '   Löschen und "Grundstellen", bevor eine neue Datei geladen werden kann
        '------------------------------------------------------------------------------
        P.P57_GleisTabellenGrundstellen()

        '--------------------------------------------------------------------
        '   alle Variablen und Tabellen "grundstellen", bevor die DiPlan-Datei
        '   "PlanEx_Main.DiPla_DatenSatz" geladen wird
        '--------------------------------------------------------------------
        P.KzGeneralStop = False

        '----------------------------------------------------------------------------------------------
        '   alle Block-Gruppen des "P55_Dienstplan_aufbereiten.BAS" "löschen" und alle Parameter "Leer"machen
        '----------------------------------------------------------------------------------------------
        P.P55_DienstPlanLoeschen()

        '------------------------------------------------------------------------------------------------
        '   Validierungs- (Abarbeitungs-) Tabelle V1.ValidierungsParDatei einlesen
        '------------------------------------------------------------------------------------------------
        P.P58_ValidierungsTabEinlesen()		'Einlesen in die Tabelle


        '------------------------
        '   Anlagen-Datei laden
        '------------------------

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            DateiName = OpenFileDialog1.FileName

            P.P53_AnlagenLaden(DateiName)

            '----------------------------------------------------------------------------------------------
            '   Weichen, Gleis-nummer und die Anlagen-, Sy- und Ausfahrgleise 'numerieren'
            '----------------------------------------------------------------------------------------------
            P.P64_EinzelGleisNumerierung()

            '--------------------------------------------------------
            '   Anzahl der gleise bestimmen und alle Parameter "füllen"
            '--------------------------------------------------------
            P.P65_BlockParameterLesen()

            '------------------------------------------------------
            '   alle Übergänge von signalen/blöcke zu pot-blöcke
            '------------------------------------------------------
            P.P70_PotParaUebergaengeErmitteln()

            ' Me.Close does not leave this method, so the statements below still run.
            If P.KzGeneralStop Then Me.Close()

            '------------------------------------------------
            '   neue GleisplanDateiName im Fenster anzeigen
            '------------------------------------------------
            GroupBox4.Text = "Gleisplan " & P.GlAnl_Name
            P01_AnzeigeBereicheGrundst()
            P02_AnlagenDateiAnzeigen()
            Button4.ForeColor = System.Drawing.Color.Black
            Button4.BackColor = System.Drawing.Color.Lime
            '----------------------------------------------------------------------------
            '   Winkelziffer aus Diplan-Datei entnehmen und in Label "Winkel" anzeigen
            '----------------------------------------------------------------------------
            If SParmWinkel <> P.GlAnl_Winkel Then P03_BlockParameterLesen()
            Me.Refresh()

            '----------------------------------------------------
            '   Start-Referenz-Nummer UND Filter-Tabelle auf "0"
            '----------------------------------------------------
            RefNr_Anl = -1001
            RefNr_SKS = -20001
            RefNr_SKR = -30001
            RefNr_SKM = -40001

            AdrHoechsteY_InSKM = 0

            '--------------------------------------------------------
            '   Variablen für die Ziel-Tabelle "grundstellen"
            '--------------------------------------------------------
            ReDim P.Tak_ZielTyp(10)
            ReDim P.Tak_Typ(10)
            ReDim P.Tak_ZielNr(10)
            ReDim P.Tak_ZielAdresse(10)
            ReDim P.Tak_EEPKontaktZiel(10)
            ReDim P.Tak_KontaktAdresseTyp(10)
            ReDim P.Tak_KontaktAdresse(10)
            ReDim P.Tak_AdrInGleis(10)
            ReDim P.Tak_Richtung(10)
            ReDim P.Tak_Funktion(10)
            ReDim P.Tak_AnfangOderEnde(10)
            ReDim P.Tak_Verzoegerung(10)
            ReDim P.Tak_Umkehr(10)
            ReDim P.Tak_Filter(10)
            ReDim P.Tak_Route(10)
            P.Tak_Index = 0
            P.Tak_Dimension = 10


            '-------------------------------------------------------
            '   Variablen für die Ziel-Konflikt-Tabelle "grundstellen"
            '-------------------------------------------------------
            P.AnzZielKonflikte = 0

            ' ZielTab needs at least 26 elements and ZielKonfliktTab at least 677. Both are only
            ' cleared here, not reallocated.
            For ix = 0 To 25
                ZielTab(ix) = False
            Next ix

            For ix = 0 To 676
                ZielKonfliktTab(ix) = False
            Next ix

            '-----------------------------------------------------------------
            '   alle Variablen "grundstellen", bevor die DiPlan-Datei gelesen wird
            '-----------------------------------------------------------------
            P.KzPrio = False

            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox9.Text = ""

            '--------------------
            '   Progress-Bars auf "Leer"
            '--------------------
            ProgressBar1.Value = 0
            ProgressBar2.Value = 0

            GroupBox8.Refresh()
            GroupBox9.Refresh()

            '---------------------
            '   Menü "VErr"
            '---------------------
            GrundDatenTemporärÄndernToolStripMenuItem.ForeColor = System.Drawing.Color.Black

        End If


    End Sub

	
	
	'------------------------------------------------------------------
	'   filter-tab (Filter der DiPlan-Datei) in die "Filter-Tabelle"
	'------------------------------------------------------------------
    Private Sub P81_FilterAufbereiten(ByRef d As Byte)

        Dim fi As Short   'Filter-DiPlan-Index
        'UPGRADE_WARNING: Die untere Grenze des Arrays Zielschema wurde von 1 in 0 geändert. Klicken Sie hier, um weitere Informationen zu erhalten: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AEA8-40B2-A049-6FEC56BF32EA"'
        Dim Zielschema(4) As Char
        Dim q As Short
        Dim qj As Short 'Vergleichs-Index Joker
        Dim qh As Short 'Vergleichs-Index Joker
        Dim Far As Short
        Dim FilterJoker1 As String

        '----------------------------------------------
        '   Filter in die Filter-Tabelle schreiben
        '----------------------------------------------

        Far = 0
        fi = 0
        Do While True

            '------------------------
            '   bei Filter-Feldende
            '------------------------
            If RTrim(P.DiPla_Filter(d, fi)) = "" Then
                Exit Do

                '-------------------------------
                '   Filter-Ende für jetzige SS
                '-------------------------------
            ElseIf P.DiPla_Filter(d, fi) = "*****" Then
                FilterTab(Far) = ""
                P82_NaechsterFilterPlatz(Far)
                Exit Do

                '-----------------------------------------------
                '   Filter aufbereiten und in Tabelle schreiben
                '-----------------------------------------------
            Else
                ' Filters hold at most 8 characters. Trailing "*" and blanks are cleared from
                ' position 8 backwards up to the first other character, so a trailing joker is
                ' never expanded. Only a "*" still standing in positions 1 to 4 after this becomes
                ' a variant set. Example: "A*B**" becomes "A*B", and only position 2 is expanded.
                q = 8                   'ZiffernZahl des Filters
                FilterJoker1 = "        "         'FilterZiffer auf Joker ""
                ' The Mid statement never changes the length of FilterJoker1, so a filter longer
                ' than 8 characters is cut to its first 8.
                Mid(FilterJoker1, 1, Len(RTrim(P.DiPla_Filter(d, fi)))) = RTrim(P.DiPla_Filter(d, fi)) 'DiPlan-Filter auf Joker-feld

                Do While (Mid(FilterJoker1, q, 1) = "*" Or Mid(FilterJoker1, q, 1) = " ") 'Sammeln ende erreicht?
                    Mid(FilterJoker1, q, 1) = " "               'Joker entf.
                    q = q - 1                                   'Nächster Schritt
                    If q <= 0 Then Exit Do                      'wenn ende erreicht endfilter
                Loop                                            'Joker simulation entfernen

                '------------------------------------------------
                '   EndFilter-Schema (Z-Schema) auf Zielschema
                '------------------------------------------------
                Zielschema(0) = "N"
                For q = 1 To 4
                    If Mid(FilterJoker1, q, 1) = "*" Then
                        Zielschema(q) = "J"
                        Zielschema(0) = "J"
                    Else
                        Zielschema(q) = "N"
                    End If
                Next q

                If Zielschema(0) = "N" Then     'wenn keiner mit J gefunden
                    '--------------------------------------------------------------
                    '   proceed "without jokers" (ohne einen einzigen Joker * oder XX")
                    '--------------------------------------------------------------
                    FilterTab(Far) = Chr(P.DiPla_StartGleis(d) + 65) & "S$" & RTrim(FilterJoker1)
                    P82_NaechsterFilterPlatz(Far)

                Else           'einer oder mehr Joker gefunden

                    '---------------------------------------------------------------------------
                    '   suchen und ERSETZEN der Jokerziffer für die vorhandenen Joker (*, S-X, XX)
                    '---------------------------------------------------------------------------
                    q = 4
                    qj = 0

                    '-----------------------------------
                    '   ersetze den/die Joker(im Filter)
                    '-----------------------------------
                    jTab1(0) = FilterJoker1
                    jTab1(1) = "*END*"

                    Do
                        If Zielschema(q) <> "N" Then    'Zschema N geht weiter
                            For qj = 0 To jTabDim
                                jTab2(qj) = RTrim(jTab1(qj))
                                If jTab1(qj) = "*END*" Then Exit For
                                Call P83_NaechsterJokerPlatz(qj)
                            Next qj
                            ' qh is the write index into jTab1 and restarts at 0 for every joker
                            ' position. The rebuilt list overwrites the old one in place, which is
                            ' why the old list is read from jTab2.
                            qh = 0            'nur bei Zschema gehts "xx"
                            Select Case q
                                Case 4
                                    For qj = 0 To jTabDim
                                        ' Called before each input entry because one entry can
                                        ' produce up to 6 output entries. Growing when qh is
                                        ' within 6 of the upper bound keeps qh + 5 inside the
                                        ' array.
                                        Call P83_NaechsterJokerPlatz(qh)
                                        If jTab2(qj) = "*END*" Then
                                            jTab1(qh) = jTab2(qj) : Exit For  'Ende erreicht
                                        Else
                                            jTab1(qh) = jTab2(qj)
                                            ' Only the character at the current joker position is
                                            ' replaced. All other characters are copied unchanged,
                                            ' including the "*" at lower positions that are still
                                            ' to be processed.
                                            Mid(jTab1(qh), 4, 1) = "J"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 4, 1) = "N"
                                            qh = qh + 1
                                        End If
                                    Next qj
                                Case 3
                                    For qj = 0 To jTabDim
                                        Call P83_NaechsterJokerPlatz(qh)
                                        If jTab2(qj) = "*END*" Then
                                            jTab1(qh) = jTab2(qj) : Exit For  'Ende erreicht
                                        Else
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 3, 1) = "E"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 3, 1) = "S"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 3, 1) = "T"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 3, 1) = "D"
                                            qh = qh + 1
                                        End If
                                    Next qj
                                Case 2
                                    For qj = 0 To jTabDim
                                        Call P83_NaechsterJokerPlatz(qh)
                                        If jTab2(qj) = "*END*" Then
                                            jTab1(qh) = jTab2(qj) : Exit For  'Ende erreicht
                                        Else
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 2, 1) = "A"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 2, 1) = "B"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 2, 1) = "C"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 2, 1) = "D"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 2, 1) = "E"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 2, 1) = "F"
                                            qh = qh + 1
                                        End If
                                    Next qj
                                Case 1
                                    For qj = 0 To jTabDim
                                        Call P83_NaechsterJokerPlatz(qh)
                                        If jTab2(qj) = "*END*" Then
                                            jTab1(qh) = jTab2(qj) : Exit For  'Ende erreicht
                                        Else
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 1, 1) = "X"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 1, 1) = "F"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 1, 1) = "S"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 1, 1) = "E"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 1, 1) = "P"
                                            qh = qh + 1
                                            jTab1(qh) = jTab2(qj)
                                            Mid(jTab1(qh), 1, 1) = "G"
                                            qh = qh + 1
                                        End If
                                    Next qj
                            End Select
                        End If
                        q = q - 1
                    Loop While q > 0

                    '--------------------------------------------------------
                    '   jetzt joker-filter aufbereitet; auch mit ziel filten
                    '--------------------------------------------------------

                    '------------------------------------------------------
                    '   alle ReihenZiele (SchluesselNummern, Dienstplätze)
                    '------------------------------------------------------
                    Do
                        If jTab1(q) = "*END*" Then Exit Do
                        FilterTab(Far) = Chr(P.DiPla_StartGleis(d) + 65) & "S$" & jTab1(q)
                        Call P82_NaechsterFilterPlatz(Far)
                        q = q + 1
                    Loop While q < jTabDim

                End If
            End If

            '----------------------
            '   nächste Zeile/Ziele
            '----------------------
            fi = fi + 1

        Loop

        ' The table always ends with "*END*", also when no filter was read; in that case the
        ' sentinel lands in FilterTab(0). FilterTab must already hold at least one element before
        ' the first call.
        FilterTab(Far) = "*END*"

    End Sub
	
    Private Sub P82_NaechsterFilterPlatz(ByRef z As Short)

        ' When the index reaches the upper bound, the array grows by 10 with Preserve. The entry
        ' at the new index and the one after it therefore always exist.
        z = z + 1
        If z > (FilterTabDim - 1) Then
            FilterTabDim = FilterTabDim + 10
            ReDim Preserve FilterTab(FilterTabDim)
        End If

    End Sub
	
    Private Sub P83_NaechsterJokerPlatz(ByRef j As Short)

        ' Grows jTab1 and jTab2 together by 10 whenever j is within 6 of the upper bound, which
        ' leaves room for the up to 6 variants written from one entry. Both arrays must keep the
        ' same length, because P81 copies between them with the same index.
        If j > (jTabDim - 6) Then
            jTabDim = jTabDim + 10
            ReDim Preserve jTab1(jTabDim)
            ReDim Preserve jTab2(jTabDim)
        End If

    End Sub
	
	
	''' <summary>
	''' Sets Richtung and KzAnfEnde, and as a side effect the GleisRicht field. For symbols above
	''' 11, the side comes from the target column: zx &gt; x means east ("O"). For symbols 0 to 11,
	''' it comes from whether x is the west end track of row y. Symbols not listed below, and
	''' orientations above 3, leave both outputs unchanged.
	''' </summary>
	Private Sub P84_AdrGleisSignale(ByRef x As Byte, ByRef y As Byte, ByRef Symbol As Byte, ByRef Ausrichtung As Byte, ByRef zx As Byte, ByRef Richtung As Byte, ByRef KzAnfEnde As Char)
		
		'------------------------------------------------------------------------------------------------
		' Prüfen, ob akt. Ziel rechts vom akt. Gleis liegt
		' NUR bei Weichenstraßen-Symbolen (ansonsten "test-gleis"
		'------------------------------------------------------------------------------------------------
        If Symbol > 11 Then                               'Für alle Einfachen Weichen(> Symbol 11), alle Gleise und alle Haltsymbole
            '----------------------------------------------------------------------------------------------
            '   Prüfen ob Rechts oder links die richtung des Signals bestimmen
            '----------------------------------------------------------------------------------------------
            If zx > x Then GleisRicht = "O" Else GleisRicht = "W" 'Dann aus Nummerermitteln
        Else
            If P.GlAnl_EndGleiseWest(y) = x Then GleisRicht = "O" Else GleisRicht = "W"
        End If
        Select Case GleisRicht
            '------------------------------------------------------------------------------------------------
            '   Bestimmen des Start und Zielzeichen bei allen weichen nach links (Westen)
            '------------------------------------------------------------------------------------------------
            Case "W"
                Select Case Symbol

                    ' For symbols 0 and 2, the east case is the exact inverse. There, orientations
                    ' 0 and 1 give 0 and "A", and 2 and 3 give 1 and "E".
                    Case 0, 2                                               '   für Weichen-Symbole 0 und 2
                        Select Case Ausrichtung
                            Case 0, 1                                          '   und Ausrichtungen 0 und 1
                                Richtung = 1                                      '   ist die Richtung
                                KzAnfEnde = "E"                                        '   bei  R "O" "Ein"  bei Anfang
                            Case 2, 3
                                Richtung = 0
                                KzAnfEnde = "A"
                        End Select
                        '------------------------------------
                        '   für Sonder-Weichen-Symbole
                        '------------------------------------
                    Case 3                                           '   s-3
                        Richtung = 1                                      '   ist die Richtung
                        KzAnfEnde = "A"                                        '   bei  R "O"  "Aus"  bei Anfang

                    Case 12, 13, 14                                          'alle weiteren
                        Richtung = 1                                      '   ist die Richtung
                        KzAnfEnde = "E"                                        '   bei  R "O" "Ein"  bei Anfang

                End Select
                '------------------------------------------------------------------------------------------------
                '   Bestimmen des Start und Zielzeichen bei allen weichen nach rechts (Osten)
                '------------------------------------------------------------------------------------------------
            Case "O"
                Select Case Symbol
                    '------------------------------------
                    '   für Weichen-Symbole
                    '------------------------------------
                    Case 0, 2
                        Select Case Ausrichtung
                            Case 0, 1                                          '   und Ausrichtungen 0 und 1
                                Richtung = 0                                      '   ist die Richtung
                                KzAnfEnde = "A"                                        '   bei  R "O" "Ein"  bei Anfang
                            Case 2, 3                                          '   und Ausrichtungen 2 und 3
                                Richtung = 1                                      '   ist die Richtung
                                KzAnfEnde = "E"                                        '   bei  R "O" "Aus"  bei Anfang
                        End Select
                    Case 3, 12, 13, 14                                                'für alle sonderweichen
                        Richtung = 0                                        '   ist die Richtung
                        KzAnfEnde = "A"                                          '   bei  R "O" "Aus"  bei Anfang
                End Select
        End Select

    End Sub

	
	
	''' <summary>
	''' Sets the GleisKap field rather than returning a value. Symbols 0, 2, 3, 8 and 11 to 14 take
	''' the plain track value. Every other symbol takes switch value A when GleisLaengenTyp is "A",
	''' and value B for any other letter.
	''' </summary>
	Private Sub P85_GleisendenFestlegen(ByRef GleisSymbol As Byte, ByRef GleisLaengenTyp As Char)
		
		
		Select Case GleisSymbol
			
			Case 0, 2, 3, 8, 11, 12, 13, 14                     'für Einfache Gleise
                GleisKap = GleisKapGleis
            Case Else
                If GleisLaengenTyp = "A" Then GleisKap = GleisKapWeicheA Else GleisKap = GleisKapWeicheB
        End Select
		

    End Sub
	
    ''' <summary>
    ''' Same west-end test P84 uses for symbols 0 to 11. A track at the west end of its row gives
    ''' "O", and every other position gives "W".
    ''' </summary>
    Private Sub P86_EndGleisOstOderWest(ByRef x As Byte, ByRef y As Byte, ByRef KzFahrtRicht As Char)
        '----------------------------------------------------------------------------------------------
        '   Prüfen ob Rechts oder links die richtung des Signals bestimmen
        '----------------------------------------------------------------------------------------------
        If P.GlAnl_EndGleiseWest(y) = x Then KzFahrtRicht = "O" Else KzFahrtRicht = "W"
    End Sub
	
    ''' <summary>
    ''' Same mapping P84 uses for symbols 0 and 2, keyed only by orientation. To the west, 0 and 1
    ''' give 1 and "E", while 2 and 3 give 0 and "A"; the east is the inverse. Any other
    ''' KzFahrtRicht or orientation leaves both outputs unchanged.
    ''' </summary>
    Private Sub P87_SignalPosUndRichtung(ByRef StartGleisAus As Byte, ByRef KzFahrtRicht As Char, ByRef Richtung As Byte, ByRef KzAnfEnde As Char)

        '------------------------------------------------------------------------------------------------
        '   Bestimmen der position des signals
        '------------------------------------------------------------------------------------------------
        Select Case KzFahrtRicht
            '------------------------------------------------------------------------------------------------
            '   Bestimmen des Start und Zielzeichen bei allen weichen nach links (Westen)
            '------------------------------------------------------------------------------------------------
            Case "W"
                Select Case StartGleisAus                                   '   für Weichen-Symbole 0 und 2
                    Case 0, 1                                                              '   und Ausrichtungen 0 und 1
                        Richtung = 1                                                            '   ist die Richtung
                        KzAnfEnde = "E"                                                              '   bei  R "O" "Ein"  bei Anfang
                    Case 2, 3                                                              '       und Ausrichtungen 2 und 3
                        Richtung = 0                                                           '   ist die Richtung
                        KzAnfEnde = "A"                                                            '   bei  W "O" "Aus"  bei Anfang
                End Select
                '------------------------------------------------------------------------------------------------
                '   Bestimmen des Start und Zielzeichen bei allen weichen nach rechts (Osten)
                '------------------------------------------------------------------------------------------------
            Case "O"
                Select Case StartGleisAus                                   '   für Weichen-Symbole
                    Case 0, 1                                                              '   und  0 und 1  Ausrichtungen
                        Richtung = 0                                                           '   ist die Richtung
                        KzAnfEnde = "A"                                                            '   bei  R "O" "Ein"  bei Anfang
                    Case 2, 3                                                              '    und 2 und 3  Ausrichtungen
                        Richtung = 1                                                           '   ist die Richtung
                        KzAnfEnde = "E"                                                            '   bei  R "O" "Aus"  bei Anfang
                End Select
        End Select

    End Sub
	
    Private Sub P88_BahnsteigArtFeststellen(ByRef x As Byte, ByRef y As Byte, ByRef KzBahnsteigArt As Char, ByRef AnzBahnstVersatz As Byte, ByRef LgLetztesBahnstGleis As Single)
        Dim a As Byte

        '------------------------------------------------------------------------------------------------
        '   stellung der eigentlichen gleise vor und nach dem Gleis festlelgen (Bahnsteig etc.)
        '------------------------------------------------------------------------------------------------
        For a = 0 To 9                                  'immer alle Zeichen abarbeiten

            If P.GlSym_BahnstGlTeile(a) = 0 Then Exit For 'Wenn Ende erreicht ist
        Next a

        AnzBahnstVersatz = a - 1                          'Anzahl der Symbol Versatz übergeben (Gleis unten = Bahnsteig)
        LgLetztesBahnstGleis = P.GlSym_BahnstGlTeile(a - 1) 'Letzen Position des Bahnsteigs ermitteln (um bei Weichen richt. Kurven zu symbolisieren

        ' The west neighbour is tested first, so a track with symbol 3 on both sides gets "W". "D"
        ' results only when neither neighbour has symbol 3. x must be at least 1 for the x - 1
        ' lookup.
        If P.GlAnl_GleisSymbol(x - 1, y) = 3 Then     'Gleis steht auf Bahnsteig "Osten"
            KzBahnsteigArt = "W"
        ElseIf P.GlAnl_GleisSymbol(x + 1, y) = 3 Then 'Gleis steht auf Bahnsteig "Westen"
            KzBahnsteigArt = "O"
        Else                                              'Gleis steht auf Bahnsteig und ist doppeltbelegt (3 und 1)
            KzBahnsteigArt = "D"
        End If
        Exit Sub

    End Sub
	
End Class
