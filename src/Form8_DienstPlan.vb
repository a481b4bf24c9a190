Public Class Form8_DienstPlan

    ' Kantenlänge eines Plan-Feldes in Pixel (Symbole der Zoomstufe 1)
    Private Const Q As Integer = 17

    ' Weg-Suche: aktueller Pfad, gefundene Wege (höchstens zwei) und Zustände (x, y, Eingangsseite)
    ' ohne Weg zum Ziel. Ein Pfad-Element ist (x * 101 + y) * 6 + Ausgangsseite; Seiten wie in
    ' ValiTab: 0-2 West (y-1, y, y+1), 3-5 Ost (y-1, y, y+1). Seite k eines Feldes trifft Seite 5-k
    ' des Nachbarn. x ändert sich bei jedem Schritt um 1, so hat ein Weg höchstens 101 Felder.
    Private Shared Pfad(101) As Integer
    Private Shared PfadLaenge As Integer
    Private Shared Wege(1, 101) As Integer
    Private Shared WegLaenge(1) As Integer
    Private Shared WegAnzahl As Integer
    Private Shared Tot(100, 100, 5) As Boolean

    Private Sub Form8_DienstPlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KzDienstForm = True
        KzEditForm = False
        KzExportForm = False
        KzAutoForm = False
        KzWunschForm = 0
        ' Vor jeder Anlage leere Gleis-Tabellen, wie beim ersten Aufruf des Editors (P00)
        If GlAnl_Name Is Nothing Then P57_GleisTabellenGrundstellen()
        ' Der Dienstplan im Speicher bleibt erhalten (auch vom Export zurück)
        P12_BuchstabenAbgleichen()
        P58_ValidierungsTabEinlesen()
        P64_EinzelGleisNumerierung()
        P70_PotParaUebergaengeErmitteln()
        P02_ListeAnzeigen()
        P01_PlanZeichnen()
    End Sub

    '=== Menü Datei ===================================================================

    Private Sub OeffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OeffnenToolStripMenuItem.Click
        P57_GleisTabellenGrundstellen()
        KzGeneralStop = False
        P55_DienstPlanLoeschen()
        P58_ValidierungsTabEinlesen()
        OpenFileDialog1.InitialDirectory = Pfad_PlanEx & "Anlagen"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        P53_AnlagenLaden(OpenFileDialog1.FileName)
        P64_EinzelGleisNumerierung()
        P70_PotParaUebergaengeErmitteln()
        P02_ListeAnzeigen()
        P01_PlanZeichnen()
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripMenuItem.Click
        P56_EditTeileAusgeben()
        P66_DienstPlanErgaenzen()
    End Sub

    '=== Menü Wechseln ================================================================

    Private Sub EditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditorToolStripMenuItem.Click
        If MessageBox.Show("Mit der Rückkehr in den Gleis-Plan-Editor geht zwangläufig ein möglicherweise vorhandener Dienst-Plan zu dieser Anlage verloren! Grund: nach einer Änderung am Gleis-Plan würde dieser nicht mehr zum Dienstplan passen! Möchten Sie trotzdem fortfahren?", "Frage", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
        P55_DienstPlanLoeschen()
        KzWunschForm = 1
        Close()
    End Sub

    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        KzWunschForm = 3
        Close()
    End Sub

    Private Sub AutomatikToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomatikToolStripMenuItem.Click
        KzWunschForm = 4
        Close()
    End Sub

    Private Sub HauptfensterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HauptfensterToolStripMenuItem.Click
        KzWunschForm = 0
        Close()
    End Sub

    '=== Plan-Feld: Start/Ziel markieren oder Details =================================

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Posx = CByte(e.X \ Q)
        Posy = CByte(e.Y \ Q)
        If e.Button = MouseButtons.Right Then
            Dim Details As New Form13
            Details.ShowDialog()
        Else
            P10_StartZielMarkieren(Posx, Posy)
        End If
    End Sub

    ''' <summary>
    ''' Gibt einem Start-/Zielgleis (Symbol 0, 2, 3, 12, 13, 14) den nächsten freien Buchstaben
    ''' oder entfernt ihn. StaZi_Gleis_X/Y bleiben von 0 an lückenlos (wie P66 und P53 sie lesen):
    ''' die folgenden Buchstaben rücken nach, der Dienstplan wird umnummeriert.
    ''' </summary>
    Friend Sub P10_StartZielMarkieren(ByVal x As Byte, ByVal y As Byte)
        Dim b As Integer = GlAnl_StartZiel(x, y)
        Dim s As Byte = GlAnl_GleisSymbol(x, y)
        Dim d As Integer
        Dim z As Integer
        Dim Verwendet As Boolean
        If b = 255 Then
            b = 0
            Do While b < 26
                If StaZi_Gleis_X(b) = 255 Then Exit Do
                b = b + 1
            Loop
            If b = 26 Or Not (s = 0 Or s = 2 Or s = 3 Or s = 12 Or s = 13 Or s = 14) Then
                Beep()
                Exit Sub
            End If
            StaZi_Gleis_X(b) = x
            StaZi_Gleis_Y(b) = y
            GlAnl_StartZiel(x, y) = CByte(b)
        Else
            For d = 0 To DiPla_Index - 1
                Verwendet = (DiPla_StartGleis(d) = b)
                For z = 0 To 7
                    If DiPla_ZielGleise(d, z) = b Then Verwendet = True
                Next
                If Verwendet Then
                    MessageBox.Show("Das Gleis " & Chr(65 + b) & " wird in der Dienstplan-Zeile " & (d + 1).ToString & " verwendet!", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next
            For d = 0 To DiPla_Index - 1
                If DiPla_StartGleis(d) > b Then DiPla_StartGleis(d) = CByte(DiPla_StartGleis(d) - 1)
                For z = 0 To 7
                    If DiPla_ZielGleise(d, z) > b And DiPla_ZielGleise(d, z) <> 255 Then DiPla_ZielGleise(d, z) = CByte(DiPla_ZielGleise(d, z) - 1)
                Next
            Next
            GlAnl_StartZiel(x, y) = 255
            GlAnl_Ziel(x, y) = False
            For d = b To 24
                StaZi_Gleis_X(d) = StaZi_Gleis_X(d + 1)
                StaZi_Gleis_Y(d) = StaZi_Gleis_Y(d + 1)
                If StaZi_Gleis_X(d) <> 255 Then GlAnl_StartZiel(StaZi_Gleis_X(d), StaZi_Gleis_Y(d)) = CByte(d)
            Next
            StaZi_Gleis_X(25) = 255
            StaZi_Gleis_Y(25) = 255
        End If
        P02_ListeAnzeigen()
        P01_PlanZeichnen()
    End Sub

    ''' <summary>
    ''' Start-/Ziel-Buchstaben bleiben nur auf den Feldern, die StaZi_Gleis_X/Y führen (nach P55,
    ''' etwa beim Wechsel in den Editor, sind es keine mehr); Ziele neu markieren.
    ''' </summary>
    Private Sub P12_BuchstabenAbgleichen()
        Dim x As Integer
        Dim y As Integer
        Dim b As Integer
        For x = 0 To 100
            For y = 0 To 100
                b = GlAnl_StartZiel(x, y)
                If b < 26 Then
                    If StaZi_Gleis_X(b) <> x Or StaZi_Gleis_Y(b) <> y Then GlAnl_StartZiel(x, y) = 255
                End If
            Next
        Next
        P22_ZieleMarkieren()
    End Sub

    '=== Dienstplan-Einträge ==========================================================

    ''' <summary>
    ''' Neuer Eintrag in Zeile DiPla_Index: Start, Ziele, Wege, dann Form9 (Filter, Umkehr,
    ''' Verzögerung, Priorität). Ohne Weg oder ohne DiPla_StartZiel_OK wird die Zeile gelöscht.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim d As Byte = DiPla_Index
        Dim s As Integer = P11_Buchstabe(TextBox1.Text & " ")
        Dim Ziele As String = TextBox2.Text.Trim
        Dim n As Integer = Len(Ziele)
        Dim z As Byte
        Dim t As Integer
        Dim Von As Byte
        Dim Gefunden As Boolean
        Dim Zweiter As String
        Dim x As Byte
        Dim y As Byte
        If d >= 100 Or s < 0 Or n = 0 Or n > 8 Or (RadioButton2.Checked And n <> 2) Or (RadioButton3.Checked And n <> 1) Then
            MessageBox.Show("Bitte ein markiertes Start-Gleis und passende Ziel-Gleise (Alternativ-Ziele 1 bis 8, Ziel + Folgeziel 2, Zweitweg 1) angeben!", "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        P55_DienstPlanZeileLoeschen(d)
        DiPla_StartGleis(d) = CByte(s)
        DiPla_ZielGleisPlus(d) = RadioButton2.Checked
        DiPla_ZweitWeg(d) = RadioButton3.Checked
        For z = 0 To CByte(n - 1)
            t = P11_Buchstabe(Mid(Ziele, z + 1, 1))
            Von = CByte(s)
            If DiPla_ZielGleisPlus(d) And z = 1 Then Von = DiPla_ZielGleise(d, 0)
            Gefunden = False
            If t >= 0 And t <> s Then
                DiPla_ZielGleise(d, z) = CByte(t)
                Gefunden = P30_WegErmitteln(d, z, Von, CByte(t), DiPla_ZweitWeg(d))
            End If
            If Not Gefunden Then
                Zweiter = ""
                If DiPla_ZweitWeg(d) Then Zweiter = "zweiter "
                MessageBox.Show("Vom Gleis " & Chr(65 + Von) & " führt kein " & Zweiter & "Weg zum Ziel-Gleis " & Mid(Ziele, z + 1, 1) & "!", "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                P55_DienstPlanZeileLoeschen(d)
                Exit Sub
            End If
        Next
        x = StaZi_Gleis_X(s)
        y = StaZi_Gleis_Y(s)
        TempStartGleisSymbol = GlAnl_GleisSymbol(x, y)
        TempNachbarKopfGleis = False
        If x > 0 Then
            If GlAnl_GleisSymbol(x - 1, y) = 3 Then TempNachbarKopfGleis = True
        End If
        If x < 100 Then
            If GlAnl_GleisSymbol(x + 1, y) = 3 Then TempNachbarKopfGleis = True
        End If
        DiPla_StartZiel_OK = False
        Dim Filter As New Form9
        Filter.ShowDialog()
        If Not DiPla_StartZiel_OK Then
            P55_DienstPlanZeileLoeschen(d)
            Exit Sub
        End If
        DiPla_Index = CByte(d + 1)
        P22_ZieleMarkieren()
        P02_ListeAnzeigen()
        P01_PlanZeichnen()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' letzten Eintrag löschen
        If DiPla_Index = 0 Then Exit Sub
        DiPla_Index = CByte(DiPla_Index - 1)
        P55_DienstPlanZeileLoeschen(DiPla_Index)
        P22_ZieleMarkieren()
        P02_ListeAnzeigen()
        P01_PlanZeichnen()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' die Wege des gewählten Eintrags zeigen
        P01_PlanZeichnen()
    End Sub

    ''' <summary>Index des markierten Gleises zum Buchstaben, sonst -1.</summary>
    Private Function P11_Buchstabe(ByVal c As Char) As Integer
        Dim b As Integer = Asc(c) - 65
        If b < 0 Or b > 25 Then Return -1
        If StaZi_Gleis_X(b) = 255 Then Return -1
        Return b
    End Function

    ''' <summary>GlAnl_Ziel: Ziel-Gleise aller Einträge markieren.</summary>
    Private Sub P22_ZieleMarkieren()
        Dim d As Integer
        Dim z As Integer
        Array.Clear(GlAnl_Ziel, 0, GlAnl_Ziel.Length)
        For d = 0 To DiPla_Index - 1
            For z = 0 To 7
                If DiPla_ZielGleise(d, z) < 26 Then GlAnl_Ziel(StaZi_Gleis_X(DiPla_ZielGleise(d, z)), StaZi_Gleis_Y(DiPla_ZielGleise(d, z))) = True
            Next
        Next
    End Sub

    '=== Weg-Suche (P30_WegErmitteln) =================================================

    ''' <summary>
    ''' Sucht den Weg vom Gleis Von zum Gleis Nach und schreibt ihn in DiPla_Weg_*(d, z, ...):
    ''' jedes Feld nach dem Start bis einschließlich Ziel mit X/Y, R (Fahrtrichtung "O" = x+1,
    ''' "W" = x-1), W (Ausgangsseite "N" = y-1, "M", "S" = y+1; am Ziel "M"), V ("A" = Weiche mit
    ''' Wahl des Ausgangs, sonst "P"); mit Zweit dahinter 128 und einen zweiten Weg; 255 am Ende.
    ''' </summary>
    Friend Shared Function P30_WegErmitteln(ByVal d As Byte, ByVal z As Byte, ByVal Von As Byte, ByVal Nach As Byte, ByVal Zweit As Boolean) As Boolean
        Dim x As Integer = StaZi_Gleis_X(Von)
        Dim y As Integer = StaZi_Gleis_Y(Von)
        Dim Ausg(5) As Integer
        Dim Anzahl As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim w As Integer
        Dim n As Integer
        Dim nx As Integer
        WegAnzahl = 0
        Array.Clear(Tot, 0, Tot.Length)
        Anzahl = P31_Ausgaenge(x, y, 6, Ausg)
        For i = 0 To Anzahl - 1
            k = Ausg(i)
            Pfad(0) = (x * 101 + y) * 6 + k
            PfadLaenge = 1
            If k < 3 Then nx = x - 1 Else nx = x + 1
            P32_WegSuchen(nx, y + k Mod 3 - 1, 5 - k, StaZi_Gleis_X(Nach), StaZi_Gleis_Y(Nach))
        Next
        n = 1
        If Zweit Then n = 2
        If WegAnzahl < n Then Return False
        Anzahl = WegLaenge(0) + 1
        If Zweit Then Anzahl = Anzahl + WegLaenge(1)
        Do While Anzahl > DiPla_DimWeg
            P60_DimDiAnpassenWege()
        Loop
        j = 0
        For w = 0 To n - 1
            If w > 0 Then
                DiPla_Weg_X(d, z, j) = 128
                DiPla_Weg_Y(d, z, j) = 128
                j = j + 1
            End If
            For i = 1 To WegLaenge(w) - 1
                k = Wege(w, i) Mod 6
                x = Wege(w, i) \ 6 \ 101
                y = Wege(w, i) \ 6 Mod 101
                DiPla_Weg_X(d, z, j) = CByte(x)
                DiPla_Weg_Y(d, z, j) = CByte(y)
                If k < 3 Then DiPla_Weg_R(d, z, j) = "W"c Else DiPla_Weg_R(d, z, j) = "O"c
                DiPla_Weg_W(d, z, j) = CChar(Mid("NMS", k Mod 3 + 1, 1))
                If P31_Ausgaenge(x, y, 5 - Wege(w, i - 1) Mod 6, Ausg) > 1 Then DiPla_Weg_V(d, z, j) = "A"c Else DiPla_Weg_V(d, z, j) = "P"c
                DiPla_Weg_K(d, z, j) = 999
                j = j + 1
            Next
        Next
        DiPla_Weg_X(d, z, j) = 255
        DiPla_Weg_Y(d, z, j) = 255
        Return True
    End Function

    ''' <summary>
    ''' Ausgangsseiten des Feldes (x, y), betreten über Seite e (6 = Start: alle Seiten), nach Ausg;
    ''' gibt ihre Anzahl. Durchfahrten eines Eingangs, den die Weichentabelle (Form10_Export.WeichenTab)
    ''' führt, sind nur die dort stehenden; sonst nur geradeaus, wenn das Feld auf der Gegenseite
    ''' mehrere Seiten hat (Kreuzung, Parallelgleis, Kreuzungsweiche). Gezählt wird eine Seite nur,
    ''' wenn ihr Nachbar passend verbunden ist.
    ''' </summary>
    Private Shared Function P31_Ausgaenge(ByVal x As Integer, ByVal y As Integer, ByVal e As Integer, ByVal Ausg() As Integer) As Integer
        Dim s As Byte = GlAnl_GleisSymbol(x, y)
        Dim a As Byte = GlAnl_Ausrichtung(x, y)
        Dim Seite(5) As Boolean
        Dim Weiche(5) As Boolean
        Dim AnzSeiten As Integer
        Dim AnzWeiche As Integer
        Dim Erlaubt As Boolean
        Dim k As Integer
        Dim n As Integer
        Dim nx As Integer
        Dim ny As Integer
        For k = 0 To 5
            If ValiTab(s, a, k) > 0 And (e = 6 Or (k < 3) <> (e < 3)) Then
                Seite(k) = True
                AnzSeiten = AnzSeiten + 1
                If e < 6 Then Weiche(k) = P33_Durchfahrt(s, a, e, k)
                If Weiche(k) Then AnzWeiche = AnzWeiche + 1
            End If
        Next
        For k = 0 To 5
            Erlaubt = Seite(k)
            If AnzWeiche > 0 Then
                Erlaubt = Weiche(k)
            ElseIf AnzSeiten > 1 And e < 6 Then
                If Seite(5 - e) Then Erlaubt = (k = 5 - e)
            End If
            If k < 3 Then nx = x - 1 Else nx = x + 1
            ny = y + k Mod 3 - 1
            If Erlaubt And nx >= 0 And nx <= 100 And ny >= 0 And ny <= 100 Then
                If GlAnl_GleisSymbol(nx, ny) < 15 Then
                    If ValiTab(GlAnl_GleisSymbol(nx, ny), GlAnl_Ausrichtung(nx, ny), 5 - k) > 0 Then
                        Ausg(n) = k
                        n = n + 1
                    End If
                End If
            End If
        Next
        Return n
    End Function

    ''' <summary>
    ''' True, wenn die Weichentabelle die Durchfahrt von Seite e zu Seite k des Symbols s in
    ''' Ausrichtung a führt (Schlüssel wie Form10_Export P78: Symbol, Ausrichtung, Richtung,
    ''' Eingang, Ausgang, z.B. "090OSN").
    ''' </summary>
    Private Shared Function P33_Durchfahrt(ByVal s As Byte, ByVal a As Byte, ByVal e As Integer, ByVal k As Integer) As Boolean
        Dim Schluessel As String = s.ToString("00") & a & "O" & Mid("NMS", e Mod 3 + 1, 1) & Mid("NMS", k Mod 3 + 1, 1)
        Dim i As Integer
        If k < 3 Then Mid(Schluessel, 4, 1) = "W"
        For i = 0 To 83
            If Mid(Form10_Export.WeichenTab(i), 1, 6) = Schluessel Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Tiefensuche ab Feld (x, y), betreten über Seite e, bis zum Feld (zx, zy); sammelt bis zu zwei
    ''' Wege. x ändert sich bei jedem Schritt um 1 in Fahrtrichtung, so endet jeder Pfad.
    ''' </summary>
    Private Shared Function P32_WegSuchen(ByVal x As Integer, ByVal y As Integer, ByVal e As Integer, ByVal zx As Integer, ByVal zy As Integer) As Boolean
        Dim Gefunden As Boolean = False
        Dim Ausg(5) As Integer
        Dim Anzahl As Integer
        Dim i As Integer
        Dim k As Integer
        Dim nx As Integer
        If Tot(x, y, e) Or WegAnzahl >= 2 Then Return False
        If x = zx And y = zy Then
            For i = 0 To PfadLaenge - 1
                Wege(WegAnzahl, i) = Pfad(i)
            Next
            If e < 3 Then k = 4 Else k = 1
            Wege(WegAnzahl, PfadLaenge) = (x * 101 + y) * 6 + k
            WegLaenge(WegAnzahl) = PfadLaenge + 1
            WegAnzahl = WegAnzahl + 1
            Return True
        End If
        Anzahl = P31_Ausgaenge(x, y, e, Ausg)
        For i = 0 To Anzahl - 1
            k = Ausg(i)
            Pfad(PfadLaenge) = (x * 101 + y) * 6 + k
            PfadLaenge = PfadLaenge + 1
            If k < 3 Then nx = x - 1 Else nx = x + 1
            If P32_WegSuchen(nx, y + k Mod 3 - 1, 5 - k, zx, zy) Then Gefunden = True
            PfadLaenge = PfadLaenge - 1
        Next
        If Not Gefunden Then Tot(x, y, e) = True
        Return Gefunden
    End Function

    '=== Anzeige =====================================================================

    ''' <summary>
    ''' Zeichnet den Gleisplan wie Form10_Export P02 (Symbole, gedreht), dazu die Verbindungen der
    ''' Felder und die Start-/Ziel-Buchstaben (Ziele rot), darüber halb durchsichtig die Felder der
    ''' Wege des in der Liste gewählten Eintrags (ohne Wahl: aller Einträge).
    ''' </summary>
    Private Sub P01_PlanZeichnen()
        Dim Bild As New Bitmap(101 * Q, 101 * Q)
        Dim g As Graphics = Graphics.FromImage(Bild)
        Dim gt As Graphics = Graphics.FromImage(GlSym_Temp(1))
        Dim Weg As New SolidBrush(Color.FromArgb(110, Color.DarkOrange))
        Dim Schrift As Brush
        Dim s As Byte
        Dim a As Byte
        Dim x As Integer
        Dim y As Integer
        Dim k As Integer
        Dim dx As Integer
        Dim d As Integer
        Dim z As Integer
        Dim j As Integer
        g.Clear(Color.White)
        For x = Glx_Low To Glx_High
            For y = Gly_Low To Gly_High
                s = GlAnl_GleisSymbol(x, y)
                a = GlAnl_Ausrichtung(x, y)
                If s < 15 Then
                    gt.DrawImage(GlSym_Bild(1, s, 0), 0, 0)
                    If Symbol_Ausrichtung <> a Then P03_SymbolDrehen(Symbol_Ausrichtung, a, 1)
                    g.DrawImage(GlSym_Temp(1), x * Q, y * Q)
                    For k = 0 To 5
                        If k < 3 Then dx = -1 Else dx = 1
                        If ValiTab(s, a, k) > 0 Then g.DrawLine(Pens.Black, x * Q + Q \ 2, y * Q + Q \ 2, x * Q + Q \ 2 + dx * Q \ 2, y * Q + Q \ 2 + (k Mod 3 - 1) * Q \ 2)
                    Next
                    If GlAnl_StartZiel(x, y) < 26 Then
                        If GlAnl_Ziel(x, y) Then Schrift = Brushes.Red Else Schrift = Brushes.Blue
                        g.DrawString(Chr(65 + GlAnl_StartZiel(x, y)), Font, Schrift, x * Q, y * Q)
                    End If
                End If
            Next
        Next
        For d = 0 To DiPla_Index - 1
            If ListView1.SelectedIndices.Count = 0 Or ListView1.SelectedIndices.Contains(d) Then
                For z = 0 To 7
                    If DiPla_ZielGleise(d, z) = 255 Then Exit For
                    For j = 0 To DiPla_DimWeg
                        If DiPla_Weg_X(d, z, j) = 255 Then Exit For
                        If DiPla_Weg_X(d, z, j) < 128 Then g.FillRectangle(Weg, DiPla_Weg_X(d, z, j) * Q, DiPla_Weg_Y(d, z, j) * Q, Q, Q)
                    Next
                Next
            End If
        Next
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Bild
        GroupBox1.Text = "Gleisplan " & GlAnl_Name
    End Sub

    ''' <summary>Dienstplan-Liste: eine Zeile je Eintrag (Weichen als x/y(Ausgang), "|" vor dem Zweitweg).</summary>
    Private Sub P02_ListeAnzeigen()
        Dim Eintrag As ListViewItem
        Dim Ziele As String
        Dim Zuege As String
        Dim Weichen As String
        Dim d As Integer
        Dim z As Integer
        Dim j As Integer
        Dim f As Integer
        If ListView1.Columns.Count = 0 Then
            ListView1.Columns.Add("Nr.", 40)
            ListView1.Columns.Add("Start", 40)
            ListView1.Columns.Add("Ziel(e)", 40)
            ListView1.Columns.Add("Züge", 40)
            ListView1.Columns.Add("Wende", 40)
            ListView1.Columns.Add("Verz.", 40)
            ListView1.Columns.Add("Prio", 40)
            ListView1.Columns.Add("Weichen", 120)
        End If
        ListView1.Items.Clear()
        For d = 0 To DiPla_Index - 1
            Ziele = ""
            Zuege = ""
            Weichen = ""
            For z = 0 To 7
                If DiPla_ZielGleise(d, z) = 255 Then Exit For
                If z > 0 Then
                    If DiPla_ZielGleisPlus(d) Then Ziele = Ziele & "+" Else Ziele = Ziele & ","
                End If
                Ziele = Ziele & Chr(65 + DiPla_ZielGleise(d, z))
                For j = 0 To DiPla_DimWeg
                    If DiPla_Weg_X(d, z, j) = 255 Then Exit For
                    If DiPla_Weg_X(d, z, j) = 128 Then Weichen = Weichen & " |"
                    If DiPla_Weg_V(d, z, j) = "A"c Then Weichen = Weichen & " " & DiPla_Weg_X(d, z, j) & "/" & DiPla_Weg_Y(d, z, j) & "(" & DiPla_Weg_W(d, z, j) & ")"
                Next
            Next
            If DiPla_ZweitWeg(d) Then Ziele = Ziele & " (2 Wege)"
            For f = 0 To DiPla_DimFilter
                If DiPla_Filter(d, f) = "        " Then Exit For
                If f > 0 Then Zuege = Zuege & ","
                Zuege = Zuege & DiPla_Filter(d, f)
            Next
            Eintrag = ListView1.Items.Add((d + 1).ToString("000"))
            Eintrag.SubItems.Add(Chr(65 + DiPla_StartGleis(d)))
            Eintrag.SubItems.Add(Ziele)
            Eintrag.SubItems.Add(Zuege)
            If DiPla_RichtUmkehr(d) Then Eintrag.SubItems.Add("ja") Else Eintrag.SubItems.Add("nein")
            Eintrag.SubItems.Add(DiPla_Verzoegerung(d).ToString)
            If DiPla_Prioritaet(d) Then Eintrag.SubItems.Add("ja") Else Eintrag.SubItems.Add("nein")
            Eintrag.SubItems.Add(Weichen)
        Next
    End Sub

End Class
