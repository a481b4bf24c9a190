''' <summary>
''' Tests drive the main window by running its handlers on Programm's UI thread through Ausfuehren,
''' where Programm's timer answers modal forms registered with BeiDialog and logs and closes message
''' boxes into Meldungen. One test reads the reader's command back from a log file, then blanks the
''' reader path to get one hint; the other follows which modules open after Label3.
''' </summary>
Public Class HauptfensterTests
    Private Shared Function Protokoll() As String
        Dim Datei = Environment.GetEnvironmentVariable("PLANEX_STANDIN_LOG")
        ' Polls up to 100 times at 100 ms, about ten seconds, until the log mentions a .pdf; a
        ' missing file yields an empty string.
        For i = 1 To 100
            If File.Exists(Datei) AndAlso File.ReadAllText(Datei).Contains(".pdf") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(Datei), File.ReadAllText(Datei), "")
    End Function

    <Fact>
    Public Sub Handbuch_geht_an_den_Reader_oder_zeigt_den_Hinweis()
        Programm.Ausfuehren(Sub() Programm.Klick(Programm.Hauptfenster, "HandbuchToolStripMenuItem_Click"))
        Dim Reader = PlanEx_Main.Pfad_PDF
        Assert.EndsWith("stubs/bin/pdf-reader", Reader)
        Assert.Contains("pdf-reader " & (PlanEx_Main.Pfad_PlanEx & "PlanExKuAnGes.pdf").Replace("\", "/"), Protokoll())

        ' Cleared so Assert.Single counts only the message from the next click.
        Programm.Meldungen.Clear()
        PlanEx_Main.Pfad_PDF = ""
        Try
            Programm.Ausfuehren(Sub() Programm.Klick(Programm.Hauptfenster, "InfoToolStripMenuItem_Click"))
        Finally
            PlanEx_Main.Pfad_PDF = Reader
        End Try
        Assert.Single(Programm.Meldungen)
        Assert.Contains("Acrobat Reader", Programm.Meldungen(0))
    End Sub
End Class

Public Class ModulKetteTests
    <Fact>
    Public Sub Modul_oeffnet_das_gewuenschte_naechste_und_kehrt_sonst_zurueck()
        Dim Gesehen As New List(Of String)
        Programm.BeiDialog("Form10_Export", Sub(f)
                                                Gesehen.Add(f.Name & ":" & PlanEx_Main.KzWunschForm)
                                                Programm.Klick(f, "Button3_Click") ' zum Automodul
                                            End Sub)
        Programm.BeiDialog("Form12_Automatic", Sub(f)
                                                   Gesehen.Add(f.Name & ":" & PlanEx_Main.KzWunschForm)
                                                   f.Close()
                                               End Sub)
        ' Each handler is used once: the export handler clicks on to the automatic module, whose
        ' handler closes it, so Gesehen lists both in order.
        PlanEx_Main.KzWunschForm = 0
        Programm.Ausfuehren(Sub() Programm.Klick(Programm.Hauptfenster, "Label3_Click"))
        Assert.Equal({"Form10_Export:0", "Form12_Automatic:0"}, Gesehen)
        Assert.Equal(0, PlanEx_Main.KzWunschForm)
        Assert.True(PlanEx_Main.KzAutoForm)
    End Sub
End Class
