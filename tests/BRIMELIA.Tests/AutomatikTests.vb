Imports System.Xml

''' <summary>
''' Each test drives Form12_Automatic by invoking its button handlers by name, then checks the XML
''' file written next to the loaded layout, whose name gains the suffix _Neu before the extension.
''' </summary>
Public Class AutomatikTests
    ''' <summary>
    ''' Vorbereiten closes any previous instance and stores a new one, and Datei and the tests click
    ''' on whatever form this holds, so Vorbereiten must run before any click in a test.
    ''' </summary>
    Private Shared F As Form12_Automatic

    ''' <summary>Automatik öffnen, die exportierte Beispiel-Anlage laden und die Beispiel-Anlage des Simulators wählen.</summary>
    Private Shared Function Vorbereiten() As String
        Dim EEPAnlage = Programm.StandIn & "/EEP/Anlagen/Beispiel.anl3"
        Programm.Ausfuehren(Sub()
                                If F IsNot Nothing Then F.Close()
                                F = New Form12_Automatic
                                F.Show()
                            End Sub)
        ' The plan is loaded through Button6_Click first and the layout through Button4_Click
        ' second; each call answers the file dialog that its own click opens.
        Datei(F.OpenFileDialog1, PlanEx_Main.Pfad_PlanEx.Replace("\", "/") & "Anlagen/Beispiel.plx", "Button6_Click")
        Datei(F.OpenFileDialog2, EEPAnlage, "Button4_Click")
        ' Cleared after loading so the assertions see only the messages raised by the
        ' Button5_Click generation.
        Programm.Meldungen.Clear()
        ' Example: ".../Anlagen/Beispiel.anl3" gives ".../Anlagen/Beispiel_Neu.anl3"; callers
        ' delete this file first, so its later existence shows that the generation wrote it.
        Return EEPAnlage.Replace(".anl3", "_Neu.anl3")
    End Function

    ''' <summary>Klickt Routine und wählt im Dateidialog Pfad (Monos Dialog: Namensfeld füllen, Öffnen drücken).</summary>
    Private Shared Sub Datei(Dialog As FileDialog, Pfad As String, Routine As String)
        ' The handler is registered before the click that opens the dialog. It reaches the private
        ' name box and open button through the Dialog argument, not through the form passed in.
        Programm.BeiDialog("DialogForm", Sub(d)
                                             ' GetField with the NonPublic and Instance flags
                                             ' looks up private fields declared on FileDialog
                                             ' itself; the lookup depends on the exact field names
                                             ' used on the next two lines.
                                             Dim Feld = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialog)
                                             CType(Feld("fileNameComboBox"), Control).Text = Pfad
                                             CType(Feld("openSaveButton"), Button).PerformClick()
                                         End Sub)
        Programm.Ausfuehren(Sub() Programm.Klick(F, Routine))
    End Sub

    <Fact>
    Public Sub Automatisieren_schreibt_Kontakte_Signale_und_Schaltautos()
        ' Ausrichtung einer vorher geladenen Anlage: das Laden verwirft sie
        Form12_Automatic.Plx_NeuePos_X = 50
        Form12_Automatic.Plx_NeuePos_Y = 30
        Dim NeuDatei = Vorbereiten()
        Assert.Equal("Beispiel", F.TextBox1.Text)
        File.Delete(NeuDatei)
        ' ein leeres Element ohne Attribute in Gleis 1 wird geschlossen weitergegeben
        Dim Quelle = NeuDatei.Replace("_Neu.anl3", ".anl3")
        ' The source layout is edited in place, so the extra element stays for later runs. The
        ' match includes the trailing line feed; if the text is not found, the file is left
        ' unchanged and the Leer check below fails.
        File.WriteAllText(Quelle, File.ReadAllText(Quelle).Replace("5000"" z=""-100.1"">Pos</Vektor>" & vbLf, "5000"" z=""-100.1"">Pos</Vektor><Leer/>" & vbLf))
        Programm.Ausfuehren(Sub() Programm.Klick(F, "Button5_Click"))
        Assert.Empty(Programm.Meldungen)
        Dim Doc As New XmlDocument
        Doc.Load(NeuDatei)
        Assert.NotNull(Doc.SelectSingleNode("//Gleis[@GleisID='1']/Leer"))
        ' No Gleis nested inside another one shows that the empty element was written closed and
        ' did not swallow the tracks after it.
        Assert.Null(Doc.SelectSingleNode("//Gleis//Gleis"))
        Assert.Equal("10000", Doc.SelectSingleNode("//Gleis[@GleisID='1']/Vektor/@x").Value)
        ' Weichen-Gleis 3: zwei Weichenkontakte auf Gleis 2 verweisen auf sein neues Kontakt-Ziel
        Dim Ziel = Doc.SelectSingleNode("//Gleis[@GleisID='3']/KontaktZiel").InnerText
        Assert.Equal(2, Doc.SelectNodes("//Gleis[@GleisID='2']/Kontakt[@KontaktZiel='" & Ziel & "']").Count)
        Assert.Equal("#ICE", Doc.SelectSingleNode("//Gleis[@GleisID='2']/Kontakt/@ZugKennung").Value)
        ' Signal-Kontakt auf Gleis 7: Meldung mit Kontakt-Ziel und Signal
        Dim Meldung = Doc.SelectSingleNode("//Gleis[@GleisID='4']/Meldung")
        Assert.Equal("HP01_Form", Meldung.Attributes("name").Value)
        Assert.NotNull(Meldung.SelectSingleNode("Signal"))
        ' Schaltauto auf dem Steuergleis S1 (GleisID 6)
        Assert.Equal("6", Doc.SelectSingleNode("//Zugverband[@name='#SchaltAuto']/Gleisort/@GleisID").Value)
        ' Gleise neu gestaltet, Versionskontrollen entfernt
        Assert.Equal("5", Doc.SelectSingleNode("//Gleis[@GleisID='1']/@stil").Value)
        Assert.Equal("901", Doc.SelectSingleNode("//Gleis[@GleisID='6']/@stil").Value)
        Assert.Null(Doc.SelectSingleNode("//Gleis[@GleisID='5']"))
        ' ein zweiter Lauf ergibt dasselbe
        Dim Erster = File.ReadAllText(NeuDatei)
        File.Delete(NeuDatei)
        Programm.Ausfuehren(Sub() Programm.Klick(F, "Button5_Click"))
        Assert.Equal(Erster, File.ReadAllText(NeuDatei))
        ' ein leerer zweiter Fuhrpark geht wie <Fuhrpark></Fuhrpark> durch, was ihm folgt, bleibt
        File.WriteAllText(Quelle, File.ReadAllText(Quelle).Replace("</Fuhrpark>", "</Fuhrpark><Fuhrpark FuhrparkID=""2""/>"))
        File.Delete(NeuDatei)
        Programm.Ausfuehren(Sub() Programm.Klick(F, "Button5_Click"))
        Doc.Load(NeuDatei)
        Assert.NotNull(Doc.SelectSingleNode("/sutrackp/Fuhrpark[@FuhrparkID='2']/following-sibling::Options"))
    End Sub

    <Fact>
    Public Sub Versionskontrolle_meldet_Ftext_ueber_Form24()
        ' Item1 is written into the version text, Item2 is the expected Ftext, Item3 says whether
        ' Form24 shows Button2, and Item4 is a fragment of its label.
        For Each Fall In {("/ME/", 1, False, "nicht exportiert"), ("/EX/", 2, True, "Gleis-Blöcke")}
            Dim NeuDatei = Vorbereiten()
            File.Delete(NeuDatei)
            ' Mid overwrites four characters starting at 1-based position 27 without changing the
            ' string length. It runs after Vorbereiten, so it alters the version used by this
            ' run's generation.
            Mid(PlanEx_Main.Anlage_Version, 27, 4) = Fall.Item1
            Mid(PlanEx_Main.Anlage_Version, 51, 2) = "02"
            Dim Text = "", Details = False
            Programm.BeiDialog("Form24", Sub(d)
                                             Text = CType(d, Form24).Label1.Text
                                             Details = CType(d, Form24).Button2.Visible
                                             d.Close()
                                         End Sub)
            Programm.Ausfuehren(Sub() Programm.Klick(F, "Button5_Click"))
            Assert.Equal(Fall.Item2, Form12_Automatic.Ftext)
            Assert.Equal(Fall.Item3, Details)
            Assert.Contains(Fall.Item4, Text)
            Assert.False(File.Exists(NeuDatei))
        Next
    End Sub

    <Fact>
    Public Sub Kontakt_ohne_Ziel_meldet_P18()
        Dim NeuDatei = Vorbereiten()
        File.Delete(NeuDatei)
        ' Entry 1 of the contact target addresses is set to 99; generation must then stop with one
        ' message naming that address and write nothing.
        PlanEx_Main.Tak_ZielAdresse(1) = 99
        Programm.Ausfuehren(Sub() Programm.Klick(F, "Button5_Click"))
        ' Single demands exactly one message; the trailing space keeps, for example, an address
        ' 990 from matching.
        Assert.Contains("Ziel-Adresse 99 ", Programm.Meldungen.Single())
        Assert.False(File.Exists(NeuDatei))
    End Sub
End Class
