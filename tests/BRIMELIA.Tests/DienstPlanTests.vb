Imports P = BRIMELIA.PlanEx_Main

''' <summary>
''' Tests build a small layout directly in the PlanEx_Main tables, then drive Form8_DienstPlan to
''' mark start and target tracks, find routes, and save and reload the service plan.
''' </summary>
Public Class DienstPlanTests

    ' Kleine Anlage: A(1,5) - Gleise - Weiche (4,5) - Gleis - B(6,5); Abzweig (4,5) -> (5,4) -> C(6,4);
    ' D(2,8) ohne Verbindung. Die Ausrichtungen werden aus der Verbindungstabelle gesucht.
    Private Shared Sub Anlage()
        P.P57_GleisTabellenGrundstellen()
        P.P55_DienstPlanLoeschen()
        ' This must run before the loop, which reads ValiTab to pick each cell's orientation.
        P.P58_ValidierungsTabEinlesen()
        P.Glx_Low = 0 : P.Glx_High = 10 : P.Gly_Low = 0 : P.Gly_High = 10
        ' Each entry is "x y symbol pattern", where the six-digit pattern is the wanted row of
        ' ValiTab for that symbol.
        For Each c In {"1 5 12 010010", "2 5 0 010010", "3 5 0 010010", "4 5 4 010110", "5 5 0 010010", "6 5 12 010010", "5 4 1 001010", "6 4 12 010010", "2 8 12 010010"}
            Dim t = c.Split(" "c)
            ' Picks the first orientation r in 0..3 whose six ValiTab entries, joined, equal the
            ' pattern. For "4 5 4 010110" that is the r where ValiTab(4, r, 0..5) reads
            ' 0,1,0,1,1,0. First throws when no orientation matches, so an impossible pattern
            ' fails the setup.
            Dim a = Enumerable.Range(0, 4).First(Function(r) String.Concat(Enumerable.Range(0, 6).Select(Function(k) P.ValiTab(CInt(t(2)), r, k))) = t(3))
            P.GlAnl_GleisSymbol(CInt(t(0)), CInt(t(1))) = CByte(t(2))
            P.GlAnl_Ausrichtung(CInt(t(0)), CInt(t(1))) = CByte(a)
        Next
    End Sub

    <Fact>
    Public Sub Eintrag_wird_mit_der_Anlage_gespeichert_und_wieder_geladen()
        Dim Datei = ""
        ' The handler chooses RadioButton2, enters the filter XAEJN and confirms. It is registered
        ' before the clicks in the following block run.
        Programm.BeiDialog("Form9", Sub(f)
                                        DirectCast(f, Form9).RadioButton2.Checked = True
                                        DirectCast(f, Form9).TextBox3.Text = "XAEJN"
                                        Programm.Klick(f, "Button3_Click")
                                    End Sub)
        Programm.Ausfuehren(Sub()
                                Anlage()
                                P.KzEditForm = False : P.KzDienstForm = True
                                P.GlAnl_Name = "DienstTest"
                                Dim F As New Form8_DienstPlan
                                ' Marks get indices in call order: (1,5) becomes index 0 and (6,5)
                                ' becomes index 1, as the StaZi_Gleis_X and DiPla_ZielGleise
                                ' checks below confirm.
                                F.P10_StartZielMarkieren(1, 5)
                                F.P10_StartZielMarkieren(6, 5)
                                F.TextBox1.Text = "A"
                                F.TextBox2.Text = "B"
                                Programm.Klick(F, "Button1_Click")
                                Programm.Klick(F, "SpeichernToolStripMenuItem_Click")
                                Datei = P.GlAnl_PfadName
                            End Sub)
        Dim Inhalt = File.ReadAllText(Datei)
        Assert.Contains("StaZiGleis=X=006,Y=005", Inhalt)
        Assert.Contains("DienstPlanNextIndex=001", Inhalt)
        Assert.Contains("DienstPlan=Index=000,ZielGleisIndex=000,ZielGleis=001", Inhalt)
        ' WegIndex=002 is the switch cell: the route cells run x=2..6 along y=5, so step 2 is x=4.
        Assert.Contains("DienstPlan=Index=000,ZielGleisIndex=000,WegIndex=002,X=004,Y=005,N=0,M=0,S=0,V=A,W=M,R=O", Inhalt)
        Assert.Contains("DienstPlan=Index=000,Filter=XAEJN", Inhalt)
        Programm.Ausfuehren(Sub() P.P53_AnlagenLaden(Datei))
        File.Delete(Datei)
        Assert.Equal(1, P.DiPla_Index)
        Assert.Equal(0, P.DiPla_StartGleis(0))
        Assert.Equal(1, P.DiPla_ZielGleise(0, 0))
        Assert.Equal(6, P.StaZi_Gleis_X(1))
        Assert.True(P.GlAnl_Ziel(6, 5))
        ' 255 ends the route; the start cell (1,5) itself is not stored as a step.
        Assert.Equal({2, 3, 4, 5, 6, 255}, Enumerable.Range(0, 6).Select(Function(j) CInt(P.DiPla_Weg_X(0, 0, j))))
        Assert.Equal("XAEJN", P.DiPla_Filter(0, 0))
    End Sub

    <Fact>
    Public Sub Weg_Suche_folgt_beiden_Weichen_Zweigen_und_findet_kein_unverbundenes_Ziel()
        Programm.Ausfuehren(Sub()
                                Anlage()
                                Dim F As New Form8_DienstPlan
                                ' Marked in order, these give indices 0 A, 1 B, 2 C and 3 D; the
                                ' later mark of (3,6) adds E as index 4.
                                For Each c In {"1 5", "6 5", "6 4", "2 8"}
                                    F.P10_StartZielMarkieren(CByte(c.Split(" "c)(0)), CByte(c.Split(" "c)(1)))
                                Next
                                ' Going by the rows checked below, the arguments are route row,
                                ' start index and target index. Row 0 is A to B, row 1 is A to C,
                                ' and row 2 is A to D, which has no connection.
                                Assert.True(Form8_DienstPlan.P30_WegErmitteln(0, 0, 0, 1, False))
                                Assert.True(Form8_DienstPlan.P30_WegErmitteln(0, 1, 0, 2, False))
                                Assert.False(Form8_DienstPlan.P30_WegErmitteln(0, 2, 0, 3, False))
                                Assert.False(Form8_DienstPlan.P30_WegErmitteln(0, 3, 0, 1, True))
                                ' Einfache Kreuzungsweiche (Symbol 9) statt der Weiche: von A (West-Mitte) nur geradeaus,
                                ' von E (3,6) über West-Süd nach Ost-Mitte oder Ost-Nord (Weichentabelle 090OSM/090OSN)
                                P.GlAnl_GleisSymbol(4, 5) = 9 : P.GlAnl_Ausrichtung(4, 5) = 0
                                P.GlAnl_GleisSymbol(3, 6) = 2 : P.GlAnl_Ausrichtung(3, 6) = 0
                                F.P10_StartZielMarkieren(3, 6)
                                Assert.False(Form8_DienstPlan.P30_WegErmitteln(0, 4, 0, 2, False))
                                Assert.True(Form8_DienstPlan.P30_WegErmitteln(0, 5, 4, 2, False))
                            End Sub)
        ' Builds one text per route row: for each of six steps, X/Y followed by the R, W and V
        ' letters. So "4/5OMA" means x=4, y=5, R=O, W=M, V=A, matching the saved "V=A,W=M,R=O".
        Dim Weg = Function(z As Integer) String.Concat(Enumerable.Range(0, 6).Select(Function(j) P.DiPla_Weg_X(0, z, j) & "/" & P.DiPla_Weg_Y(0, z, j) & P.DiPla_Weg_R(0, z, j) & P.DiPla_Weg_W(0, z, j) & P.DiPla_Weg_V(0, z, j) & " "))
        Assert.Equal("2/5OMP 3/5OMP 4/5OMA 5/5OMP 6/5OMP 255/255XXX ", Weg(0))
        ' Row 1 differs from row 0 only from the switch on: W=N at (4,5) turns the route to (5,4)
        ' and (6,4).
        Assert.Equal("2/5OMP 3/5OMP 4/5ONA 5/4OMP 6/4OMP 255/255XXX ", Weg(1))
        ' Row 5, the route from E, starts at the switch cell itself and leaves its three unused
        ' steps at 255.
        Assert.Equal("4/5ONA 5/4OMP 6/4OMP 255/255XXX 255/255XXX 255/255XXX ", Weg(5))
    End Sub
End Class
