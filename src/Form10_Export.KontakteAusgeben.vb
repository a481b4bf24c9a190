' Appends the contact section of an export to the file named by PlanEx_Main.GlAnl_PfadName: one
' fixed-layout line per contact entry, then a single SchAutos line. All data comes from shared
' PlanEx_Main fields and arrays. P92_AdressenSchaltautos fills the six addresses that the SchAutos
' line prints, so it must run before P90_KontakteAusgeben for that line to be current.
' P98_FehlendeKontaktKapazitaet only shows an error box saying the contacts do not fit into a
' control circuit.
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

#Region "Definition Globale Variablen"

#End Region

    Private Sub P90_KontakteAusgeben()
        ' Puts three counts as two digits into fixed slots of Anlage_Version, for example 7
        ' becomes "07" at positions 54 and 55, before the two PlanEx_Main steps below run.
        Mid(PlanEx_Main.Anlage_Version, 54, 2) = PlanEx_Main.AnzBl_Main.ToString("00")
        Mid(PlanEx_Main.Anlage_Version, 57, 2) = PlanEx_Main.AnzBl_SKS.ToString("00")
        Mid(PlanEx_Main.Anlage_Version, 60, 2) = PlanEx_Main.AnzBl_SKR.ToString("00")
        PlanEx_Main.P56_EditTeileAusgeben()
        PlanEx_Main.P66_DienstPlanErgaenzen()
        ' FileMode.Append creates the file if it is missing and otherwise adds to its end.
        Dim Datei As New System.IO.FileStream(PlanEx_Main.GlAnl_PfadName, System.IO.FileMode.Append)
        Dim Schreiber As Object = New System.IO.StreamWriter(Datei)
        ' Template whose placeholders sit at fixed positions, for example the four n of Nr at 12
        ' to 15. Mid overwrites them in place and never changes the length, so a longer value is
        ' cut to its slot: 12345 becomes "1234".
        Dim Zeile As String = "Kontakt=Nr=nnnn,ZielTyp=x,KontTyp=x,ZielNr=nnnn,ZielAdr=nnnn,KontAdrTyp=x,KontAdr=nnnn,AdrInGl=nn.nn,Richt=n,Funkt=x,AOderE=x,Verz=nnnn,Umkehr=x"
        Dim Nr, Pos As Short
        ' Tak_Index is the count of entries, so indexes run 0 to Tak_Index-1; if it is 0, only the
        ' SchAutos line is written.
        For Nr = 0 To PlanEx_Main.Tak_Index - 1
            Mid(Zeile, 12, 4) = Nr.ToString("0000")
            Mid(Zeile, 25, 1) = CStr(PlanEx_Main.Tak_ZielTyp(Nr))
            Mid(Zeile, 35, 1) = CStr(PlanEx_Main.Tak_Typ(Nr))
            Mid(Zeile, 44, 4) = PlanEx_Main.Tak_ZielNr(Nr).ToString("0000")
            Mid(Zeile, 57, 4) = PlanEx_Main.Tak_ZielAdresse(Nr).ToString("0000")
            Mid(Zeile, 73, 1) = CStr(PlanEx_Main.Tak_KontaktAdresseTyp(Nr))
            Mid(Zeile, 83, 4) = PlanEx_Main.Tak_KontaktAdresse(Nr).ToString("0000")
            Mid(Zeile, 96, 5) = PlanEx_Main.Tak_AdrInGleis(Nr).ToString("00.00")
            Mid(Zeile, 108, 1) = PlanEx_Main.Tak_Richtung(Nr).ToString("0")
            Mid(Zeile, 116, 1) = CStr(PlanEx_Main.Tak_Funktion(Nr))
            Mid(Zeile, 125, 1) = CStr(PlanEx_Main.Tak_AnfangOderEnde(Nr))
            Mid(Zeile, 132, 4) = PlanEx_Main.Tak_Verzoegerung(Nr).ToString("0000")
            ' The Boolean is written as J or N.
            If PlanEx_Main.Tak_Umkehr(Nr) Then
                Mid(Zeile, 144, 1) = "J"
            Else
                Mid(Zeile, 144, 1) = "N"
            End If
            For Pos = 145 To Len(Zeile)
                Mid(Zeile, Pos, 1) = " "
            Next
            Zeile = RTrim(Zeile)
            ' Filter and Route are appended only when non-empty, Filter first.
            If PlanEx_Main.Tak_Filter(Nr) <> "" Then Zeile = RTrim(Zeile) & ",Filter=" & PlanEx_Main.Tak_Filter(Nr)
            If PlanEx_Main.Tak_Route(Nr) <> "" Then Zeile = RTrim(Zeile) & ",Route=" & PlanEx_Main.Tak_Route(Nr)
            Schreiber.WriteLine(Zeile)
        Next
        ' Prints the addresses that P92_AdressenSchaltautos stored.
        Zeile = "SchAutos=SKS1=nnnn,SKS2=nnnn,SKR1=nnnn,SKR2=nnnn,SKM1=nnnn,SKM2=nnnn"
        Mid(Zeile, 15, 4) = PlanEx_Main.Log_SKS_AdrSchaAut1.ToString("0000")
        Mid(Zeile, 25, 4) = PlanEx_Main.Log_SKS_AdrSchaAut2.ToString("0000")
        Mid(Zeile, 35, 4) = PlanEx_Main.Log_SKR_AdrSchaAut1.ToString("0000")
        Mid(Zeile, 45, 4) = PlanEx_Main.Log_SKR_AdrSchaAut2.ToString("0000")
        Mid(Zeile, 55, 4) = PlanEx_Main.Log_SKM_AdrSchaAut1.ToString("0000")
        Mid(Zeile, 65, 4) = PlanEx_Main.Log_SKM_AdrSchaAut2.ToString("0000")
        Schreiber.WriteLine(Zeile)
        ' Close flushes the buffered text and closes the FileStream.
        Schreiber.Close()
    End Sub

    Private Sub P92_AdressenSchaltautos()
        ' Each address is looked up in its circuit's table by the stored X,Y position of that
        ' switch automat.
        PlanEx_Main.Log_SKS_AdrSchaAut1 = PlanEx_Main.SteuStr_StrNr_SKS(PlanEx_Main.Log_SKS_SchaAut1_X, PlanEx_Main.Log_SKS_SchaAut1_Y)
        PlanEx_Main.Log_SKS_AdrSchaAut2 = PlanEx_Main.SteuStr_StrNr_SKS(PlanEx_Main.Log_SKS_SchaAut2_X, PlanEx_Main.Log_SKS_SchaAut2_Y)
        PlanEx_Main.Log_SKR_AdrSchaAut1 = PlanEx_Main.SteuStr_StrNr_SKR(PlanEx_Main.Log_SKR_SchaAut1_X, PlanEx_Main.Log_SKR_SchaAut1_Y)
        PlanEx_Main.Log_SKR_AdrSchaAut2 = PlanEx_Main.SteuStr_StrNr_SKR(PlanEx_Main.Log_SKR_SchaAut2_X, PlanEx_Main.Log_SKR_SchaAut2_Y)
        PlanEx_Main.Log_SKM_AdrSchaAut1 = PlanEx_Main.SteuStr_StrNr_SKM(PlanEx_Main.Log_SKM_SchaAut1_X, PlanEx_Main.Log_SKM_SchaAut1_Y)
        PlanEx_Main.Log_SKM_AdrSchaAut2 = PlanEx_Main.SteuStr_StrNr_SKM(PlanEx_Main.Log_SKM_SchaAut2_X, PlanEx_Main.Log_SKM_SchaAut2_Y)
    End Sub

    Private Sub P98_FehlendeKontaktKapazitaet()
        MessageBox.Show("Die Anzahl erforderlicher Kontakte in einem der Steuerkreis (SKS, SKR, SKM) ist derart groß, dass sie nicht im Steuerkreis platziert werden können! Diese Gleisanlage ist deshalb nicht exportierbar! ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
    End Sub

End Class
