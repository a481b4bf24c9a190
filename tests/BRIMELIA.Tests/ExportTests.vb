Imports System.Reflection

''' <summary>Export (Form10_Export): Gleis- und Steuerblöcke, Kontakte, Widerspruchsprüfung.</summary>
Public Class ExportTests
    Private Shared ReadOnly Alle As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>Öffnet den Export wie der Hauptschirm (Bild 3), lädt die Anlage über Datei/Gleisanlage laden und ruft Aktion.</summary>
    Private Shared Sub ImExport(Anlage As String, Aktion As Action(Of Form10_Export))
        Dim Datei = Path.Combine(Programm.StandIn, Anlage & ".plx")
        File.Copy(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "Daten", "ExportTest.plx"), Datei, True)
        If Anlage <> "ExportTest" Then File.WriteAllText(Datei, File.ReadAllText(Datei).Replace("Name=ExportTest", "Name=" & Anlage).Replace("Filter=2", "Filter=1"))
        Programm.BeiDialog("Form10_Export", Sub(f)
                                                 Dim Ex = DirectCast(f, Form10_Export)
                                                 Dim Dlg = Ex.OpenFileDialog1
                                                 Programm.BeiDialog("DialogForm", Sub(d)
                                                                                      CType(GetType(FileDialog).GetField("fileNameComboBox", Alle).GetValue(Dlg), ComboBox).Text = Datei
                                                                                      CType(GetType(FileDialog).GetField("openSaveButton", Alle).GetValue(Dlg), Button).PerformClick()
                                                                                  End Sub)
                                                 Programm.Klick(Ex, "BeendenToolStripMenuItem_Click")
                                                 Aktion(Ex)
                                                 PlanEx_Main.KzWunschForm = 0
                                                 Ex.Close()
                                             End Sub)
        Programm.Ausfuehren(Sub() Programm.Klick(Programm.Hauptfenster, "PictureBox3_Click"))
    End Sub

    <Fact(Skip:="hängt noch unter Mono: Ursache (Dialog oder Schleife im Export) nicht gefunden")>
    Public Sub Generieren_schreibt_Gleis_und_Steuerbloecke_und_Kontakte()
        Dim Gezeigt As New List(Of String)
        Programm.BeiDialog("Form11", Sub(f)
                                        Gezeigt.Add("Form11")
                                        f.Close()
                                    End Sub)
        Programm.Meldungen.Clear()
        ImExport("ExportTest", Sub(Ex) Programm.Klick(Ex, "Button4_Click"))
        Assert.Empty(Programm.Meldungen)
        Assert.Equal({"Form11"}, Gezeigt)
        ' Ein Gleisblock: Kopf (Kennung, Breite, Höhe, Immos, Gleise) und 148 Byte je Gleis;
        ' 7 Zellen: 3 Prellböcke, 2 Geraden, Weiche (4 Gleise), Bogen (3 Gleise), dazu der Bahnübergang.
        Dim Bl6 = File.ReadAllBytes(Programm.StandIn & "/EEP/Blocks/Track_objects_Track/ExportTest/ExportTest_01.bl6")
        Assert.Equal(&H364B4C42, BitConverter.ToInt32(Bl6, 0))
        Assert.Equal(13, BitConverter.ToInt32(Bl6, 16))
        Assert.Equal(20 + 13 * 148, Bl6.Length)
        Dim Bl7 = Directory.GetFiles(Programm.StandIn & "/EEP/Blocks/Track_objects_Street/ExportTest", "*.bl7")
        Assert.NotEmpty(Bl7)
        For Each f In Bl7
            Dim B = File.ReadAllBytes(f)
            Assert.Equal(&H374B4C42, BitConverter.ToInt32(B, 0))
            Assert.Equal(20 + BitConverter.ToInt32(B, 16) * 148, B.Length)
        Next
        Assert.Contains(File.ReadAllLines(PlanEx_Main.Pfad_PlanEx & "Anlagen\ExportTest.plx"), Function(z) z.StartsWith("Kontakt="))
    End Sub
End Class
