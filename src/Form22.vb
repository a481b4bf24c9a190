Public Class Form22

    ' Zeigt Programmname und Version, wie das Programm sie selbst führt.
    Private Sub Form22_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = PlanEx_Main.Pgm_Version
        ' Das Versionsfeld reicht bis zum ersten "/": 15 Zeichen in älteren Dateien (MTS000-V1.0.000),
        ' die ganze Programmversion, sobald dieses Programm die Anlage gespeichert hat (P56).
        Label2.Text = "Anlagen-Version: " & Split(PlanEx_Main.Anlage_Version, "/")(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
