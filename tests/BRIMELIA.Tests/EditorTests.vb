Imports System.Reflection

''' <summary>Gleisplan-Editor (Form1_EditMain): Bahnhof zeichnen, speichern, öffnen, validieren, Block kopieren.</summary>
Public Class EditorTests

    ''' <summary>Öffnet den Editor wie beim ersten Aufruf (P00 stellt das Raster leer).</summary>
    Private Shared Function Editor() As Form1_EditMain
        ' Name and symbol selection are reset before construction, so the new editor starts like a
        ' first call.
        Dim f As Form1_EditMain = Nothing
        Programm.Ausfuehren(Sub()
                                PlanEx_Main.GlAnl_Name = Nothing
                                PlanEx_Main.Symbol_Auswahl = 255
                                f = New Form1_EditMain
                                f.Show()
                            End Sub)
        Return f
    End Function

    ''' <summary>
    ''' Converts cell coordinates to a pixel one past the cell's top-left corner: with cell size q,
    ''' cell (6,10) becomes point (6q+1, 10q+1). The handler is private, so it is invoked through
    ''' reflection.
    ''' </summary>
    Private Shared Sub Klicke(f As Form1_EditMain, x As Integer, y As Integer)
        Dim q = PlanEx_Main.GrPlanQua
        f.GetType().GetMethod("PictureBox8_MouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, New MouseEventArgs(MouseButtons.Left, 1, x * q + 1, y * q + 1, 0)})
    End Sub

    ''' <summary>Setzt Symbol s (Palette-Button) in Zelle x, y; Symbol 255 wählt die Zelle nur an.</summary>
    Private Shared Sub Setze(f As Form1_EditMain, s As Integer, ParamArray Zellen As Integer())
        ' Symbols 0..11 map to Button1..Button12, and higher symbols skip to Button25 onward; for
        ' example, symbol 4 is Button5 and symbol 12 is Button25.
        Dim Knopf = If(s < 12, "Button" & (s + 1), "Button" & (s + 13))
        ' The first click selects the palette symbol; the same button clicked after the loop
        ' deselects it, so later cell clicks place nothing.
        Programm.Klick(f, Knopf & "_Click")
        ' Zellen holds x,y pairs; an odd count would index past its end.
        For i = 0 To Zellen.Length - 1 Step 2
            Klicke(f, Zellen(i), Zellen(i + 1))
        Next
        Programm.Klick(f, Knopf & "_Click")   ' abwählen
    End Sub

    ''' <summary>
    ''' Gleis y=10 (x 5..12) mit Weiche (6,10) nach Südost, Diagonale (7,11), Bogen (8,12) in Gleis
    ''' y=12 (x 9..12) mit Prellbock (13,12). Ausrichtung W+R = 1 (Weiche, Zungen im Westen), O+R = 2.
    ''' </summary>
    Private Shared Sub Bahnhof(f As Form1_EditMain)
        ' The checked radio buttons set the orientation for every following placement until they
        ' change. The switch and buffer stop use this first setting, while the diagonal, curve and
        ' straights use the second.
        f.RadioButton4.Checked = True
        Setze(f, 4, 6, 10)
        Setze(f, 3, 13, 12)
        f.RadioButton2.Checked = True
        Setze(f, 2, 7, 11)
        Setze(f, 1, 8, 12)
        ' Eleven straight cells: seven on y=10 around the switch at x=6, and four on y=12 between
        ' the curve and the buffer stop.
        Setze(f, 0, 5, 10, 7, 10, 8, 10, 9, 10, 10, 10, 11, 10, 12, 10, 9, 12, 10, 12, 11, 12, 12, 12)
        f.RadioButton1.Checked = True
        f.RadioButton3.Checked = True
    End Sub

    <Fact>
    Public Sub Bahnhof_zeichnen_speichern_und_wieder_oeffnen()
        Dim f = Editor()
        Dim Datei = PlanEx_Main.Pfad_PlanEx & "Anlagen\EditorTest.plx"
        Programm.Meldungen.Clear()
        Programm.Ausfuehren(Sub()
                                Bahnhof(f)
                                Assert.Equal("20", f.TextBox6.Text)   ' 11 Geraden, Weiche 4, Diagonale 1, Bogen 3, Prellbock 1
                                PlanEx_Main.GlAnl_Name = "EditorTest"
                                Programm.Klick(f, "SpeichernToolStripMenuItem_Click")
                            End Sub)
        ' Exactly one message is expected, the save confirmation.
        Assert.Equal({"Gleis-Anlage wurde gespeichert"}, Programm.Meldungen)
        Dim Inhalt = File.ReadAllText(Datei)
        ' Coordinates are zero-padded to three digits and the symbol to two.
        Assert.Contains("GleisSymbol=X=006,Y=010,Sym=04,Ausr=1", Inhalt)
        Assert.Contains("GleisSymbol=X=008,Y=012,Sym=01,Ausr=2", Inhalt)

        Programm.Ausfuehren(Sub()
                                f.P06_AnlageOeffnen(Datei)
                                Assert.Equal("EditorTest", f.GroupBox4.Text)
                                f.Close()
                            End Sub)
        File.Delete(Datei)
        ' Scans the 101 by 101 grid, where index i means x=i\101 and y=i Mod 101, counting cells
        ' whose symbol is not 255. The 11 straights plus switch, diagonal, curve and buffer stop
        ' give 15.
        Dim Zellen = Enumerable.Range(0, 101 * 101).Where(Function(i) PlanEx_Main.GlAnl_GleisSymbol(i \ 101, i Mod 101) <> 255).ToList()
        Assert.Equal(15, Zellen.Count)
        Assert.Equal(4, PlanEx_Main.GlAnl_GleisSymbol(6, 10))
        Assert.Equal(1, PlanEx_Main.GlAnl_Ausrichtung(6, 10))
        Assert.Equal(2, PlanEx_Main.GlAnl_GleisSymbol(7, 11))
        Assert.Equal(2, PlanEx_Main.GlAnl_Ausrichtung(7, 11))
        Assert.Equal(3, PlanEx_Main.GlAnl_GleisSymbol(13, 12))
    End Sub

    <Fact>
    Public Sub Validierung_findet_unterbrochene_Verbindung()
        Dim f = Editor()
        Dim Liste As New List(Of String)
        Programm.Ausfuehren(Sub() Bahnhof(f))
        ' The intact station validates without setting KzSaveStop.
        Programm.Ausfuehren(Sub() PlanEx_Main.P52_AnlagenValidierung(f))
        Assert.False(PlanEx_Main.KzSaveStop)

        ' Collects every line of the Form7 error list and closes the dialog; it is registered
        ' again before each validation expected to show it.
        Dim Fehlerliste As Action(Of Form) = Sub(d)
                                                 Liste.AddRange(CType(d, Form7).ListBox1.Items.Cast(Of String))
                                                 d.Close()
                                             End Sub
        Programm.BeiDialog("Form7", Fehlerliste)
        Programm.Ausfuehren(Sub()
                                Klicke(f, 7, 11)                         ' Diagonale anwählen ...
                                Programm.Klick(f, "Button16_Click")      ' ... und löschen
                                PlanEx_Main.P52_AnlagenValidierung(f)
                                f.Close()
                            End Sub)
        Assert.True(PlanEx_Main.KzSaveStop)
        ' Removing the diagonal leaves both of its neighbours open, the switch and the curve, and
        ' each gets error 8.
        Assert.Equal(8, PlanEx_Main.GlAnl_FehlerNr(6, 10))
        ' The first 18 characters hold number and coordinates, as in "Nr.008;X=006;Y=010", so any
        ' text after them is ignored.
        Assert.Equal({"Nr.008;X=006;Y=010", "Nr.008;X=008;Y=012"}, Liste.Select(Function(z) z.Substring(0, 18)))

        ' Eine Diagonale (W+L) am oberen Rand ist West-Ende von Zeile 0: gemeldet wird der Rand.
        Dim r = Editor()
        Liste.Clear()
        Programm.BeiDialog("Form7", Fehlerliste)
        Programm.Ausfuehren(Sub()
                                r.RadioButton2.Checked = True : r.RadioButton1.Checked = True
                                r.RadioButton4.Checked = True : r.RadioButton3.Checked = True
                                Setze(r, 2, 5, 0)
                                PlanEx_Main.P52_AnlagenValidierung(r)
                                r.Close()
                            End Sub)
        Assert.True(PlanEx_Main.KzSaveStop)
        Assert.Equal({"Nr.004;X=005;Y=000"}, Liste.Select(Function(z) z.Substring(0, 18)))
    End Sub

    <Fact>
    Public Sub Neue_Anlage_nimmt_ihre_zurueckgesetzte_Breite_an()
        Dim Abgelehnt As New List(Of Boolean)
        Programm.Ausfuehren(Sub()
                                Dim d As New Form2_EditNeu
                                d.TextBox7.Text = "500"
                                For i = 1 To 2                   ' 500 abgelehnt, dann der zurückgesetzte Wert
                                    Dim e As New System.ComponentModel.CancelEventArgs
                                    ' A fresh CancelEventArgs per pass keeps the first pass's
                                    ' Cancel from carrying into the second; the handler is private
                                    ' and reached through reflection.
                                    d.GetType().GetMethod("TextBox7_Validating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {d.TextBox7, e})
                                    Abgelehnt.Add(e.Cancel)
                                Next
                                d.Dispose()
                            End Sub)
        Assert.Equal({True, False}, Abgelehnt)
    End Sub

    <Fact>
    Public Sub Block_kopieren_mit_Spiegelung()
        Dim f = Editor()
        Programm.BeiDialog("Form6", Sub(d)
                                        Dim b = CType(d, Form6)
                                        ' The dialog reflects the three clicks below: x 5 to 13, y
                                        ' 10 to 12, and the target at x 5, y 20.
                                        Assert.Equal({"5", "13", "10", "12", "5", "20"}, {b.TextBox1.Text, b.TextBox2.Text, b.TextBox3.Text, b.TextBox4.Text, b.TextBox5.Text, b.TextBox6.Text})
                                        b.RadioButton2.Checked = True       ' kopieren
                                        b.CheckBox1.Checked = True          ' horizontal spiegeln
                                        Programm.Klick(b, "Button1_Click")
                                    End Sub)
        Programm.Ausfuehren(Sub()
                                Bahnhof(f)
                                ' In block mode the three clicks are the first corner, the
                                ' opposite corner and the target's top-left cell.
                                f.BlockModusToolStripMenuItem.Checked = True
                                Klicke(f, 5, 10)
                                Klicke(f, 13, 12)
                                Klicke(f, 5, 20)
                                PlanEx_Main.P52_AnlagenValidierung(f)
                                f.Close()
                            End Sub)
        Assert.Equal(6, PlanEx_Main.Block_Funkt)
        ' Quelle bleibt, Ziel ist oben/unten gespiegelt: y 10..12 -> 22..20, Ausrichtung 0<->1, 2<->3
        Assert.Equal(1, PlanEx_Main.GlAnl_Ausrichtung(6, 10))
        ' The target row is 32 minus the source row: the switch at y=10 lands at y=22 with
        ' orientation 1 turned to 0, and the diagonal at y=11 lands at y=21 with 2 turned to 3.
        Assert.Equal(4, PlanEx_Main.GlAnl_GleisSymbol(6, 22))
        Assert.Equal(0, PlanEx_Main.GlAnl_Ausrichtung(6, 22))
        Assert.Equal(2, PlanEx_Main.GlAnl_GleisSymbol(7, 21))
        Assert.Equal(3, PlanEx_Main.GlAnl_Ausrichtung(7, 21))
        ' The curve from (8,12) keeps its symbol at (8,20), and its orientation 2 becomes 3.
        Assert.Equal(1, PlanEx_Main.GlAnl_GleisSymbol(8, 20))
        Assert.Equal(3, PlanEx_Main.GlAnl_Ausrichtung(8, 20))
        Assert.Equal(0, PlanEx_Main.GlAnl_GleisSymbol(12, 20))
        Assert.False(PlanEx_Main.KzSaveStop)      ' die gespiegelte Kopie ist gültig angeschlossen

        ' Kopie ohne Spiegelung eine Zelle nach rechts: wo Ziel und Quelle sich decken, bleibt die Kopie.
        Dim r = Editor()
        Programm.BeiDialog("Form6", Sub(d)
                                        CType(d, Form6).RadioButton2.Checked = True
                                        Programm.Klick(d, "Button1_Click")
                                    End Sub)
        Programm.Ausfuehren(Sub()
                                Bahnhof(r)
                                r.BlockModusToolStripMenuItem.Checked = True
                                Klicke(r, 5, 10)
                                Klicke(r, 13, 12)
                                Klicke(r, 6, 10)
                                r.Close()
                            End Sub)
        Assert.Equal(5, PlanEx_Main.Block_Funkt)
        ' Shifting one cell right overlaps source and target. (6,10) gets the straight from
        ' (5,10), (7,10) the switch from (6,10), (8,11) the diagonal and (9,12) the curve. (7,10)
        ' holding 4 rather than 0 shows that source cells are read as they were before the copy,
        ' while (5,10), outside the target, keeps its straight.
        Assert.Equal({0, 0, 4, 2, 1}, {PlanEx_Main.GlAnl_GleisSymbol(5, 10), PlanEx_Main.GlAnl_GleisSymbol(6, 10), PlanEx_Main.GlAnl_GleisSymbol(7, 10), PlanEx_Main.GlAnl_GleisSymbol(8, 11), PlanEx_Main.GlAnl_GleisSymbol(9, 12)})
    End Sub

End Class
