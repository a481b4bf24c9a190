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
        ' Blockparameter aus Einstellungen (nach dem zuletzt gelesenen Winkel): gerades Gleis und seine Anschlüsse
        Dim Laenge = {8048.84F, 4011.84F, 2660.56F}(PlanEx_Main.ParmWinkel)
        Assert.Equal(Laenge, PlanEx_Main.GBlock_Laenge(0, 0, 0))
        Assert.Equal(Laenge, PlanEx_Main.GBlock_Adresse(0, 2, 0))
        Assert.Equal(5, PlanEx_Main.GBlock_Ext_Anf(0, 0, 0))
        Assert.Equal(2, PlanEx_Main.GBlock_Ext_End(0, 0, 0))
    End Sub
End Class
