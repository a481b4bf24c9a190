Public Class HauptfensterTests
    Private Shared Function Protokoll() As String
        Dim Datei = Environment.GetEnvironmentVariable("PLANEX_STANDIN_LOG")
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
        Assert.Contains("pdf-reader " & PlanEx_Main.Pfad_PlanEx & "PlanExKuAnGes.pdf", Protokoll())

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
