Imports System.Linq

Public Class Form8_DienstPlan

    ' Kantenlänge eines Plan-Feldes in Pixel (Symbole der Zoomstufe 1)
    Private Const Q As Integer = 17

    ' Weg-Suche: aktueller Pfad, gefundene Wege und Zustände (x, y, Eingangsseite) ohne Weg zum Ziel.
    ' Ein Pfad-Element ist (x * 101 + y) * 6 + Ausgangsseite; Seiten wie in ValiTab: 0-2 West
    ' (y-1, y, y+1), 3-5 Ost (y-1, y, y+1). Seite k eines Feldes trifft Seite 5-k des Nachbarn.
    Private Shared Pfad As New List(Of Integer)
    Private Shared Wege As New List(Of Integer())
    Private Shared Tot(100, 100, 5) As Boolean

    Private Sub Form8_DienstPlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KzDienstForm = True
        KzEditForm = False
        KzExportForm = False
        KzAutoForm = False
        KzWunschForm = 0
        ' Der Dienstplan im Speicher bleibt erhalten (auch vom Export zurück)
        P58_ValidierungsTabEinlesen()
        P64_EinzelGleisNumerierung()
        P70_PotParaUebergaengeErmitteln()
        P01_PlanZeichnen()
        P02_ListeAnzeigen()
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
        P01_PlanZeichnen()
        P02_ListeAnzeigen()
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripMenuItem.Click
        P56_EditTeileAusgeben()
        P66_DienstPlanErgaenzen()
    End Sub

    '=== Menü Wechseln ================================================================

    Private Sub EditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditorToolStripMenuItem.Click
        If MessageBox.Show("Mit der Rückkehr in den Gleis-Plan-Editor geht zwangläufig ein möglicherweise vorhandener Dienst-Plan zu dieser Anlage verloren! Grund: nach einer Änderung am Gleis-Plan würde dieser nicht mehr zum Dienstplan passen! Möchten Sie trotzdem fortfahren?", "Frage", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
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
        Dim d, z As Integer
        If b = 255 Then
            b = Array.IndexOf(StaZi_Gleis_X, CByte(255))
            If Array.IndexOf({0, 2, 3, 12, 13, 14}, CInt(GlAnl_GleisSymbol(x, y))) < 0 Or b < 0 Then
                Beep()
                Exit Sub
            End If
            StaZi_Gleis_X(b) = x
            StaZi_Gleis_Y(b) = y
            GlAnl_StartZiel(x, y) = CByte(b)
        Else
            For d = 0 To DiPla_Index - 1
                For z = -1 To 7
                    If If(z < 0, DiPla_StartGleis(d), DiPla_ZielGleise(d, z)) = b Then
                        MessageBox.Show("Das Gleis " & Chr(65 + b) & " wird in der Dienstplan-Zeile " & (d + 1).ToString & " verwendet!", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Next
            Next
            For d = 0 To DiPla_Index - 1
                If DiPla_StartGleis(d) > b Then DiPla_StartGleis(d) -= 1
                For z = 0 To 7
                    If DiPla_ZielGleise(d, z) > b And DiPla_ZielGleise(d, z) <> 255 Then DiPla_ZielGleise(d, z) -= 1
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
        P01_PlanZeichnen()
        P02_ListeAnzeigen()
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
        If d >= 100 Or s < 0 Or Ziele.Length = 0 Or Ziele.Length > 8 Or (RadioButton2.Checked And Ziele.Length <> 2) Or (RadioButton3.Checked And Ziele.Length <> 1) Then
            MessageBox.Show("Bitte ein markiertes Start-Gleis und passende Ziel-Gleise (Alternativ-Ziele 1 bis 8, Ziel + Folgeziel 2, Zweitweg 1) angeben!", "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        P55_DienstPlanZeileLoeschen(d)
        DiPla_StartGleis(d) = CByte(s)
        DiPla_ZielGleisPlus(d) = RadioButton2.Checked
        DiPla_ZweitWeg(d) = RadioButton3.Checked
        For z As Byte = 0 To CByte(Ziele.Length - 1)
            Dim t As Integer = P11_Buchstabe(Ziele(z))
            If t >= 0 And t <> s Then DiPla_ZielGleise(d, z) = CByte(t)
            Dim Von As Byte = If(DiPla_ZielGleisPlus(d) And z = 1, DiPla_ZielGleise(d, 0), CByte(s))
            If t < 0 Or t = s OrElse Not P30_WegErmitteln(d, z, Von, CByte(t), DiPla_ZweitWeg(d)) Then
                MessageBox.Show("Vom Gleis " & Chr(65 + Von) & " führt kein " & If(DiPla_ZweitWeg(d), "zweiter ", "") & "Weg zum Ziel-Gleis " & Ziele(z) & "!", "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                P55_DienstPlanZeileLoeschen(d)
                Exit Sub
            End If
        Next
        Dim x As Byte = StaZi_Gleis_X(s), y As Byte = StaZi_Gleis_Y(s)
        TempStartGleisSymbol = GlAnl_GleisSymbol(x, y)
        TempNachbarKopfGleis = (x > 0 AndAlso GlAnl_GleisSymbol(x - 1, y) = 3) Or (x < 100 AndAlso GlAnl_GleisSymbol(x + 1, y) = 3)
        DiPla_StartZiel_OK = False
        Dim Filter As New Form9
        Filter.ShowDialog()
        If Not DiPla_StartZiel_OK Then
            P55_DienstPlanZeileLoeschen(d)
            Exit Sub
        End If
        DiPla_Index = CByte(d + 1)
        P22_ZieleMarkieren()
        P01_PlanZeichnen()
        P02_ListeAnzeigen()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' letzten Eintrag löschen
        If DiPla_Index = 0 Then Exit Sub
        DiPla_Index = CByte(DiPla_Index - 1)
        P55_DienstPlanZeileLoeschen(DiPla_Index)
        P22_ZieleMarkieren()
        P01_PlanZeichnen()
        P02_ListeAnzeigen()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' ganzen Dienstplan löschen; die Start-/Ziel-Buchstaben der Gleise bleiben
        P55_DienstPlanLoeschen()
        For x As Byte = 0 To 100
            For y As Byte = 0 To 100
                If GlAnl_StartZiel(x, y) < 26 Then
                    StaZi_Gleis_X(GlAnl_StartZiel(x, y)) = x
                    StaZi_Gleis_Y(GlAnl_StartZiel(x, y)) = y
                End If
            Next
        Next
        P22_ZieleMarkieren()
        P01_PlanZeichnen()
        P02_ListeAnzeigen()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' ganzen Dienstplan auf Widersprüche prüfen
        Dim Fehl As Boolean
        P71_DienstplanWiderspruechePruefen("G"c, Fehl)
        If Fehl Then
            Call New Form27().ShowDialog()
        Else
            MessageBox.Show("Der Dienstplan ist widerspruchsfrei.", "Widerspruchsprüfung", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>Index des markierten Gleises zum Buchstaben, sonst -1.</summary>
    Private Function P11_Buchstabe(ByVal c As Char) As Integer
        Dim b As Integer = Asc(c) - 65
        If b < 0 Or b > 25 Then Return -1
        Return If(StaZi_Gleis_X(b) = 255, -1, b)
    End Function

    ''' <summary>GlAnl_Ziel: Ziel-Gleise aller Einträge markieren.</summary>
    Private Sub P22_ZieleMarkieren()
        Array.Clear(GlAnl_Ziel, 0, GlAnl_Ziel.Length)
        For d As Integer = 0 To DiPla_Index - 1
            For z As Integer = 0 To 7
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
        Dim x As Integer = StaZi_Gleis_X(Von), y As Integer = StaZi_Gleis_Y(Von), j As Integer = 0
        Wege.Clear()
        Array.Clear(Tot, 0, Tot.Length)
        For Each k As Integer In P31_Ausgaenge(x, y, 6)
            Pfad.Clear()
            Pfad.Add((x * 101 + y) * 6 + k)
            P32_WegSuchen(x + If(k < 3, -1, 1), y + k Mod 3 - 1, 5 - k, StaZi_Gleis_X(Nach), StaZi_Gleis_Y(Nach))
        Next
        If Wege.Count < If(Zweit, 2, 1) Then Return False
        If Not Zweit Then Wege.RemoveRange(1, Wege.Count - 1)
        Do While Wege.Sum(Function(w) w.Length) + 1 > DiPla_DimWeg
            P60_DimDiAnpassenWege()
        Loop
        For Each w As Integer() In Wege
            If j > 0 Then
                DiPla_Weg_X(d, z, j) = 128
                DiPla_Weg_Y(d, z, j) = 128
                j += 1
            End If
            For i As Integer = 1 To w.Length - 1
                Dim k As Integer = w(i) Mod 6
                x = w(i) \ 6 \ 101
                y = w(i) \ 6 Mod 101
                DiPla_Weg_X(d, z, j) = CByte(x)
                DiPla_Weg_Y(d, z, j) = CByte(y)
                DiPla_Weg_R(d, z, j) = If(k < 3, "W"c, "O"c)
                DiPla_Weg_W(d, z, j) = "NMS"(k Mod 3)
                DiPla_Weg_V(d, z, j) = If(P31_Ausgaenge(x, y, 5 - w(i - 1) Mod 6).Count > 1, "A"c, "P"c)
                DiPla_Weg_K(d, z, j) = 999
                j += 1
            Next
        Next
        DiPla_Weg_X(d, z, j) = 255
        DiPla_Weg_Y(d, z, j) = 255
        Return True
    End Function

    ''' <summary>
    ''' Ausgangsseiten des Feldes (x, y), betreten über Seite e (6 = Start, alle Seiten): jede
    ''' verbundene Seite der Gegenseite, deren Nachbar passend verbunden ist. Ohne Weiche (Symbol
    ''' 4-7, 9, 10) nur geradeaus, wenn es mehrere gibt (Kreuzung, Parallelgleis).
    ''' </summary>
    Private Shared Function P31_Ausgaenge(ByVal x As Integer, ByVal y As Integer, ByVal e As Integer) As List(Of Integer)
        Dim s As Byte = GlAnl_GleisSymbol(x, y), a As Byte = GlAnl_Ausrichtung(x, y)
        Dim L As New List(Of Integer)
        For k As Integer = 0 To 5
            Dim nx As Integer = x + If(k < 3, -1, 1), ny As Integer = y + k Mod 3 - 1
            If (e = 6 OrElse (k < 3) <> (e < 3)) AndAlso ValiTab(s, a, k) > 0 AndAlso nx >= 0 AndAlso nx <= 100 AndAlso ny >= 0 AndAlso ny <= 100 _
               AndAlso GlAnl_GleisSymbol(nx, ny) < 15 AndAlso ValiTab(GlAnl_GleisSymbol(nx, ny), GlAnl_Ausrichtung(nx, ny), 5 - k) > 0 Then L.Add(k)
        Next
        If L.Count > 1 AndAlso L.Contains(5 - e) AndAlso Not ((s >= 4 And s <= 7) Or s = 9 Or s = 10) Then Return New List(Of Integer) From {5 - e}
        Return L
    End Function

    ''' <summary>
    ''' Tiefensuche ab Feld (x, y), betreten über Seite e, bis zum Feld (zx, zy); sammelt bis zu zwei
    ''' Wege. x ändert sich bei jedem Schritt um 1 in Fahrtrichtung, so endet jeder Pfad.
    ''' </summary>
    Private Shared Function P32_WegSuchen(ByVal x As Integer, ByVal y As Integer, ByVal e As Integer, ByVal zx As Integer, ByVal zy As Integer) As Boolean
        Dim Gefunden As Boolean = False
        If Tot(x, y, e) Or Wege.Count >= 2 Then Return False
        If x = zx And y = zy Then
            Wege.Add(Pfad.Concat({(x * 101 + y) * 6 + If(e < 3, 4, 1)}).ToArray())
            Return True
        End If
        For Each k As Integer In P31_Ausgaenge(x, y, e)
            Pfad.Add((x * 101 + y) * 6 + k)
            If P32_WegSuchen(x + If(k < 3, -1, 1), y + k Mod 3 - 1, 5 - k, zx, zy) Then Gefunden = True
            Pfad.RemoveAt(Pfad.Count - 1)
        Next
        If Not Gefunden Then Tot(x, y, e) = True
        Return Gefunden
    End Function

    '=== Anzeige =====================================================================

    ''' <summary>
    ''' Zeichnet den Gleisplan wie Form10_Export P02 (Symbole, gedreht), dazu die Verbindungen der
    ''' Felder, die Wege des Dienstplans und die Start-/Ziel-Buchstaben (Ziele rot).
    ''' </summary>
    Private Sub P01_PlanZeichnen()
        Dim Bild As New Bitmap(101 * Q, 101 * Q)
        Dim g As Graphics = Graphics.FromImage(Bild)
        Dim gt As Graphics = Graphics.FromImage(GlSym_Temp(1))
        g.Clear(Color.White)
        For d As Integer = 0 To DiPla_Index - 1
            For z As Integer = 0 To 7
                For j As Integer = 0 To DiPla_DimWeg
                    If DiPla_ZielGleise(d, z) = 255 OrElse DiPla_Weg_X(d, z, j) = 255 Then Exit For
                    If DiPla_Weg_X(d, z, j) < 128 Then g.FillRectangle(Brushes.LightYellow, DiPla_Weg_X(d, z, j) * Q, DiPla_Weg_Y(d, z, j) * Q, Q, Q)
                Next
            Next
        Next
        For x As Integer = Glx_Low To Glx_High
            For y As Integer = Gly_Low To Gly_High
                Dim s As Byte = GlAnl_GleisSymbol(x, y), a As Byte = GlAnl_Ausrichtung(x, y)
                If s < 15 Then
                    gt.DrawImage(GlSym_Bild(1, s, 0), 0, 0)
                    If Symbol_Ausrichtung <> a Then P03_SymbolDrehen(Symbol_Ausrichtung, a, 1)
                    g.DrawImage(GlSym_Temp(1), x * Q, y * Q)
                    For k As Integer = 0 To 5
                        If ValiTab(s, a, k) > 0 Then g.DrawLine(Pens.Black, x * Q + Q \ 2, y * Q + Q \ 2, x * Q + Q \ 2 + If(k < 3, -1, 1) * Q \ 2, y * Q + Q \ 2 + (k Mod 3 - 1) * Q \ 2)
                    Next
                    If GlAnl_StartZiel(x, y) < 26 Then g.DrawString(Chr(65 + GlAnl_StartZiel(x, y)), Font, If(GlAnl_Ziel(x, y), Brushes.Red, Brushes.Blue), x * Q, y * Q)
                End If
            Next
        Next
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Bild
        GroupBox1.Text = "Gleisplan " & GlAnl_Name
    End Sub

    ''' <summary>Dienstplan-Liste: eine Zeile je Eintrag (Weichen als x/y(Ausgang), "|" vor dem Zweitweg).</summary>
    Private Sub P02_ListeAnzeigen()
        If ListView1.Columns.Count = 0 Then
            For Each Spalte As String In {"Nr.", "Start", "Ziel(e)", "Züge", "Wende", "Verz.", "Prio", "Weichen"}
                ListView1.Columns.Add(Spalte, If(Spalte = "Weichen", 120, 40))
            Next
        End If
        ListView1.Items.Clear()
        For d As Integer = 0 To DiPla_Index - 1
            Dim Ziele As String = "", Zuege As String = "", Weichen As String = ""
            For z As Integer = 0 To 7
                If DiPla_ZielGleise(d, z) = 255 Then Exit For
                Ziele &= If(z = 0, "", If(DiPla_ZielGleisPlus(d), "+", ",")) & Chr(65 + DiPla_ZielGleise(d, z))
                For j As Integer = 0 To DiPla_DimWeg
                    If DiPla_Weg_X(d, z, j) = 255 Then Exit For
                    If DiPla_Weg_X(d, z, j) = 128 Then Weichen &= " |"
                    If DiPla_Weg_V(d, z, j) = "A"c Then Weichen &= " " & DiPla_Weg_X(d, z, j) & "/" & DiPla_Weg_Y(d, z, j) & "(" & DiPla_Weg_W(d, z, j) & ")"
                Next
            Next
            For f As Integer = 0 To DiPla_DimFilter
                If DiPla_Filter(d, f) = "        " Then Exit For
                Zuege &= If(f = 0, "", ",") & DiPla_Filter(d, f)
            Next
            ListView1.Items.Add(New ListViewItem({(d + 1).ToString("000"), Chr(65 + DiPla_StartGleis(d)), Ziele & If(DiPla_ZweitWeg(d), " (2 Wege)", ""), Zuege, If(DiPla_RichtUmkehr(d), "ja", "nein"), DiPla_Verzoegerung(d).ToString, If(DiPla_Prioritaet(d), "ja", "nein"), Weichen}))
        Next
    End Sub

End Class
