Partial Public Class PlanEx_Main

    ' Variablen:

    ' Eigenschaften des vorlagefähigen Grundzustands einer neu anzulegenden Anlage
    ' (Änderungen dieser Werte während der Programmlaufzeit werden in der Vorlage-Datei gesichert)

    ' Grundeigenschaften der Gleisanlage:

    ' (Angaben zu Länge/Breite der Gleisanlage nehmen Bezug auf die Mittellinie)

    ' weitere GrundEigenschaften:

    ' Gleisanlage (Mitgliedsvariablen innerhalb des PlanEx-Arrays):

    ' Aktuelle Gleisanlage:


    ''' <summary>
    ''' Rotates the square at Posx/Posy and redraws it. Only GlAnl_Ausrichtung and the picture
    ''' change; nothing is written to a file.
    ''' </summary>
    Public Shared Sub P16_DrehenPlanQuadrat(ByRef MyForm As Form1_EditMain, ByVal P16_SollAusr As Byte)

        ' Planquadrat drehen (nicht speichern)
        ' [keine Rückkehrwerte]
        ' 02.08.2010 - 1.4 S
        '
        ' Aufrufparameter:
        ' P16_SollAusr (Ausrichtung)
        '
        ' interne Variablen:
        ' P16_Symbol (aktuelles Symbol)
        ' P16_Grafik (Grafik-Haupt-Objekt)
        ' tmpPosX (X-Position des Quadrats auf der verkl. Planungsgrafik)
        ' tmpPosY (Y-Position des Quadrats auf der verkl. Planungsgrafik)

        Dim P16_Symbol As Byte                   ' aktuelles Symbol
        Dim P16_Grafik As System.Drawing.Graphics ' Grafik-Haupt-Objekt
        Dim tmpPosX As Short                       ' X-Position des Quadrats auf der verkl. Planungsgrafik
        Dim tmpPosY As Short                       ' Y-Position des Quadrats auf der verkl. Planungsgrafik

        ' aktuelles Symbol holen:
        P16_Symbol = GlAnl_GleisSymbol(Posx, Posy)

        Dim tmpGrafik1 As System.Drawing.Graphics ' Grafik-Hilfsobjekt
        tmpGrafik1 = System.Drawing.Graphics.FromImage(GlSym_Temp(ZoomStufe))
        ' The temp square is first filled from the stored bitmap for this symbol and zoom level.
        ' It must hold a picture before P03 rotates it.
        tmpGrafik1.DrawImage(GlSym_Bild(ZoomStufe, P16_Symbol, 1), 0, 0)
        tmpGrafik1.Dispose()

        ' Symbol drehen, sofern noch erforderlich:
        If P16_SollAusr <> Symbol_Ausrichtung Then ' Drehung nötig
            ' When the target equals Symbol_Ausrichtung, no rotation is done and the temp square
            ' keeps the bitmap just drawn.
            Call P03_SymbolDrehen(Symbol_Ausrichtung, P16_SollAusr, ZoomStufe)
        End If

        ' Ausrichtung in Arrayelement übertragen
        GlAnl_Ausrichtung(Posx, Posy) = P16_SollAusr
        ' Pixel position is the grid index times the square size, e.g. Posx 3 with GrPlanQua 20
        ' gives 60.
        tmpPosX = Posx * GrPlanQua
        tmpPosY = Posy * GrPlanQua

        ' Planquadrat mit gedrehtem Gleissymbol überzeichnen:
        P16_Grafik = System.Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)
        P16_Grafik.DrawImage(GlSym_Temp(ZoomStufe), tmpPosX, tmpPosY)
        P16_Grafik.Dispose()

    End Sub ' P16_DrehenPlanquadrat

    ''' <summary>
    ''' Clears the square at Posx/Posy, redraws it and its neighbours, then rescans the corner
    ''' points.
    ''' </summary>
    Public Shared Sub P17_LoeschenPlanQuadrat(ByRef MyForm As Form1_EditMain)

        ' Planquadrat löschen
        ' [keine Rückkehrwerte]
        ' 02.08.2010 - 1.4 S
        '
        ' Benutzte Variablen:
        ' Posx (X-Position auf dem gel. Planquadrat)
        ' Posy (Y-Position auf dem gel. Planquadrat)
        ' P17_Grafik (Grafik-Haupt-Objekt)
        ' P17_xlow (Objekt links)
        ' P17_ylow (Objekt oben)
        ' GlAnl_GleisSymbol (Gleissymbol-Anzeige verändern)
        ' GlAnl_AnzGleiseAkt (Anlagendaten aktualisieren)
        ' GlAnl_Ausrichtung (Ausrichtung rücksetzen)

        Dim P17_Grafik As System.Drawing.Graphics ' Grafik-Haupt-Objekt
        Dim P17_xLow As Short         ' Objekt links positioniert
        Dim P17_yLow As Short          ' Objekt oben positioniert

        ' sofern Platzierung auf dem Planquadrat:
        If GlAnl_GleisSymbol(Posx, Posy) <> 255 Then
            ' The square's symbol must be read before it is overwritten with 255 below. Its track
            ' count is subtracted from the total, so an already empty square changes nothing.
            GlAnl_AnzGleiseAkt = GlAnl_AnzGleiseAkt - GlSym_AnzGlTyp(GlAnl_GleisSymbol(Posx, Posy))
        End If
        ' 255 marks an empty square everywhere in this class.
        GlAnl_GleisSymbol(Posx, Posy) = 255 ' Objekt löschen
        ' Nothing on a Byte stores 0.
        GlAnl_Ausrichtung(Posx, Posy) = Nothing
        P17_xLow = Posx * GrPlanQua
        P17_yLow = Posy * GrPlanQua

        ' Planquadrat mit Grundquadrat überzeichnen:
        P17_Grafik = System.Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)
        ' The blank base square is drawn first so the neighbour symbols drawn next end up on top
        ' of it.
        P17_Grafik.DrawImage(GlSym_Grund(ZoomStufe), P17_xLow, P17_yLow)
        P17_Grafik.Dispose()

        ' anliegende Symbole auf dem Grundquadrat zeichnen:
        P09_KopierSymboleGrundst(MyForm)

        ' anliegende Symbole drehen:
        P14_DrehSymboleGrundst(MyForm)

        ' Eckpunkte könnten sich nach dem Löschen geändert haben, neu ermitteln:
        Call P18_EckpunkteErmitteln(0)

    End Sub ' P17_LoeschenPlanQuadrat

    ''' <summary>
    ''' Funkt 0 rescans the whole grid and can shrink the bounds. Funkt 1 only widens them to
    ''' include Posx/Posy. Callers that remove squares must pass 0.
    ''' </summary>
    Public Shared Sub P18_EckpunkteErmitteln(ByVal P18_Funkt As Byte)

        ' Eckpunkte der Anlage durchlaufen und ermitteln [Funkt=0], bzw. verändern [Funkt=1]
        ' [keine Rückkehrwerte/Parameterübergaben]
        ' 03.02.2006
        '
        ' Benutzte Variablen:
        ' Posx (X-Position des aktuellen Planquadrats)
        ' Posy (Y-Position des aktuellen Planquadrats)
        ' Glx_low (kleinste X-Position - global)
        ' Gly_low (kleinste Y-Position - global)
        ' Glx_high (grösste X-Position - global)
        ' Gly_high (grösste Y-Position - global)
        ' KzEckpunkte (Kennzeichen, ob Eckpunkte initialisiert sind)

        ' --------------------------------------------------------------------------------------------------------------
        ' neue Eckpunkte:
        Dim P18_AnzBahnstX As Byte
        Dim P18_XForLow As Short
        Dim P18_XForHigh As Short
        Dim P18_YForLow As Short
        Dim P18_YForHigh As Short

        ' erster Eckpunkt der Gleisanlage:
        If KzEckpunkte = False Then
            ' The very first call, whatever Funkt is, seeds all four bounds from Posx/Posy.
            Glx_Low = Posx
            Glx_High = Posx
            Gly_Low = Posy
            Gly_High = Posy
            KzEckpunkte = True

        Else ' kein erster Test mehr (erst recht kein Einlesen):
            If P18_Funkt = 1 Then ' Veränderung der Eckpunkte
                ' Bounds are only widened here, never narrowed.
                If Posx < Glx_Low Then
                    Glx_Low = Posx
                End If
                If Posx > Glx_High Then
                    Glx_High = Posx
                End If
                If Posy < Gly_Low Then
                    Gly_Low = Posy
                End If
                If Posy > Gly_High Then
                    Gly_High = Posy
                End If

            Else ' Ermittlung der Eckpunkte
                ' Eckpunkt-Platzierungen zurücksetzen:
                Glx_Low = 100
                Gly_Low = 100
                Glx_High = 0
                Gly_High = 0
                ' Scans indexes 0 to 100 inclusive, so GlAnl_GleisSymbol needs at least 101 x 101
                ' entries. On an empty grid the bounds stay at Low 100 and High 0.
                For P18_XForLow = 0 To 100 ' X-Eckposition links oben:
                    For P18_YForLow = 0 To 100 ' Y-Position alle Quadrate checken:
                        If GlAnl_GleisSymbol(P18_XForLow, P18_YForLow) <> 255 Then
                            If P18_XForLow < Glx_Low Then
                                Glx_Low = P18_XForLow
                            End If
                            If P18_YForLow < Gly_Low Then
                                Gly_Low = P18_YForLow
                            End If
                        End If
                    Next P18_YForLow
                Next P18_XForLow
                ' X-Eckposition rechts unten:
                For P18_XForHigh = 100 To 0 Step -1
                    ' The second pass runs downward but tests every square again, so it finds the
                    ' same maxima a forward pass would.
                    For P18_YForHigh = 100 To 0 Step -1
                        If GlAnl_GleisSymbol(P18_XForHigh, P18_YForHigh) <> 255 Then
                            If P18_XForHigh > Glx_High Then
                                Glx_High = P18_XForHigh
                            End If
                            If P18_YForHigh > Gly_High Then
                                Gly_High = P18_YForHigh
                            End If
                        End If
                    Next P18_YForHigh
                Next P18_XForHigh
            End If
        End If

        ' --------------------------------------------------------------------------------------------------------------
        ' Anzahl der Bahnsteig-Elemente:

        GlAnl_AnzBahnst_XAchse = 0
        ' With an empty grid (Low 100, High 0) this loop does not run and the platform count stays
        ' 0.
        For P18_XForLow = Glx_Low To Glx_High
            ' Bahnsteigelemente zählen
            For P18_YForLow = Gly_Low To Gly_High
                ' einzelnes Quadrat:
                If GlAnl_GleisSymbol(P18_XForLow, P18_YForLow) <> 255 And GlAnl_GleisSymbol(P18_XForLow, P18_YForLow) > 11 Then
                    P18_AnzBahnstX = P18_AnzBahnstX + 1
                    Exit For
                End If
            Next P18_YForLow
        Next P18_XForLow

        ' P18_AnzBahnstX is a local that starts at 0, and the field was just set to 0, so the
        ' field ends up equal to this count.
        If P18_AnzBahnstX > GlAnl_AnzBahnst_XAchse Then
            GlAnl_AnzBahnst_XAchse = P18_AnzBahnstX
        End If

    End Sub ' P18_ErmittelnEckpunkte

    ''' <summary>
    ''' Recomputes the current length and width from the corner points and checks them against the
    ''' limits. If P20 stops the build, the symbol's track count is taken back.
    ''' </summary>
    Public Shared Sub P19_EditStatistik(ByRef MyForm As Form1_EditMain, ByVal P19_Symbol As Byte)

        ' Statistik in der Edit-Komponente aktualisieren:
        ' [keine Rückkehrwerte]
        ' 18.11.006
        '
        ' Parameter:
        ' Posx (X-Position zur Überprüfung)
        ' Posy (Y-Position zur Überprüfung)
        ' P19_Symbol (gel. Symbol)
        '
        ' Rückkehrwerte
        ' KzBauStop (Kennzeichen, ob Bau eines Symbols nicht ordnungsgemäss verläuft oder abgebrochen wurde)

        Dim P19_BoxHoehe As Byte
        Dim P19_BoxLaenge As Byte

        ' Zurücksetzen des Bau-Hinweises
        KzBauStop = False

        ' This branch must stay first. On an empty grid the corner points are Low 100 and High 0,
        ' and the Byte box sizes below cannot hold the negative result.
        If GlAnl_AnzGleiseAkt = 0 Then ' neue, leere Gleisanlage
            GlAnl_LaengeAkt = 0
            GlAnl_BreiteAkt = 0

        Else ' Es sind bereits Daten in der Planx vorhanden:
            ' Container definieren (jeweils Schmalseite einer BahnSt-Länge):
            P19_BoxHoehe = Glx_High - Glx_Low + 1
            ' Box sizes count squares inclusively, e.g. Glx_Low 2 to Glx_High 11 gives 10.
            P19_BoxLaenge = Gly_High - Gly_Low + 1

            ' Platform columns are removed here and added back below at platform length. Example:
            ' 10 columns, 2 of them platforms, 26° gives 8 x 80.4884 = 643.9072. With
            ' GlAnl_LaengeBahnst 100 the total becomes 843.9072.
            GlAnl_LaengeAkt = (P19_BoxHoehe - GlAnl_AnzBahnst_XAchse) * (GlAnl_LaengeObj / 100)

            ' Länge der Bahnsteig-Elemente in Länge aufnehmen
            GlAnl_LaengeAkt = GlAnl_LaengeAkt + (GlAnl_LaengeBahnst * GlAnl_AnzBahnst_XAchse)
            ' Each row counts 4.5, e.g. 3 rows give 13.5. P22 uses the same factor for the width
            ' defaults.
            GlAnl_BreiteAkt = P19_BoxLaenge * 4.5

        End If

        ' Max.Längen-/Breitenangaben validieren:
        Call P20_GrenzenValidieren()

        ' Hat die Prüfung des Gleisobjekts die Platzierung gestoppt?
        If KzBauStop = True Then
            ' Takes back the track count of the symbol whose placement was stopped. The mask keeps
            ' its previous values.
            GlAnl_AnzGleiseAkt = GlAnl_AnzGleiseAkt - GlSym_AnzGlTyp(P19_Symbol)

        Else ' Maske updaten:
            MyForm.TextBox3.Text = GlAnl_LaengeAkt.ToString("###0.000")
            MyForm.TextBox4.Text = GlAnl_BreiteAkt.ToString("###0.000")
            MyForm.TextBox6.Text = GlAnl_AnzGleiseAkt.ToString("###0")
        End If

    End Sub ' P19_EditStatistik

    ''' <summary>
    ''' Sets KzBauStop when a maximum is exceeded. With a warning flag off, neither the maximum nor
    ''' the warning for that dimension is checked.
    ''' </summary>
    Public Shared Sub P20_GrenzenValidieren()

        ' Max.Längen-/Breitenangaben validieren
        ' [keine Übergabeparameter]
        ' [keine Rückkehrwerte]
        ' 07.02.2006

        ' Längenausdehnung validieren:
        ' ---------------------------------------
        KzBauStop = False

        If GlAnl_LaengeWarnKz = True Then ' Maximallänge / Warnung
            ' On a stop the sub exits at once, so the width check is skipped and only one error
            ' box appears.
            If GlAnl_LaengeAkt > GlAnl_LaengeMax Then ' Bau-Stop 
                System.Windows.Forms.MessageBox.Show("Maximale Länge der Gleisanlage erreicht! Weitere Gleis-Objekte" _
                                                     & " können nicht eingefügt werden!", "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                KzBauStop = True
                Exit Sub

            ElseIf GlAnl_LaengeAkt > GlAnl_LaengeWarnung Then ' Warnmeldung ausgeben
                System.Windows.Forms.MessageBox.Show("Die erreichte Länge der Gleis-Anlage nähert sich der " _
                                                     & "festgelegten Höchstlänge!", "Warnung", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End If
        End If

        ' Breitenausdehnung validieren:
        ' -----------------------------
        If GlAnl_BreiteWarnKz = True Then ' Maximalbreite / Warnung
            If GlAnl_BreiteAkt > GlAnl_BreiteMax Then ' Bau-Stop 
                System.Windows.Forms.MessageBox.Show("Maximale Breite der Gleisanlage erreicht! Weitere Gleis-Objekte" _
                                                     & " können nicht eingefügt werden!", "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                KzBauStop = True
                Exit Sub

            ElseIf GlAnl_BreiteAkt > GlAnl_BreiteWarnung Then ' Warnmeldung ausgeben
                System.Windows.Forms.MessageBox.Show("Die erreichte Breite der Gleis-Anlage nähert sich der " _
                                                     & "festgelegten Höchstbreite!", "Warnung", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub ' P20_GrenzenValidieren

    ''' <summary>
    ''' Keeps platform symbols (above 11) and ordinary track in separate columns. The column is Posx
    ''' + P21_x, and only rows Gly_Low to Gly_High are checked.
    ''' </summary>
    Public Shared Sub P21_BahnstGleiseVertraeglichkeit(ByVal P21_x As Short)

        ' Platzierung von Gleis-Symbol oder BahnSt-Abschnitt verhindern:
        ' [keine Rückkehrwerte]
        ' 12.02.2006
        '
        ' Parameter:
        ' P21_x (Versatz der X-Koordinate, die auf Konflikt zu checken ist)
        '
        ' Rückkehrwerte:
        ' KzBauStop (Kennzeichen, ob Bau eines Symbols nicht ordnungsgemäss verläuft oder abgebrochen wurde)
        ' 
        ' interne Variablen:
        ' P21_PosX: gel. X-Koordinate
        ' P21_PosY: gel. Y-Koordinate

        Dim P21_PosX As Short
        Dim P21_PosY As Short

        ' gel. X-Achse:
        '---------------
        P21_PosX = Posx + P21_x

        ' Zurücksetzen des Bau-Hinweises
        KzBauStop = False

        ' Bahnsteig-Objekt soll eingebaut werden > Prüfung, ob andere Gleis-Objekte vorhanden sind:
        If Symbol_Auswahl = 255 Then
            ' With no symbol selected (255), the symbol already on Posx/Posy decides which check
            ' applies.
            If GlAnl_GleisSymbol(Posx, Posy) > 11 Then
                GoTo P21_NeuerBahnst
            End If
        Else
            If Symbol_Auswahl > 11 Then
                GoTo P21_NeuerBahnst
            End If
        End If

        ' ---------------------------------------------------------------------------
        ' Gleis-Objekte:
        For P21_PosY = Gly_Low To Gly_High
            ' sofern auf der X-Achse ein Bahnsteig vorhanden ist, Bau beenden:
            If GlAnl_GleisSymbol(P21_PosX, P21_PosY) <> 255 And GlAnl_GleisSymbol(P21_PosX, P21_PosY) > 11 Then
                ' Any platform in the column stops placement of ordinary track.
                MessageBox.Show("Auf dieser Y-Achse befindet sich mind. ein Bahnsteig-Objekt. Andere Gleis-Objekte" _
                    & " dürfen hier nicht platziert werden!", "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)

                ' Bau beenden:
                KzBauStop = True
                Exit Sub
            End If
        Next P21_PosY

        ' Needed so the track branch does not fall through into the platform check below.
        Exit Sub
        ' ---------------------------------------------------------------------------
        ' neue Bahnsteig-Objekte
    P21_NeuerBahnst: ' alle Plätze auf der X-Achse P21_PosX checken
        ' Bahnsteig-Abschnitte:
        For P21_PosY = Gly_Low To Gly_High
            ' sofern Objekt vorhanden ist, muss es Bahnsteig sein:
            If GlAnl_GleisSymbol(P21_PosX, P21_PosY) < 12 Then
                ' Empty squares hold 255 and pass this test. Only ordinary track symbols (0 to 11)
                ' block a platform.
                MessageBox.Show("Auf dieser Y-Achse befindet sich mind. ein Objekt, das kein Bahnsteig ist. " _
                    & "Bahnsteig-Objekte dürfen hier nicht platziert werden!", "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)

                ' Bau beenden:
                KzBauStop = True
                Exit Sub
            End If
        Next P21_PosY

    End Sub ' P21_BahnstGleiseVertraeglichkeit

    ''' <summary>
    ''' Fills the new-layout dialog with the template defaults.
    ''' </summary>
    Public Shared Sub P22_Form2Grundstellen(ByRef Form2 As Form2_EditNeu)

        ' Objekteigenschaften laden
        ' [(keine) Übergabeparameter]
        ' [(keine) Rückkehrwerte]
        ' 14.02.2003 

        ' Textbox1 (Name) zurücksetzen
        Form2.TextBox1.Text = "[Neu]"

        Dim P22_LaengeBahnst As Decimal
        Dim P22_Stil As String
        Dim P22_Laenge26 As Decimal
        Dim P22_AnzObjLen As Decimal
        Dim P22_AnzObjBreite As Decimal

        ' Combobox1 (Stil) setzen
        Call P68_GleisStilBezErmitteln(Vor_GleisId.ToString("0000"), P22_Stil, Vor_GleisId_X)
        Form2.ComboBox1.Text = P22_Stil

        ' Eigenschaft übernehmen (Textbox3 (Gleisend-Höhe)
        Form2.TextBox3.Text = (Vor_GlHoehe / 100).ToString("###0.00")

        ' Eigenschaft übernehmen (Radiobutton2,1,3 (Winkel)
        Select Case Vor_Winkel
            Case 0
                Form2.RadioButton2.Checked = True
                ' Object length per angle; the dialog shows it divided by 100, e.g. 80.488.
                P22_Laenge26 = 8048.84D
            Case 1
                Form2.RadioButton1.Checked = True
                P22_Laenge26 = 4011.84D
            Case Else
                Form2.RadioButton3.Checked = True
                P22_Laenge26 = 2660.56D
        End Select

        ' Berechneten Max.Werte zunächst runden:
        P22_AnzObjLen = Int(P22_Laenge26 * (Vor_MaxLaenge / 100))
        ' Example: 26° with Vor_MaxLaenge 10 gives Int(804.884) = 804. Vor_MaxBreite 10 gives 45.
        P22_AnzObjBreite = Int(4.5 * Vor_MaxBreite)

        ' Eigenschaften übernehmen und validieren (Textbox4,5,2,8,6,9 (Länge, Breite):
        ' Bahnsteig:
        Form2.TextBox4.Text = Format(Vor_LgBahnst, "###0.000")

        ' GleisObjekt:
        Form2.TextBox5.Text = (P22_Laenge26 / 100).ToString("00.000")
        Form2.TextBox2.Text = P22_AnzObjLen.ToString("###0.000")
        ' Both warning flags start off, so P20 checks no limits until the user enables them.
        Form2.CheckBox2.Checked = 0
        ' The warning threshold defaults to four fifths of the maximum, e.g. 804 gives 643.2.
        Form2.TextBox6.Text = (((P22_AnzObjLen / 5) * 4)).ToString("###0.000")

        ' Breite:
        Form2.TextBox7.Text = P22_AnzObjBreite.ToString("##0.000")
        Form2.CheckBox3.Checked = 0
        Form2.TextBox8.Text = (((P22_AnzObjBreite / 5) * 4)).ToString("##0.000")

        ' Radiobutton4,5,6 (Baumuster)
        Form2.RadioButton4.Checked = True
        Form2.RadioButton5.Checked = False
        Form2.RadioButton6.Checked = False

    End Sub ' P22_Form2Grundstellen

    ''' <summary>
    ''' Reads the dialog into the GlAnl_ fields. Text boxes are parsed with the current culture, and
    ''' any input that is not a number throws.
    ''' </summary>
    Public Shared Sub P23_GrundstellungÜbernehmen(ByRef Form2 As Form2_EditNeu)

        ' Stammdaten übertragen
        ' [keine Rückkehrwerte]
        ' 29.11.2006
        '
        ' Arbeitsweise: lesend

        Dim P23_i As Short

        ' Daten übernehmen:
        ' -----------------
        GlAnl_Name = Form2.TextBox1.Text
        GlAnl_Stil = Form2.ComboBox1.Text ' Klarname
        GlAnl_Oberleitung = Form2.CheckBox1.Checked '  (Nicht) Oberleitungsgleis

        ' interne Dateibezeichnung suchen:
        For P23_i = 0 To GleisStileAnz
            ' The loop bound is inclusive, so the style arrays need GleisStileAnz + 1 entries.
            ' With no match, GlAnl_StilId keeps its previous value.
            If GlAnl_Stil = GleisStile(P23_i) Then
                GlAnl_StilId = GleisStileId(P23_i) ' z.B. 0010
                Exit For
            End If
        Next P23_i

        ' Eigenschaft übernehmen (Textbox3 (Gleisend-Höhe)
        GlAnl_GlHoehe = CShort(Convert.ToDecimal(Form2.TextBox3.Text) * 100)

        ' If no angle button is checked, GlAnl_Winkel and GlAnl_LaengeObj keep their previous
        ' values.
        If Form2.RadioButton2.Checked = True Then ' Winkel 26°
            GlAnl_Winkel = 0
            GlAnl_LaengeObj = 8048.84D
        End If

        If Form2.RadioButton1.Checked = True Then ' Winkel 15°
            GlAnl_Winkel = 1
            GlAnl_LaengeObj = 4011.84D
        End If

        If Form2.RadioButton3.Checked = True Then ' Winkel 11°
            GlAnl_Winkel = 2
            GlAnl_LaengeObj = 2660.56D
        End If

        ' Baumuster:
        If Form2.RadioButton4.Checked = True Then ' Standard
            ' Baumuster mapping: 0 standard, 1 high platform, 2 normal platforms and tracks.
            BauAuspraegung = 0
        End If
        If Form2.RadioButton5.Checked = True Then ' Hochbahnsteig
            BauAuspraegung = 1
        End If
        If Form2.RadioButton6.Checked = True Then ' (Normal)Bahnsteige/Gleise
            BauAuspraegung = 2
        End If

        ' Eigenschaft übernehmen/validieren (Textbox4,5,2,8,6,9 (Länge, Breite):
        ' Bahnsteig
        GlAnl_LaengeBahnst = CShort(Convert.ToDecimal(Form2.TextBox4.Text)) ' Bahnsteiglänge
        ' Restliche Werte werden nachträglich aufgezählt.

        ' Gleise:
        GlAnl_LaengeMax = Convert.ToDecimal(Form2.TextBox2.Text) ' Max. Länge der Gleisanlage
        ' P20 compares GlAnl_LaengeAkt directly against this threshold, not against a distance
        ' from the maximum.
        GlAnl_LaengeWarnKz = Form2.CheckBox2.Checked ' Warnung zu max. Länge ausgeben [BITTYP]
        GlAnl_LaengeWarnung = Convert.ToDecimal(Form2.TextBox6.Text) ' Warnung: Gleisanlage ist x cm von der max. Länge entfernt

        GlAnl_BreiteMax = Convert.ToDecimal(Form2.TextBox7.Text) ' Max. Breite der Gleisanlage in m 
        GlAnl_BreiteWarnKz = Form2.CheckBox3.Checked ' Warnung zu max. Breite ausgeben [BITTYP]
        GlAnl_BreiteWarnung = Convert.ToDecimal(Form2.TextBox8.Text) ' Warnung: Gleisanlage ist x cm von der max. Breite entfernt

        ' Bahnsteig-Teile vordefinieren:
        Call P24_BahnstBerechnen()

    End Sub ' P23_GrundstellungÜbernehmen

    ''' <summary>
    ''' Splits the platform length into 2 to 5 parts and stores the part count for platform symbols
    ''' 12 to 14. GlAnl_LaengeBahnst must be set before this runs.
    ''' </summary>
    Public Shared Sub P24_BahnstBerechnen()

        ' Bahnsteig-Abschnitte vorausberechnen, St.m.
        ' [keine Übergabeparameter]
        ' [keine Rückkehrwerte]
        ' 20.11.011
        '
        ' Interne Variablen:
        ' P24_AnzGl (Anzahl einzelner, untereinander verbundener Gleisobjekte)
        ' P24_i : FOR-Schleifenzähler

        Dim P24_AnzGl As Byte
        ' A Byte is enough: below 500 the largest part is 100, e.g. Int(499 / 5) + 1.
        Dim P24_i As Byte
        Dim P24_Rest As Short

        ' Bahnsteig-Teile:
        ' ----------------
        For P24_i = 0 To 9
            ' GlSym_BahnstGlTeile needs at least 10 entries. Unused parts stay 0.
            GlSym_BahnstGlTeile(P24_i) = Nothing
        Next P24_i

        ' Symbol 15 ist nie definiert:
        GlSym_AnzGlTyp(15) = Nothing

        ' Durch max. Bahnsteiglänge optimieren:
        Select Case GlAnl_LaengeBahnst

            Case Is < 200
                GlSym_AnzGlTyp(12) = 2 ' 2 Anzahl der Bahnsteigteile
                GlSym_AnzGlTyp(13) = 2
                GlSym_AnzGlTyp(14) = 2
                ' Example 151: Int(75.5) = 75 and the rest is 76, so 75 + 76 = 151.
                P24_AnzGl = Int(GlAnl_LaengeBahnst / 2) ' 50
                P24_Rest = GlAnl_LaengeBahnst - P24_AnzGl ' Rest
                GlSym_BahnstGlTeile(0) = P24_AnzGl ' Anzahl der zusammenhängenden einzelnen Bahnsteige
                GlSym_BahnstGlTeile(1) = P24_Rest
                ' 50+50=100

            Case Is < 300
                GlSym_AnzGlTyp(12) = 3
                GlSym_AnzGlTyp(13) = 3
                GlSym_AnzGlTyp(14) = 3
                ' Example 250: 83 + 1 = 84 and the rest is 250 - 168 = 82, so 84 + 84 + 82 = 250.
                P24_AnzGl = Int(GlAnl_LaengeBahnst / 3) + 1 ' 34
                P24_Rest = GlAnl_LaengeBahnst - (P24_AnzGl * 2) ' Rest
                GlSym_BahnstGlTeile(0) = P24_AnzGl
                GlSym_BahnstGlTeile(1) = P24_AnzGl
                GlSym_BahnstGlTeile(2) = P24_Rest
                ' 34+34+32=100

            Case Is < 400
                GlSym_AnzGlTyp(12) = 4
                GlSym_AnzGlTyp(13) = 4
                GlSym_AnzGlTyp(14) = 4
                ' Example 350: 87 + 1 = 88 and the rest is 350 - 264 = 86.
                P24_AnzGl = Int(GlAnl_LaengeBahnst / 4) + 1 ' 25
                P24_Rest = GlAnl_LaengeBahnst - (P24_AnzGl * 3) ' Rest
                GlSym_BahnstGlTeile(0) = P24_AnzGl
                GlSym_BahnstGlTeile(1) = P24_AnzGl
                GlSym_BahnstGlTeile(2) = P24_AnzGl
                GlSym_BahnstGlTeile(3) = P24_Rest
                ' 25+25+25+25=100

            Case Is < 500
                GlSym_AnzGlTyp(12) = 5
                GlSym_AnzGlTyp(13) = 5
                GlSym_AnzGlTyp(14) = 5
                ' Example 450: 90 + 1 = 91 and the rest is 450 - 364 = 86.
                P24_AnzGl = Int(GlAnl_LaengeBahnst / 5) + 1 ' 20
                P24_Rest = GlAnl_LaengeBahnst - (P24_AnzGl * 4) ' Rest
                GlSym_BahnstGlTeile(0) = P24_AnzGl
                GlSym_BahnstGlTeile(1) = P24_AnzGl
                GlSym_BahnstGlTeile(2) = P24_AnzGl
                GlSym_BahnstGlTeile(3) = P24_AnzGl
                GlSym_BahnstGlTeile(4) = P24_Rest
                ' 20+20+20+20+20=100

            Case Else
                ' From 500 upward, five parts of 100 each are stored whatever the actual length
                ' is.
                GlSym_AnzGlTyp(12) = 5
                GlSym_AnzGlTyp(13) = 5
                GlSym_AnzGlTyp(14) = 5
                GlSym_BahnstGlTeile(0) = 100
                GlSym_BahnstGlTeile(1) = 100
                GlSym_BahnstGlTeile(2) = 100
                GlSym_BahnstGlTeile(3) = 100
                GlSym_BahnstGlTeile(4) = 100

        End Select

    End Sub ' P24_BahnstBerechnen

    ''' <summary>
    ''' Deletes the marked block, or only the square at Posx/Posy when no block is marked
    ''' (Blockx_Low 255).
    ''' </summary>
    Public Shared Sub P25_ObjekteLoeschen(ByRef MyForm As Form1_EditMain)

        ' markierte Objekte im Grundst. und Planx löschen
        ' [keine Übergabeparameter]
        ' [keine Rückkehrwerte]
        ' 09.10.2013
        '
        ' Interne Variablen:
        ' P25_Symbol (gel. Symbol)

        Dim P25_Symbol As Byte

        ' Wenn Löschen nicht erlaubt ist:
        If KzLoeschen = False Then
            ' Deletion is refused with a beep while KzLoeschen is off.
            Call Beep()
            Exit Sub
        End If

        ' Ist mind. 1 Planquadrat markiert:
        If Blockx_Low <> 255 Then
            ' ---------------------------------------------------------------------------------
            ' Neu: Mehrere Planquadrate markiert
            ' ---------------------------------------------------------------------------------
            For Posx = Blockx_Low To Blockx_High
                ' P17 and P19 read Posx/Posy, so these shared fields serve as the loop counters.
                ' After the loops they no longer point at the cursor square.
                For Posy = Blocky_Low To Blocky_High

                    ' Gleissymbol holen:
                    P25_Symbol = GlAnl_GleisSymbol(Posx, Posy)

                    ' Gleisobjekt auf Planquadrat löschen, falls vorhanden:
                    Call P17_LoeschenPlanQuadrat(MyForm)

                    ' Each P17 call rescans the full 101 x 101 grid via P18, so larger blocks cost
                    ' one full scan per square.
                    Call P19_EditStatistik(MyForm, P25_Symbol)

                Next Posy
            Next Posx
            ' ---------------------------------------------------------------------------------
            ' Löschen Block-Adressen
            ' ---------------------------------------------------------------------------------
            Call P33_BlockAdressenLoeschen()

        Else
            ' ---------------------------------------------------------------------------------
            ' wie bisher: 1 Planquadrat markiert
            ' ---------------------------------------------------------------------------------
            P25_Symbol = GlAnl_GleisSymbol(Posx, Posy)

            ' Gleisobjekt auf Planquadrat löschen, falls vorhanden:
            Call P17_LoeschenPlanQuadrat(MyForm)

            Call P19_EditStatistik(MyForm, P25_Symbol)
            ' ---------------------------------------------------------------------------------
        End If

        ' A single repaint follows all drawing into the picture.
        MyForm.Refresh()

    End Sub ' P25_ObjekteLöschen

    ''' <summary>
    ''' Starts a new layout. Unsaved changes can be saved first, discarded, or the whole action
    ''' cancelled.
    ''' </summary>
    Public Shared Sub P26_MenueNeu(ByRef MyForm As Form1_EditMain)

        ' neue Gleisanlage anlegen
        ' [keine Übergabeparameter]
        ' [keine Rückkehrwerte]
        ' 24.02.2011
        '
        ' Arbeitsweise: lesend

        Dim Start_MsgBox As DialogResult
        Dim Form2 As Form2_EditNeu
        ' ------------------------------------------------------------------------------
        If KzVeraendert = True Then ' verändert, aber nicht gespeichert:
            Start_MsgBox = MessageBox.Show("Die Gleis-Anlage [" & GlAnl_Name & "] wurde verändert! Soll diese" _
                                           + " zuvor gesichert werden?", "Frage", System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1)

            ' Yes saves under Pfad_PlanEx\Anlagen\<name>.plx. No continues without saving. Cancel
            ' leaves everything unchanged.
            If Start_MsgBox = System.Windows.Forms.DialogResult.Yes Then
                ' Anlage sichern
                Call P12_EditBereichFuellen(MyForm)
                GlAnl_PfadName = Pfad_PlanEx & "Anlagen\" & GlAnl_Name & ".plx"
                ' P12 must run first so the file written by P51 holds the current edit area.
                Call P51_AnlagenDateiSchreiben(MyForm)

            ElseIf Start_MsgBox = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        ' ------------------------------------------------------------------------------
        ' Vorlage neu übermitteln, Edit-Komponente und Grundst.grafik lt. Grundstellung übernehmen:
        Call P11_EditBereichGrundst(MyForm) ' Edit ins Grundstück
        Call P00_GrundstGleisanlage(MyForm) ' Grundst. in die Planungsgrafik

        ' Edit aktualisieren (eine nur minimal fehlerbehaftete Initialisierung ist ausreichend):
        MyForm.TextBox5.Text = "40,1184"
        ' 40,1184 in the line above is the 15° object length 4011.84 / 100 written with a decimal
        ' comma.
        MyForm.TextBox7.Text = Format(Vor_GlHoehe / 100, "###0.00")
        MyForm.TextBox8.Text = GlAnl_Stil

        Form2 = New Form2_EditNeu()
        ' ShowDialog blocks until Form2 closes. The lines below show the GlAnl_ values as they
        ' stand afterwards.
        Form2.ShowDialog()
        Form2.Dispose()

        ' Edit aktualisieren (mit Vorgabewerten aus d. grafischen Planung im Grundst.Bereich):
        MyForm.TextBox1.Text = Format$(GlAnl_LaengeBahnst, "###0.000")

        Select Case GlAnl_Winkel
            Case 0
                MyForm.TextBox2.Text = "3,2 (1000)"
            Case 1
                MyForm.TextBox2.Text = "6,4 (190)"
            Case Else
                MyForm.TextBox2.Text = "9,6 (100)"
        End Select

        ' Object length is kept as a hundredfold value and shown divided by 100, e.g. 4011.84
        ' shows 40.118.
        MyForm.TextBox5.Text = Format$(GlAnl_LaengeObj / 100, "0.000")
        MyForm.TextBox7.Text = Format$(GlAnl_GlHoehe / 100, "###0.00")
        MyForm.TextBox8.Text = GlAnl_Stil
        MyForm.GroupBox5.Refresh()
        MyForm.GroupBox4.Text = GlAnl_Name
        MyForm.GroupBox4.Refresh()

    End Sub ' P26_MenueDaten_Neu

End Class
