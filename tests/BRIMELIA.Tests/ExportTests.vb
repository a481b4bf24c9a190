Imports System.Reflection

''' <summary>Export (Form10_Export): Gleis- und Steuerblöcke, Kontakte, Widerspruchsprüfung.</summary>
Public Class ExportTests
    Private Shared ReadOnly Alle As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>Öffnet den Export wie der Hauptschirm (Bild 3), lädt die Anlage über Datei/Gleisanlage laden
    ''' (Dateiauswahl beantwortet), drückt Generieren und gibt die Texte der gezeigten Form11 oder Form27 (Erwartet) zurück.</summary>
    Private Shared Function Exportieren(Anlage As String, Erwartet As String, Optional Aendern As Func(Of String, String) = Nothing) As List(Of String)
        Dim Datei = Path.Combine(Programm.StandIn, Anlage & ".plx")
        Dim Text = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "Daten", "ExportTest.plx")).Replace("Name=ExportTest", "Name=" & Anlage)
        File.WriteAllText(Datei, If(Aendern Is Nothing, Text, Aendern(Text)))
        Dim Gezeigt As New List(Of String)
        Dim Fehler As Exception = Nothing
        Programm.Meldungen.Clear()
        Programm.BeiDialog(Erwartet, Sub(f)
                                         Gezeigt.Add(If(TypeOf f Is Form27, String.Join(vbCrLf, CType(f, Form27).ListBox1.Items.Cast(Of String)), CType(f, Form11).Label1.Text))
                                         f.Close()
                                     End Sub)
        ' Der Timer des Prüfprogramms feuert nicht, solange ein Tick läuft: die Schritte laufen danach.
        Programm.BeiDialog("Form10_Export", Sub(f) f.BeginInvoke(Sub()
                                                 Dim Ex = DirectCast(f, Form10_Export)
                                                 Dim Dlg = Ex.OpenFileDialog1
                                                 Programm.BeiDialog("DialogForm", Sub(d)
                                                                                      CType(GetType(FileDialog).GetField("fileNameComboBox", Alle).GetValue(Dlg), ComboBox).Text = Datei
                                                                                      CType(GetType(FileDialog).GetField("openSaveButton", Alle).GetValue(Dlg), Button).PerformClick()
                                                                                  End Sub)
                                                 Try
                                                     Programm.Klick(Ex, "BeendenToolStripMenuItem_Click")
                                                     Programm.Klick(Ex, "Button4_Click")
                                                 Catch ex2 As Exception
                                                     Fehler = ex2
                                                 End Try
                                                 PlanEx_Main.KzWunschForm = 0
                                                 Ex.Close()
                                             End Sub))
        Programm.Ausfuehren(Sub() Programm.Klick(Programm.Hauptfenster, "PictureBox3_Click"))
        If Fehler IsNot Nothing Then Throw New Exception("Fehler im Export", Fehler)
        Return Gezeigt
    End Function

    Private Shared Function Gleise(Datei As String, Kennung As Integer) As Integer
        Dim B = File.ReadAllBytes(Datei)
        Assert.Equal(Kennung, BitConverter.ToInt32(B, 0))
        Assert.Equal(20 + BitConverter.ToInt32(B, 16) * 148, B.Length)
        Return BitConverter.ToInt32(B, 16)
    End Function

    Private Shared Function Bloecke(Anlage As String, Art As String) As String()
        Dim Ordner = Programm.StandIn & "/EEP/Blocks/Track_objects_" & Art & "/" & Anlage
        Return If(Directory.Exists(Ordner), Directory.GetFiles(Ordner), {})
    End Function

    ''' <summary>Klickt in Form11 den Knopf eines Steuerkreises und gibt die Objekt-Spalte der gezeigten Form15 zurück.</summary>
    Private Shared Function Details(Knopf As String) As List(Of String)
        Dim Zeilen As New List(Of String)
        Programm.BeiDialog("Form15", Sub(d)
                                         Zeilen.AddRange(CType(d, Form15).ListView1.Items.Cast(Of ListViewItem).Select(Function(z) z.SubItems(1).Text))
                                         d.Close()
                                     End Sub)
        Programm.Ausfuehren(Sub()
                                Using f As New Form11
                                    Programm.Klick(f, Knopf & "_Click")
                                End Using
                            End Sub)
        Return Zeilen
    End Function

    <Fact>
    Public Sub Generieren_schreibt_Gleis_und_Steuerbloecke_und_Kontakte()
        Dim Gezeigt = Exportieren("ExportTest", "Form11")
        Assert.Equal({"Gleis-Anlage wurde gespeichert"}, Programm.Meldungen)
        Assert.Contains("Kontakte: 60", Assert.Single(Gezeigt))
        ' Ein Gleisblock, 148 Byte je Gleis; 7 Zellen: 3 Prellböcke, 2 Geraden, Weiche (4 Gleise),
        ' Bogen (3 Gleise), dazu der Bahnübergang.
        Assert.Equal(13, Gleise(Assert.Single(Bloecke("ExportTest", "Track")), &H364B4C42))
        Assert.Equal({"ExportTest_Main_01.bl7", "ExportTest_SKR_01.bl7", "ExportTest_SKS_01.bl7"}, Bloecke("ExportTest", "Street").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        For Each f In Bloecke("ExportTest", "Street")
            Gleise(f, &H374B4C42)
        Next
        Assert.Equal(60, File.ReadAllLines(PlanEx_Main.Pfad_PlanEx & "Anlagen\ExportTest.plx").Count(Function(z) z.StartsWith("Kontakt=")))
        ' Form15 zählt die Kontaktadressen des Stellkreises fortlaufend.
        Dim Nummern = Details("Button2").Where(Function(z) z.Contains("Kont.Adr. Nr. ")).Select(Function(z) z.Substring(z.LastIndexOf(" ") + 1)).ToList()
        Assert.Equal(Enumerable.Range(1, Nummern.Count).Select(Function(n) n.ToString()), Nummern)
        Assert.NotEmpty(Nummern)
    End Sub

    <Fact>
    Public Sub Widerspruch_im_Dienstplan_zeigt_Form27_und_schreibt_nichts()
        Dim Gezeigt = Exportieren("ExportWiderspruch", "Form27", Function(t) t.Replace("Filter=2", "Filter=1"))
        Assert.Equal("Zeile 1 [S/I = 1]  -  Zeile 2 [S/I = 1]", Assert.Single(Gezeigt))
        Assert.Empty(Bloecke("ExportWiderspruch", "Track"))
    End Sub

    ''' <summary>Bahnsteige zu 3 Teilen (LaengeBahnst 200) hinter dem Bogen und hinter der Geraden, dort zwei
    ''' nebeneinander, Prellböcke östlich, dazu einer ohne Nachbarn am linken Rand: jedes Gleis verweist mit Anfang
    ''' und Ende auf das Gleis, das dort anstößt (0: keines).</summary>
    <Fact>
    Public Sub Bahnsteige_verweisen_auf_die_anstossenden_Gleise()
        Dim Rest = ",Mark=0,Fehl=000,StartZiel=255,AlsZielDefiniert=0,ZielKonflikt=0,WeicheNr=000,AlsStartDefiniert=0" & vbCrLf
        Exportieren("ExportBahnsteig", "Form11", Function(t) t.Replace("LaengeBahnst=0000,00", "LaengeBahnst=0200,00").Replace("GlxHigh=014", "GlxHigh=016") _
            .Replace("X=014,Y=010,Sym=03", "X=014,Y=010,Sym=12").Replace("X=014,Y=009,Sym=03", "X=014,Y=009,Sym=12").Replace("StaZiGleis=X=011",
                "GleisSymbol=X=010,Y=009,Sym=12,Ausr=0" & Rest & "GleisSymbol=X=015,Y=010,Sym=13,Ausr=0" & Rest & "GleisSymbol=X=016,Y=010,Sym=03,Ausr=0" & Rest & "GleisSymbol=X=015,Y=009,Sym=03,Ausr=0" & Rest & "StaZiGleis=X=011"))
        Dim Datei = Assert.Single(Bloecke("ExportBahnsteig", "Track"))
        ' Zeile 9: Bahnsteig 1-3, Bogen 4-6, Bahnsteig 7-9, Prellbock 10; Zeile 10: Prellbock 11, Gerade 12, Weiche 13-16,
        ' Gerade 17, Bahnsteige 18-20 und 21-23, Prellbock 24; dazu der Bahnübergang. Anfang-/End-Verweis: Byte 104/116 des Gleises.
        Assert.Equal(25, Gleise(Datei, &H364B4C42))
        Dim B = File.ReadAllBytes(Datei)
        Assert.Equal({"0/2", "1/3", "2/0", "7/5", "4/6", "5/16", "4/8", "7/9", "8/10", "9/0", "12/0", "11/13", "12/14", "13/17", "13/16", "15/6", "14/18", "17/19", "18/20", "19/21", "20/22", "21/23", "22/24", "23/0"},
                     Enumerable.Range(0, 24).Select(Function(n) BitConverter.ToInt32(B, 20 + n * 148 + 104) & "/" & BitConverter.ToInt32(B, 20 + n * 148 + 116)))
    End Sub

    ''' <summary>Zweite Wegseite: Zeile 1 fährt erst westwärts zum Prellbock, nach der Marke 128 über die Weiche zu Ziel 1.
    ''' Der Konflikt mit Ziel 2 liegt nur auf der zweiten Seite: seine wartende Weiche bekommt einen Kontakt mehr (69 statt 68).</summary>
    <Fact>
    Public Sub Zweite_Wegseite_meldet_ihre_eigene_Konfliktweiche()
        Dim Weg = String.Join(vbLf, {"X=011,Y=010,N=0,M=1,S=0,V=G,W=M,R=W", "X=010,Y=010,N=0,M=1,S=0,V=G,W=M,R=W", "X=128,Y=128,N=0,M=0,S=0,V=X,W=X,R=X",
                                      "X=012,Y=010,N=0,M=1,S=0,V=A,W=M,R=O", "X=013,Y=010,N=0,M=1,S=0,V=G,W=M,R=O", "X=255,Y=255,N=0,M=0,S=0,V=X,W=X,R=X"}.
                                 Select(Function(w, n) "DienstPlan=Index=000,ZielGleisIndex=000,WegIndex=00" & n & "," & w & ",K=999")) & vbLf
        Dim Gezeigt = Exportieren("ExportZweit", "Form11", Function(t) Text.RegularExpressions.Regex.Replace(t.Replace("Index=000,ZweitWeg=False", "Index=000,ZweitWeg=True") _
            .Replace("Index=000,ZielGleisIndex=000,ZielGleis=001" & vbLf, "Index=000,ZielGleisIndex=000,ZielGleis=001" & vbLf & "DienstPlan=Index=000,ZielGleisIndex=000,KonflikteZiel=002" & vbLf),
            "(DienstPlan=Index=000,ZielGleisIndex=000,WegIndex=[^\n]*\n)+", Weg))
        Assert.Contains("Kontakte: 69", Assert.Single(Gezeigt))
    End Sub

    ''' <summary>Auf einem 4K-Schirm öffnet der Export; die Bildlaufleisten der vergrößerten Ansicht stehen auf 0.</summary>
    <Fact>
    Public Sub Export_oeffnet_auf_grossem_Bildschirm()
        Dim Breite = PlanEx_Main.BildBreite, Hoehe = PlanEx_Main.BildHöhe
        PlanEx_Main.BildBreite = 3840
        PlanEx_Main.BildHöhe = 2160
        Try
            Programm.Ausfuehren(Sub()
                                    Using f As New Form10_Export
                                        f.Show()
                                        Assert.Equal(0, f.HScrollBar2.Value + f.VScrollBar2.Value)
                                    End Using
                                End Sub)
        Finally
            PlanEx_Main.BildBreite = Breite
            PlanEx_Main.BildHöhe = Hoehe
        End Try
    End Sub

    ''' <summary>Bauausprägung 1: ohne Bahnübergang und Kontakte; 2: nur Gleisblöcke, auch ohne Dienstplan.</summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub Bauauspraegung_laesst_Bahnuebergang_Steuerbloecke_und_Kontakte_aus(Art As Integer)
        Dim Anlage = "ExportBau" & Art
        Assert.Single(Exportieren(Anlage, "Form11", Function(t) If(Art = 2, Text.RegularExpressions.Regex.Replace(t, "DienstPlan\w*=[^\n]*\n", ""), t).Replace("BauAuspraegung=0", "BauAuspraegung=" & Art)))
        Assert.Equal(12, Gleise(Assert.Single(Bloecke(Anlage, "Track")), &H364B4C42))
        Assert.Equal(If(Art = 1, 3, 0), Bloecke(Anlage, "Street").Length)
        Assert.DoesNotContain(File.ReadAllLines(Path.Combine(Programm.StandIn, Anlage & ".plx")), Function(z) z.StartsWith("Kontakt="))
        ' Ohne Dienstplan zeigt der Master-Kreis eine leere Anmeldung.
        If Art = 2 Then Assert.DoesNotContain(Details("Button4"), Function(z) z.StartsWith("W Anmeldung"))
    End Sub
End Class
