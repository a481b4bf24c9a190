Partial Public Class PlanEx_Main

#Region "Declarations"

    'Gibt die momentan aufgeschaltete Zoomstufe an

    'Speicherung der Bilder des Löschen Symbols, aktiv und deaktiv

    'KennzeichenVeraendert, wird vor dem Abspeichern abgefragt, 
    'damit nicht unnötigerweise abgespeichert wird

    'Berechnung der Differenz der Picturebox im Edit-Bereich vom sichtbaren Bereich

    'Ausgewähltes Symbol
    'Ausrichtung des Symbols beim Programmstart (immer nach Westen)

    'Größe des Plans bei Tablett / Quadrat

    'Bild auf einem Temporären Speicherort

    'KennzeichenLoeschen, Zur Abfrage, ob im Moment gerade gelöscht wird
    'Aktivierung der Buttons KoSym_Bild und DrSym_Bild

    'Kennzeichen, ob das Bauen des Gleisbildes im momentanen Quadrat durch die
    'Regeln des Bahnsteiges oder der Hindernisse verhindert werden soll

#Region "Symbol"

    'Alle Bilder der Symbole werden hier gespeichert
    'O: Gleise sind nach Osten ausgerichtet beim Malen
    'W: Gleise sind nach Westen ausgerichtet beim Malen
    'L, R, für das Einbiegen in der Senkrechten

    'Bild des Grundquadrates für die 4 Zoomstufen

    'Anzahl Gleise für das Symbol

    'Es werden die Symbole für die Kopierbefehle gespeichert

    'Entscheidung, welche Kopieren Buttons Aktiv sind (ja/nein)

    'Drehschema Bilder wird hier gespeichert

    'Ob die Drehbuttons aktiviert sind

#End Region

#Region "Anlage"

    'An welches Symbol ist die jeweilige Kreuzung gekoppelt
    'Wie sind die Gleise ausgerichtet?
    'Wurde die Kreuzung in der Programmerstellphase markiert?
    'Welche Fehlermeldung liegt auf dieser Kreuxung vor. 0: Keine Fehler, 1 direktes Verbinden an
    'Bahnhöfe, 2 spiegelverkehrte Gleise an Weichen, 3: Kreuzungen nicht nebeneinander

    'Bereich, in dem alle Quadrate angewählt werden sollen

    'Erstellung der Hilfsvariablen Pos, um sich zu merken, in welchem Quadrat KlickPosx, KlickPosy die Maus gefunden wurde

    'Anzahl aller Gleise der aktuellen Anlage

#End Region

#End Region

#Region "P02_SymbolAuswahl_Drehen"

    ''' <summary>
    ''' Turns every cached symbol image (zoom levels 0..3, symbols 0..11, layers 0..4) from the old
    ''' Symbol_Ausrichtung into the one chosen by GlSym_OstWest and GlSym_LinksRechts. Symbols
    ''' 12..15 are never turned here, which matches the rule elsewhere that only symbols below 12
    ''' are rotated.
    ''' </summary>
    Public Shared Sub P02_SymbolAuswahl_Drehen(ByRef MyForm As Form1_EditMain)
        'Das augenblickliche Bild wird um 90 Grad in die gewünschte Richtung gedreht

        '//--- Deklaration
        Dim BeImg As Drawing.Graphics
        Dim Temp As Drawing.Graphics
        Dim P02_IstAusr As Byte
        Dim P02_SollAusr As Byte
        Dim zs As Byte
        Dim System As Byte

        ' The old orientation is kept locally, because Symbol_Ausrichtung is overwritten before
        ' the loop starts.
        P02_IstAusr = Symbol_Ausrichtung
        '1.) Feststellung der Sollausrichtung
        '2.) Drehung der Bilder durch P03_SymbolDrehen
        If GlSym_OstWest = "W" Then
            ' W+L gives 0, W+R gives 1, O+L gives 3 and O+R gives 2.
            If GlSym_LinksRechts = "L" Then P02_SollAusr = 0 Else P02_SollAusr = 1
        Else
            If GlSym_LinksRechts = "L" Then P02_SollAusr = 3 Else P02_SollAusr = 2
        End If
        Symbol_Ausrichtung = P02_SollAusr

        For zs = 0 To 3
            For System = 0 To 11
                '2.1) Normales Gleis
                Temp = Drawing.Graphics.FromImage(GlSym_Temp(zs))
                ' Each layer goes image → scratch buffer → turned → back onto the same image.
                ' GlSym_Temp(zs) must match the symbol size at that zoom level.
                Temp.DrawImage(GlSym_Bild(zs, System, 0), 0, 0)
                Call P03_SymbolDrehen(P02_IstAusr, P02_SollAusr, zs)
                BeImg = Drawing.Graphics.FromImage(GlSym_Bild(zs, System, 0))
                BeImg.DrawImage(GlSym_Temp(zs), 0, 0)
                Temp.Dispose()
                BeImg.Dispose()

                '2.2) Eigenes Gleis
                Temp = Drawing.Graphics.FromImage(GlSym_Temp(zs))
                Temp.DrawImage(GlSym_Bild(zs, System, 1), 0, 0)
                Call P03_SymbolDrehen(P02_IstAusr, P02_SollAusr, zs)
                BeImg = Drawing.Graphics.FromImage(GlSym_Bild(zs, System, 1))
                BeImg.DrawImage(GlSym_Temp(zs), 0, 0)
                Temp.Dispose()
                BeImg.Dispose()

                '2.3) Eigenes Gleis Koorodinaten
                Temp = Drawing.Graphics.FromImage(GlSym_Temp(zs))
                Temp.DrawImage(GlSym_Bild(zs, System, 2), 0, 0)
                Call P03_SymbolDrehen(P02_IstAusr, P02_SollAusr, zs)
                BeImg = Drawing.Graphics.FromImage(GlSym_Bild(zs, System, 2))
                BeImg.DrawImage(GlSym_Temp(zs), 0, 0)
                Temp.Dispose()
                BeImg.Dispose()

                '2.4) Markiere Quadrat
                Temp = Drawing.Graphics.FromImage(GlSym_Temp(zs))
                Temp.DrawImage(GlSym_Bild(zs, System, 3), 0, 0)
                Call P03_SymbolDrehen(P02_IstAusr, P02_SollAusr, zs)
                BeImg = Drawing.Graphics.FromImage(GlSym_Bild(zs, System, 3))
                BeImg.DrawImage(GlSym_Temp(zs), 0, 0)
                Temp.Dispose()
                BeImg.Dispose()

                '2.5) Markiere Quadrat für Kopieren
                Temp = Drawing.Graphics.FromImage(GlSym_Temp(zs))
                Temp.DrawImage(GlSym_Bild(zs, System, 4), 0, 0)
                Call P03_SymbolDrehen(P02_IstAusr, P02_SollAusr, zs)
                BeImg = Drawing.Graphics.FromImage(GlSym_Bild(zs, System, 4))
                BeImg.DrawImage(GlSym_Temp(zs), 0, 0)
                Temp.Dispose()
                BeImg.Dispose()
            Next
        Next

        ' The selection buttons show the level 3 images, so they have to be refreshed after the
        ' turn.
        Call P04_SymboleAuswahlGrundst(MyForm)

    End Sub

#End Region

#Region "P03_SymbolDrehen"

    ''' <summary>
    ''' Every orientation change here is a mirror or a 180° turn, never a quarter turn, so the cell
    ''' stays the same width and height. Each of the three operations undoes itself, which is why
    ''' a→b and b→a use the same call: 0↔1 and 2↔3 flip top to bottom (Rotate180FlipX), 0↔2 and 1↔3
    ''' mirror left to right, and 0↔3 and 1↔2 turn 180°. It works in place on
    ''' GlSym_Temp(P03_ZoomStufe), so that buffer must already hold the image. When Ist equals Soll
    ''' nothing happens.
    ''' </summary>
    Public Shared Sub P03_SymbolDrehen(ByVal P03_IstAusr As Byte, ByVal P03_SollAusr As Byte, ByVal P03_ZoomStufe As Byte)
        'Das temporäre Bild wird gedreht auf die gewünschte Größe
        'Immer gegen den Uhrzeigersinn drehen, Ist ein Rechnen von linker Seite der RotateFlip - Condition Statements

        Dim Ist As Byte = P03_IstAusr

        If Ist = 1 Then
            Select Case P03_SollAusr
                Case Is = 0
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipX)
                Case Is = 2
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipNone)
                Case Is = 3
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.RotateNoneFlipX)
            End Select
        ElseIf Ist = 2 Then
            Select Case P03_SollAusr
                Case Is = 0
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.RotateNoneFlipX)
                Case Is = 1
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipNone)
                Case Is = 3
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipX)
            End Select
        ElseIf Ist = 3 Then
            Select Case P03_SollAusr
                Case Is = 0
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipNone)
                Case Is = 1
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.RotateNoneFlipX)
                Case Is = 2
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipX)
            End Select
        Else
            ' Any Ist other than 1, 2 or 3 is treated as orientation 0.
            Select Case P03_SollAusr
                Case Is = 1
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipX)
                Case Is = 2
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.RotateNoneFlipX)
                Case Is = 3
                    GlSym_Temp(P03_ZoomStufe).RotateFlip(Drawing.RotateFlipType.Rotate180FlipNone)
            End Select
        End If

    End Sub

#End Region

#Region "P04_SymboleAuswahlGrundst"

    ''' <summary>
    ''' Uses zoom level 3 and layer 0, the unselected look. Symbols 12..15 sit on
    ''' Button25..Button28, not on Button13 and up.
    ''' </summary>
    Public Shared Sub P04_SymboleAuswahlGrundst(ByRef MyForm As Form1_EditMain)
        'Belegung der Buttons der Größe 0 mit den jeweiligen Symbolen.
        MyForm.Button1.Image = GlSym_Bild(3, 0, 0)
        MyForm.Button2.Image = GlSym_Bild(3, 1, 0)
        MyForm.Button3.Image = GlSym_Bild(3, 2, 0)
        MyForm.Button4.Image = GlSym_Bild(3, 3, 0)
        MyForm.Button5.Image = GlSym_Bild(3, 4, 0)
        MyForm.Button6.Image = GlSym_Bild(3, 5, 0)
        MyForm.Button7.Image = GlSym_Bild(3, 6, 0)
        MyForm.Button8.Image = GlSym_Bild(3, 7, 0)
        MyForm.Button9.Image = GlSym_Bild(3, 8, 0)
        MyForm.Button10.Image = GlSym_Bild(3, 9, 0)
        MyForm.Button11.Image = GlSym_Bild(3, 10, 0)
        MyForm.Button12.Image = GlSym_Bild(3, 11, 0)
        MyForm.Button25.Image = GlSym_Bild(3, 12, 0)
        MyForm.Button26.Image = GlSym_Bild(3, 13, 0)
        MyForm.Button27.Image = GlSym_Bild(3, 14, 0)
        MyForm.Button28.Image = GlSym_Bild(3, 15, 0)
    End Sub

#End Region

#Region "P05_SymbolKopieren"

    Public Shared Sub P05_SymbolKopieren(ByRef MyForm As Form1_EditMain, ByVal P05_x As Short, ByVal P05_y As Short)
        'Kopiert das jeweilige Symbol mit gleicher Ausrichtung auf das gewünschte Feld

        '//--- Deklaration
        Dim ImgPosX As Short, ImgPosY As Short
        Dim Symbol As Byte, Ausrichtung As Byte
        Dim GleisTyp_OriginalFeld As Byte
        Dim BeImg As Drawing.Graphics

        '//--- Prüfung, ob es jetzt bebaut werden darf, RegelHindernisse, Bahnsteig
        Call P21_BahnstGleiseVertraeglichkeit(P05_x)

        If KzBauStop = True Then '//-> BauStop verhindert
            'Nichts wird ausgeführt
        Else '//-> BauStop verhindert nicht
            '//--- Ursprüngliche Symbole feststellen.
            Call P08_QuadMarkAendern(MyForm, Posx, Posy, 0)

            Symbol = GlAnl_GleisSymbol(Posx, Posy)
            GleisTyp_OriginalFeld = Symbol
            Ausrichtung = GlAnl_Ausrichtung(Posx, Posy)
            BeImg = Drawing.Graphics.FromImage(GlSym_Temp(ZoomStufe))
            BeImg.DrawImage(GlSym_Bild(ZoomStufe, Symbol, 1), 0, 0)
            ' Every GlSym_Bild of symbols 0..11 is currently drawn in Symbol_Ausrichtung, so
            ' turning from there to the stored orientation gives the cell as it was saved.
            If Symbol < 12 And Ausrichtung <> Symbol_Ausrichtung Then
                Call P03_SymbolDrehen(Symbol_Ausrichtung, Ausrichtung, ZoomStufe)
            End If
            BeImg.Dispose()
            '//--- Umstellung auf das Feld, auf dem das Symbol 
            Posx += P05_x
            ' Posx and Posy are Bytes, so stepping below 0 or past 255 raises an
            ' OverflowException, because Visual Basic checks integer narrowing by default. After
            ' these two lines the pair names the target cell, and it stays there after this
            ' routine returns.
            Posy += P05_y

            '//--- GleisAnlAnzGleiseAkt um das Gleissymbol abziehen, das verschwindet
            If GlAnl_GleisSymbol(Posx, Posy) <> 255 Then
                ' 255 means an empty cell. The replaced symbol's track count comes off before the
                ' new one is added, which keeps GlAnl_AnzGleiseAkt equal to the sum over all
                ' occupied cells.
                Dim GleisTypZuErsetzendesSymbol As Byte = GlAnl_GleisSymbol(Posx, Posy)
                GlAnl_AnzGleiseAkt -= GlSym_AnzGlTyp(GleisTypZuErsetzendesSymbol)
            End If
            '//--- Errechnung der Bildposition
            '//--- Rechnen mit Y-Koordinaten
            ImgPosX = Posx * GrPlanQua
            ' Pixel origin of the cell. For example, cell 40 at zoom level 2 (35 px) starts at
            ' 1400. The largest value, 100 × 51 = 5100, fits in a Short.
            ImgPosY = Posy * GrPlanQua
            '//--- Einfügen des Symbols an die richtige Stelle
            BeImg = Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)
            ' Layer 1 is drawn, so the copied symbol shows as the selected one.
            BeImg.DrawImage(GlSym_Temp(ZoomStufe), ImgPosX, ImgPosY)
            '//--- Eintragung in die Hauptfelder
            GlAnl_GleisSymbol(Posx, Posy) = GleisTyp_OriginalFeld
            GlAnl_Ausrichtung(Posx, Posy) = Ausrichtung
            '//--- GleisAnlAnzGleiseAkt um das neue Gleissymbol aufrechnen
            GlAnl_AnzGleiseAkt += GlSym_AnzGlTyp(GleisTyp_OriginalFeld)

            '//--- Aktuallisierung der Bahnsteiglimits oben und unten
            Call P18_EckpunkteErmitteln(1)
            '//--- Aktuallisierung der unteren Buttons
            Call P13_AktivierungKopierButtons(MyForm)
            '//--- Aktuallisierung der Drehbuttons
            Call P15_AktivierungDrehButtons(MyForm)
            '//--- Quadrat wurde wieder markiert -> Abspeicherung
            KzVeraendert = True
        End If
    End Sub

#End Region

#Region "P06_GrundstMark"
    'Markierung des gewählten Grundsymbols

    Public Shared Sub P06_GrundstMark(ByRef MyForm As Form1_EditMain)
        'markiert das augenblicklich angeklickte Symbol

        '//--- Demarkierung aller Grundstsymbole
        Call P04_SymboleAuswahlGrundst(MyForm)

        ' Values above 14 fall through to Case Else and highlight Button28.
        Dim i As Byte
        i = Symbol_Auswahl

        Select Case i
            Case 0
                MyForm.Button1.Image = GlSym_Bild(3, 0, 1)
            Case 1
                MyForm.Button2.Image = GlSym_Bild(3, 1, 1)
            Case 2
                MyForm.Button3.Image = GlSym_Bild(3, 2, 1)
            Case 3
                MyForm.Button4.Image = GlSym_Bild(3, 3, 1)
            Case 4
                MyForm.Button5.Image = GlSym_Bild(3, 4, 1)
            Case 5
                MyForm.Button6.Image = GlSym_Bild(3, 5, 1)
            Case 6
                MyForm.Button7.Image = GlSym_Bild(3, 6, 1)
            Case 7
                MyForm.Button8.Image = GlSym_Bild(3, 7, 1)
            Case 8
                MyForm.Button9.Image = GlSym_Bild(3, 8, 1)
            Case 9
                MyForm.Button10.Image = GlSym_Bild(3, 9, 1)
            Case 10
                MyForm.Button11.Image = GlSym_Bild(3, 10, 1)
            Case 11
                MyForm.Button12.Image = GlSym_Bild(3, 11, 1)
            Case 12
                MyForm.Button25.Image = GlSym_Bild(3, 12, 1)
            Case 13
                MyForm.Button26.Image = GlSym_Bild(3, 13, 1)
            Case 14
                MyForm.Button27.Image = GlSym_Bild(3, 14, 1)
            Case Else
                MyForm.Button28.Image = GlSym_Bild(3, 15, 1)
        End Select
    End Sub

#End Region

#Region "P07_SymbolEinfügen"

    ''' <summary>
    ''' Places Symbol_Auswahl on the cell Posx, Posy in the current Symbol_Ausrichtung. No turning
    ''' is needed because the cached images are already in that orientation.
    ''' </summary>
    Public Shared Sub P07_SymbolEinfügen(ByRef MyForm As Form1_EditMain)
        'Das augenblickliche Symbol wird eingefügt

        '//--- Deklaration
        Dim ImgPosX As Short, ImgPosY As Short
        Dim BeImg As Drawing.Graphics
        Dim GleisTypZuErsetzendesSymbol As Byte

        '//--- Prüfung, ob es jetzt bebaut werden darf, RegelHindernisse, Bahnsteig
        Call P21_BahnstGleiseVertraeglichkeit(0)

        ' When P21 sets KzBauStop, the cell, the counters and the flags all stay unchanged.
        If KzBauStop = True Then
            'Nichts wird ausgeführt
        Else
            '//--- GleisAnlAnzGleiseAkt um das Gleissymbol abziehen, das verschwindet
            If GlAnl_GleisSymbol(Posx, Posy) <> 255 Then
                GleisTypZuErsetzendesSymbol = GlAnl_GleisSymbol(Posx, Posy)
                GlAnl_AnzGleiseAkt -= GlSym_AnzGlTyp(GleisTypZuErsetzendesSymbol)
            End If
            '//--- Errechnung der Bildposition
            '//--- Rechnen mit Y-Koordinaten
            ImgPosX = Posx * GrPlanQua
            ImgPosY = Posy * GrPlanQua
            '//--- Einfügen des Symbols an die richtige Stelle
            BeImg = Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)
            BeImg.DrawImage(GlSym_Bild(ZoomStufe, Symbol_Auswahl, 1), ImgPosX, ImgPosY)
            BeImg.Dispose()
            '//--- Eintragung in die Hauptfelder
            GlAnl_GleisSymbol(Posx, Posy) = Symbol_Auswahl
            GlAnl_Ausrichtung(Posx, Posy) = Symbol_Ausrichtung
            ' The new cell starts marked (1) and free of errors.
            GlAnl_Markiert(Posx, Posy) = 1
            GlAnl_FehlerNr(Posx, Posy) = 0
            '//--- GleisAnlAnzGleiseAkt um das neue Gleissymbol hinzurechnen
            GlAnl_AnzGleiseAkt += GlSym_AnzGlTyp(Symbol_Auswahl)
            '//--- Aktuallisierung der Bahnsteiglimits oben und unten
            Call P18_EckpunkteErmitteln(1)
            '//--- Aktuallisierung der unteren Buttons
            Call P13_AktivierungKopierButtons(MyForm)
            '//--- Aktuallisierung der Drehbuttons
            Call P15_AktivierungDrehButtons(MyForm)
            '//--- Aktuallisierung des Bildes
            MyForm.PictureBox8.Refresh()
            '//--- Quadrat wurde wieder markiert -> Abspeicherung
            KzVeraendert = True
        End If
    End Sub

#End Region

#Region "P08_QuadMarkAendern"

    ''' <summary>
    ''' P08_Funkt picks the image layer (0..4) and is stored in GlAnl_Markiert. For an empty cell
    ''' (255) the flag is left as it is and only the base square is painted.
    ''' </summary>
    Public Shared Sub P08_QuadMarkAendern(ByRef MyForm As Form1_EditMain, ByVal P08_Posx As Byte, ByVal P08_Posy As Byte, ByVal P08_Funkt As Byte)
        'Eigenschaftsänderung der Hauptvariablen, dass z.B. von 0-2 geändert wird. Sollte ein anderes Objekt als Gleis liegen, 
        'wird dort keine Umrandung vorgenommen

        '//--- Deklaration
        Dim BeImg As Drawing.Graphics
        Dim QuadDreh As Byte
        Dim ImgPosX As Short, ImgPosY As Short
        Dim Gleis As Byte
        Dim Temp As Drawing.Graphics

        If GlAnl_GleisSymbol(P08_Posx, P08_Posy) = 255 Then
            'Nichts tun, da es keine markierte Fläche sein drf
        Else
            '//--- Ändern der Kennzeichnung
            GlAnl_Markiert(P08_Posx, P08_Posy) = P08_Funkt
            '//--- Ausrichtung des momentanen Quadrats, auch bei P08_Funkt 3 und 4
            QuadDreh = Symbol_Ausrichtung
            '//--- Ausrichtung des ungemalten Quadrats
            'Normaler Mark ist P08_Funkt=0, bei 2, wenn Gleis eingepasst werden muss und 3, wenn er von Bahnsteigen aufgefressen werden sollte.
            Gleis = GlAnl_GleisSymbol(P08_Posx, P08_Posy)
            Temp = Drawing.Graphics.FromImage(GlSym_Temp(ZoomStufe))

            '//--- Zeichnen des Symbols in einen Temporären Speicher
            Temp.DrawImage(GlSym_Bild(ZoomStufe, Gleis, P08_Funkt), 0, 0)
            Temp.Dispose()

            '//--- Ausrichtung der neuen Aktuellen Ausrichtung anpassen.
            If GlAnl_GleisSymbol(P08_Posx, P08_Posy) < 12 And GlAnl_Ausrichtung(P08_Posx, P08_Posy) <> QuadDreh Then
                ' Only symbols below 12 are turned. Symbols 12..15 are always drawn as they are
                ' stored.
                Call P03_SymbolDrehen(QuadDreh, GlAnl_Ausrichtung(P08_Posx, P08_Posy), CByte(ZoomStufe))
            End If
        End If
        ImgPosX = P08_Posx * GrPlanQua
        ImgPosY = P08_Posy * GrPlanQua
        '//--- Speichern in den großen Speicher
        '//--- Einfügen des Symbols an die richtige Stelle
        BeImg = Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)
        '//--- Abfrage, ob das Bild nur gelöscht werden soll.
        If GlAnl_GleisSymbol(P08_Posx, P08_Posy) = 255 Then
            BeImg.DrawImage(GlSym_Grund(CInt(ZoomStufe)), ImgPosX, ImgPosY)
        Else
            BeImg.DrawImage(GlSym_Temp(CInt(ZoomStufe)), ImgPosX, ImgPosY)
        End If
        BeImg.Dispose()

        ' Set even when only a marking changed or the cell was empty.
        KzVeraendert = True
    End Sub

#End Region

#Region "P09_KopierSymboleGrundst"

    ''' <summary>
    ''' Resets all copy buttons and the delete button to their disabled pictures, clears all eight
    ''' flags and turns KzLoeschen off.
    ''' </summary>
    Public Shared Sub P09_KopierSymboleGrundst(ByRef MyForm As Form1_EditMain)
        'Das Symbol kann kopiert werden. Hier werden die Symbole für alle Kommandobuttons festgelegt

        MyForm.Button37.Image = KoSym_Bild(0, 0) 'Kopiere nach Oben
        MyForm.Button38.Image = KoSym_Bild(1, 0) 'Kopiere nach oberen_rechten Eck
        MyForm.Button39.Image = KoSym_Bild(2, 0) 'Kopiere nach Rechts
        MyForm.Button40.Image = KoSym_Bild(3, 0) 'Kopiere nach unterem rechtem Eck
        MyForm.Button33.Image = KoSym_Bild(4, 0) 'Kopiere nach Unten
        MyForm.Button34.Image = KoSym_Bild(5, 0) 'Kopiere nach unterem linken Eck
        MyForm.Button35.Image = KoSym_Bild(6, 0) 'Kopiere nach Links
        MyForm.Button36.Image = KoSym_Bild(7, 0) 'Kopiere nach oberem linken Eck
        MyForm.Button16.Image = Sym_Loesch_Deakt 'Löschen

        '//--- Desaktivieren der Buttons
        Dim i As Byte
        ' Must run over the same 0..7 range that P13 sets.
        For i = 0 To 7
            KoSym_KzAktiviert(i) = False
        Next

        KzLoeschen = False 'Löschen, ist ausgeschaltet
    End Sub

#End Region

#Region "P10_ZoomStufenEinst"

    ''' <summary>
    ''' GrPlanTab is always 100 cells × GrPlanQua (12, 17, 35 or 51 px), so the plan is 1200, 1700,
    ''' 3500 or 5100 px. The D suffix makes a Decimal literal, which is then narrowed into the
    ''' Short.
    ''' </summary>
    Public Shared Sub P10_ZoomStufenEinst(ByRef MyForm As Form1_EditMain)
        'Einstellung der Zoomstufenwerte und benötigten Tabellengröße
        'Auch die PictureBox8 wird verschoben.

        '//--- Deklaration
        Dim punkt As Drawing.Point

        Select Case ZoomStufe
            Case Is = 0
                GrPlanTab = 1200D
                GrPlanQua = 12D
                punkt = New Point(-288 + DiffBreite / 2, -300 + DiffHöhe / 2)
                ' ScrollBar.Value must lie between Minimum and Maximum, or an
                ' ArgumentOutOfRangeException is raised, so DiffBreite and DiffHöhe must stay
                ' small enough to keep these values in range.
                MyForm.HScrollBar3.Maximum = 574 - DiffBreite
                MyForm.VScrollBar1.Maximum = 645 - DiffHöhe
                ' The horizontal bar starts at half its Maximum, for example 287 of 574 at zoom
                ' level 0 when DiffBreite is 0.
                MyForm.HScrollBar3.Value = 287 - DiffBreite / 2
                MyForm.VScrollBar1.Value = 300 - DiffHöhe / 2
            Case Is = 1
                GrPlanTab = 1700D
                GrPlanQua = 17D
                punkt = New Point(-534 + DiffBreite / 2, -551 + DiffHöhe / 2)
                MyForm.HScrollBar3.Maximum = 1078 - DiffBreite
                MyForm.VScrollBar1.Maximum = 1150 - DiffHöhe
                MyForm.HScrollBar3.Value = 539 - DiffBreite / 2
                MyForm.VScrollBar1.Value = 575 - DiffHöhe / 2
            Case Is = 2
                GrPlanTab = 3500D
                GrPlanQua = 35D
                punkt = New Point(-1430 + DiffBreite / 2, -1465 + DiffHöhe / 2)
                MyForm.HScrollBar3.Maximum = 2896 - DiffBreite
                MyForm.VScrollBar1.Maximum = 2968 - DiffHöhe
                MyForm.HScrollBar3.Value = 1448 - DiffBreite / 2
                MyForm.VScrollBar1.Value = 1484 - DiffHöhe / 2
            Case Else
                GrPlanTab = 5100D
                GrPlanQua = 51D
                punkt = New Point(-2245 + DiffBreite / 2, -2245 + DiffHöhe / 2)
                MyForm.HScrollBar3.Maximum = 4512 - DiffBreite
                MyForm.VScrollBar1.Maximum = 4584 - DiffHöhe
                MyForm.HScrollBar3.Value = 2256 - DiffBreite / 2
                MyForm.VScrollBar1.Value = 2297 - DiffHöhe / 2
        End Select

        MyForm.PictureBox8.Location = punkt

    End Sub

#End Region

#Region "P11_EditBereichGrundst"

    ''' <summary>
    ''' Only the bitmap is painted. The GlAnl_ arrays are left as they are.
    ''' </summary>
    Public Shared Sub P11_EditBereichGrundst(ByRef MyForm As Form1_EditMain)
        'Dadurch wird einmal der gesamte Bereich nur mit Grundsymbolen versehen, indem die Gleissymbolanlage gelöscht wird.

        Dim BeImg As Drawing.Graphics
        BeImg = Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)

        '//--- Deklaration
        Dim i As Byte = ZoomStufe
        Dim y1 As Short, x1 As Short

        ' Inclusive loop from 0 to GrPlanTab, which gives 101 positions per axis, cells 0..100.
        ' That matches the edge value 100 tested in P13.
        For y1 = 0 To GrPlanTab Step GrPlanQua
            For x1 = 0 To GrPlanTab Step GrPlanQua
                BeImg.DrawImage(GlSym_Grund(i), x1, y1)
            Next
        Next

        MyForm.PictureBox8.Refresh()
    End Sub

#End Region

#Region "P12_EditBereichFuellen"

    ''' <summary>
    ''' Redraws only the occupied cells inside Glx_Low..Glx_High × Gly_Low..Gly_High. Empty cells
    ''' rely on P11 having painted the base squares first.
    ''' </summary>
    Public Shared Sub P12_EditBereichFuellen(ByRef MyForm As Form1_EditMain)
        'Daten der Einzelfelder in Datenbasis

        '//--- Deklaration
        Dim BeImg As Drawing.Graphics
        BeImg = Drawing.Graphics.FromImage(MyForm.PictureBox8.Image)
        Dim Quad_Ausr As Byte, Gleis_Ausr As Byte
        Dim ImgPosX As Short, ImgPosY As Short
        Dim x1 As Byte, y1 As Byte
        Dim i As Byte = ZoomStufe
        Dim Gleis As Byte
        Dim Temp As Drawing.Graphics
        Temp = Drawing.Graphics.FromImage(GlSym_Temp(ZoomStufe))

        For x1 = Glx_Low To Glx_High
            For y1 = Gly_Low To Gly_High
                If GlAnl_GleisSymbol(x1, y1) <> 255 Then '//-> Feld ist nicht leer
                    '//--- Ermitteln der Gleisart und Absatz, ob es sich um den ersten oder zweiten Durchgang handelt
                    Gleis = GlAnl_GleisSymbol(x1, y1)
                    ' Cells with an error number are drawn with layer 3 and all others with layer
                    ' 0, which also removes an earlier error marking.
                    If GlAnl_FehlerNr(x1, y1) <> 0 Then '//-> Fehler ist aufgetreten.
                        '//--- Anzeigen des Fehlers
                        Temp.DrawImage(GlSym_Bild(i, Gleis, 3), 0, 0)
                    Else
                        '//--- Löschen der Fehlermarkierung
                        Temp.DrawImage(GlSym_Bild(i, Gleis, 0), 0, 0)
                    End If

                    If Gleis < 12 Then  '//-> Gleissymbol aktuallisieren und drehen
                        ' The image in Temp is in Symbol_Ausrichtung and is turned in place only
                        ' when the cell was saved in another orientation.
                        If Symbol_Ausrichtung <> GlAnl_Ausrichtung(x1, y1) Then
                            Quad_Ausr = Symbol_Ausrichtung
                            Gleis_Ausr = GlAnl_Ausrichtung(x1, y1)
                            '//--- Drehbefehl, um ins Temp zu drehen
                            Call P03_SymbolDrehen(Quad_Ausr, Gleis_Ausr, ZoomStufe)
                            '//--- Speicherung der Bilder im großen Feld und Achtung bei Grundstsymbolen mit Ausrichtung 255
                        End If
                    End If
                    '//--- Speichern der Fehlermarkierung in den temp-Speicher
                    ImgPosX = x1 * GrPlanQua
                    ImgPosY = y1 * GrPlanQua
                    ' The scratch buffer is overwritten for each cell, so it has to be drawn
                    ' before the next cell is loaded.
                    BeImg.DrawImage(GlSym_Temp(ZoomStufe), ImgPosX, ImgPosY)

                    '//--- Aufheben der Quadratmarkierung
                    GlAnl_Markiert(x1, y1) = 0
                Else
                    '//--- Nichts machen, ist sowieso Leerstelle und wird in 11 nur leere eingetragen.
                End If
            Next
        Next

        '//--- Löschen der Block-Anfühlung und Aufrufung von Bahnstenssymbolfüllung.
        Call P32_BlockMarkLoeschen(MyForm)
        Call P33_BlockAdressenLoeschen()

        ' Drawing into PictureBox8.Image does not repaint the control, so Refresh is needed to
        ' show the change.
        MyForm.PictureBox8.Refresh()
    End Sub

#End Region

#Region "P13_AktivierungKopierButtons"

    ''' <summary>
    ''' All eight copy directions are enabled first, then the ones that would leave the 0..100 grid
    ''' are cleared. Posx=0 clears 0, 2 and 4; Posx=100 clears 1, 3 and 6; Posy=0 clears 0, 1 and 5;
    ''' Posy=100 clears 2, 3 and 7. A corner cell clears the union of its two sets.
    ''' </summary>
    Public Shared Sub P13_AktivierungKopierButtons(ByRef MyForm As Form1_EditMain)
        'Aktivierung der Kopierbuttons

        '//--- Deklaration
        Dim i As Byte

        '//--- Aktivierung aller Buttons
        For i = 0 To 7
            KoSym_KzAktiviert(i) = True
        Next

        '//--- Setzen der Bilder auf aktivierte Kopierbuttons
        MyForm.Button37.Image = KoSym_Bild(0, 1) 'Kopiere nach Oben
        MyForm.Button38.Image = KoSym_Bild(1, 1) 'Kopiere nach oberen_rechten Eck
        MyForm.Button39.Image = KoSym_Bild(2, 1) 'Kopiere nach Rechts
        MyForm.Button40.Image = KoSym_Bild(3, 1) 'Kopiere nach unterem rechtem Eck
        MyForm.Button33.Image = KoSym_Bild(4, 1) 'Kopiere nach Unten
        MyForm.Button34.Image = KoSym_Bild(5, 1) 'Kopiere nach unterem linken Eck
        MyForm.Button35.Image = KoSym_Bild(6, 1) 'Kopiere nach Links
        MyForm.Button36.Image = KoSym_Bild(7, 1) 'Kopiere nach oberem linken Eck

        '//--- Abfrage, ob ich an einer Gebietsgrenze kopiere, Obere Gebietsgrenze, untere Gebietsgrenze, linke Gebietsgrenze, rechte Gebietsgrenze
        If Posx = 0 Then 'Untere Gebietsgrenze
            MyForm.Button33.Image = KoSym_Bild(4, 0) 'Kopiere nach Unten
            KoSym_KzAktiviert(4) = False
            MyForm.Button37.Image = KoSym_Bild(0, 0) 'Kopiere nach oben links
            KoSym_KzAktiviert(0) = False
            MyForm.Button39.Image = KoSym_Bild(2, 0) 'Kopiere nach oben rechts
            KoSym_KzAktiviert(2) = False
        End If
        If Posx = 100 Then 'obere Gebietsgrenze
            MyForm.Button35.Image = KoSym_Bild(6, 0) 'Kopiere nach Links
            KoSym_KzAktiviert(6) = False
            MyForm.Button38.Image = KoSym_Bild(1, 0) 'Kopiere nach unten links
            KoSym_KzAktiviert(1) = False
            MyForm.Button40.Image = KoSym_Bild(3, 0) 'Kopiere nach unten rechts
            KoSym_KzAktiviert(3) = False
        End If
        If Posy = 0 Then 'linke Gebietsgrenze
            MyForm.Button34.Image = KoSym_Bild(5, 0) 'Kopiere nach unten Links
            KoSym_KzAktiviert(5) = False
            MyForm.Button37.Image = KoSym_Bild(0, 0) 'Kopiere nach oben links
            KoSym_KzAktiviert(0) = False
            MyForm.Button38.Image = KoSym_Bild(1, 0) 'Kopiere nach oben rechts
            KoSym_KzAktiviert(1) = False
        End If
        If Posy = 100 Then 'rechte Gebietsgrenze
            MyForm.Button36.Image = KoSym_Bild(7, 0) 'Kopiere nach oben links
            KoSym_KzAktiviert(7) = False
            MyForm.Button39.Image = KoSym_Bild(2, 0) 'Kopiere nach oben rechts
            KoSym_KzAktiviert(2) = False
            MyForm.Button40.Image = KoSym_Bild(3, 0) 'Kopiere nach unten rechts
            KoSym_KzAktiviert(3) = False
        End If

        '//--- Aktivierung des Löschen Buttons
        MyForm.Button16.Image = Sym_Loesch_Aktiv

        '//--- Feststellung, ob das Löschen - Icon aktiv ist
        KzLoeschen = True
    End Sub

#End Region

#Region "P14_DrehSymboleGrundst"

    ''' <summary>
    ''' Shows DrSym_Bild(0, 0), the disabled picture, on all four rotate buttons and clears their
    ''' flags.
    ''' </summary>
    Public Shared Sub P14_DrehSymboleGrundst(ByRef MyForm As Form1_EditMain)
        'alle Rotatebuttons werden auf Grundst gestellt und desaktiviert

        '//-- Deklaration
        Dim i As Byte

        MyForm.Button17.Image = DrSym_Bild(0, 0)
        MyForm.Button18.Image = DrSym_Bild(0, 0)
        MyForm.Button19.Image = DrSym_Bild(0, 0)
        MyForm.Button20.Image = DrSym_Bild(0, 0)

        For i = 0 To 3
            DrSym_KzAktiviert(i) = False
        Next

    End Sub

#End Region

#Region "P15_AktivierungDrehRegelung"

    ''' <summary>
    ''' Symbols outside 1..10, including 0, 11..15 and the empty marker 255, get all four rotate
    ''' buttons disabled. Every later step only disables buttons, so the result is what is left
    ''' after all rules. For example, symbol 2 in orientation 0 loses flag 0 for its current
    ''' orientation, then flag 3 for its group, then flags 2 and 3 for its type, so only Button18
    ''' (flag 1) stays active.
    ''' </summary>
    Public Shared Sub P15_AktivierungDrehButtons(ByRef MyForm As Form1_EditMain)
        'Entscheidung, ob die Rotatebefehle angezeigt werden.

        '//--- Deklaration
        Dim Gleis, i, Index As Byte

        '//-> Grundstsymbol
        If GlAnl_GleisSymbol(Posx, Posy) > 10 Or GlAnl_GleisSymbol(Posx, Posy) < 1 Then
            Call P14_DrehSymboleGrundst(MyForm)
        Else
            '//-> Gleissymbol
            '//--- Festlegen der Im-Moment-Ausrichtung
            Gleis = GlAnl_GleisSymbol(Posx, Posy)
            '//--- Festlegung der aktuellen Aktiven Kopierbuttons nach Typ
            MyForm.Button17.Image = DrSym_Bild(Gleis, 0)
            ' Button17..Button20 belong to flags 0..3 in that order. DrSym_Bild(0, 0) serves as
            ' the disabled picture throughout.
            MyForm.Button18.Image = DrSym_Bild(Gleis, 1)
            MyForm.Button19.Image = DrSym_Bild(Gleis, 2)
            MyForm.Button20.Image = DrSym_Bild(Gleis, 3)
            For i = 0 To 3
                DrSym_KzAktiviert(i) = True
            Next

            '//-> Ausrichtung
            If GlAnl_Ausrichtung(Posx, Posy) = 0 Then
                ' The button for the orientation the cell already has is disabled, plus one more
                ' for symbols 2, 8 and 10 or for symbols 3, 6 and 7.
                MyForm.Button17.Image = DrSym_Bild(0, 0)
                DrSym_KzAktiviert(0) = False
                Index = GlAnl_GleisSymbol(Posx, Posy)
                Select Case Index
                    Case 2, 8, 10
                        MyForm.Button20.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(3) = False
                    Case 3, 6, 7
                        MyForm.Button18.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(1) = False
                End Select
            End If

            If GlAnl_Ausrichtung(Posx, Posy) = 1 Then
                MyForm.Button18.Image = DrSym_Bild(0, 0)
                DrSym_KzAktiviert(1) = False
                Index = GlAnl_GleisSymbol(Posx, Posy)
                Select Case Index
                    Case 3, 6, 7
                        MyForm.Button17.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(0) = False
                    Case 2, 8, 10
                        MyForm.Button19.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(2) = False
                End Select
            End If
            If GlAnl_Ausrichtung(Posx, Posy) = 2 Then
                MyForm.Button19.Image = DrSym_Bild(0, 0)
                DrSym_KzAktiviert(2) = False
                Index = GlAnl_GleisSymbol(Posx, Posy)
                Select Case Index
                    Case 2, 8, 10
                        MyForm.Button18.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(1) = False
                    Case 3, 6, 7
                        MyForm.Button20.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(3) = False
                End Select
            End If
            If GlAnl_Ausrichtung(Posx, Posy) = 3 Then
                MyForm.Button20.Image = DrSym_Bild(0, 0)
                DrSym_KzAktiviert(3) = False
                Index = GlAnl_GleisSymbol(Posx, Posy)
                Select Case Index
                    Case 2, 8, 10
                        MyForm.Button17.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(0) = False
                    Case 3, 6, 7
                        MyForm.Button19.Image = DrSym_Bild(0, 0)
                        DrSym_KzAktiviert(2) = False
                End Select
            End If

            '//-> Speziellen Zustände, wie Einbiegen an Gebietsrand oder reine Kreuzung
            Select Case GlAnl_GleisSymbol(Posx, Posy)
                ' The rules for each symbol type apply on top of the orientation rules above.
                ' Symbols 1, 4, 5 and 9 keep every button that is not their own orientation.
                Case 0 'Bahnhof
                    For i = 0 To 3
                        DrSym_KzAktiviert(i) = False
                    Next
                Case 1 'Kreuzung
                    'nichts tun
                Case 2 'T
                    MyForm.Button19.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(2) = False
                    MyForm.Button20.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(3) = False
                Case 3 'S
                    MyForm.Button18.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(1) = False
                    MyForm.Button20.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(3) = False
                Case 4 'L
                    'nichts tun
                Case 5 'Weiche
                    'nichts tun
                Case 6 'Rechtskurve
                    MyForm.Button18.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(1) = False
                    MyForm.Button20.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(3) = False
                Case 7 'Rechtskurve
                    MyForm.Button18.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(1) = False
                    MyForm.Button20.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(3) = False
                Case 8 'Linkskurve
                    MyForm.Button19.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(2) = False
                    MyForm.Button20.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(3) = False
                Case 9 'X
                    'nichts tun
                Case 10 'Linkskurve
                    MyForm.Button19.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(2) = False
                    MyForm.Button20.Image = DrSym_Bild(0, 0)
                    DrSym_KzAktiviert(3) = False
            End Select

        End If
    End Sub

#End Region

End Class
