Public Class StartTests
    <Fact>
    Public Sub Start_liest_Gleisstile_Signale_und_Blockparameter()
        Programm.Ausfuehren(Sub() Assert.True(Programm.Hauptfenster.Visible))
        Assert.Equal(PlanEx_Main.Pfad_EEP, Programm.StandIn & "/EEP\")
        ' Gleisstile des Stand-ins und die beim Start kopierten PlanEx-Stile
        Assert.Contains("900", PlanEx_Main.GleisStileId.Select(Function(s) RTrim(s)))
        Assert.Contains("5", PlanEx_Main.GleisStileId.Select(Function(s) RTrim(s)))
        Assert.Contains("PlanEx_Gleis", PlanEx_Main.GleisStile.Select(Function(s) RTrim(s)))
        Assert.True(File.Exists(Programm.StandIn & "/EEP/Gleisstile/Strassen/PlanEx_Strasse.def"))
        ' Signale: die Voreinstellungen aus Parameter.txt wurden gefunden
        Assert.Equal(4, PlanEx_Main.SignaleAnz)
        Assert.Equal("H_Tafel", PlanEx_Main.SigName_KoE)
        Assert.Equal(",", PlanEx_Main.DezTrenn)
    End Sub
End Class
