' Edits the filter of one DiPla entry, the slot PlanEx_Main.DiPla_Index, in one of three modes:
' feature check boxes (RadioButton1), a separated list in TextBox3 (RadioButton2) or a separated
' list in TextBox4 (RadioButton7). Each check box writes "X" or a space into one position of a
' fixed-width mask string, and the mode buttons enable, lock and clear the boxes through P02 to
' P04. On confirmation Button3_Click validates the masks, turns them into five-character codes or
' splits the text with P05, stores them with reversal, priority and delay, and runs
' P71_DienstplanWiderspruechePruefen. The counters x, y and z are form fields shared between
' methods.
Option Strict Off
Option Explicit On
Public Class Form9
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Instance of PlanEx_Main that is used only to read DiPla_DimFilter, the upper bound of the
	''' copy loop in Button3_Click. Every other access goes through PlanEx_Main directly.
	''' </summary>
	Private P As New PlanEx_Main


	''' <summary>
	''' Form-level loop counters used by Button3_Click, TextBox2_Validating and
	''' P05_IndiFilterRouten. P05 overwrites x and y, and Button3_Click calls it only after its own
	''' loops over these counters have ended.
	''' </summary>
	Dim x, y, z As Short
    Dim a As String
    ''' <summary>
    ''' Holds the number last parsed by TextBox1_Validating or TextBox2_Validating. Because it comes
    ''' from Convert.ToInt16, it is limited to the Short range.
    ''' </summary>
    Dim s As Short
    ''' <summary>
    ''' Declared as Object so that, with Option Strict Off, they can be assigned to ForeColor
    ''' late-bound. Red marks the select-all buttons Button4 to Button6 as usable and gray marks
    ''' them as locked.
    ''' </summary>
    Dim Grau As Object = System.Drawing.Color.Gray, Rot As Object = System.Drawing.Color.Red
    ''' <summary>
    ''' Selection masks with one character per check box, "X" for checked and a space for unchecked:
    ''' Filter_Kate has six positions (CheckBox1 to 6), Filter_Ziel six (7 to 12), Filter_LTyp four
    ''' (13 to 16), Filter_RiUn two (17, 18) and Filter_KuZu two (19, 20). The handlers replace
    ''' single characters with the Mid statement, which never changes the string length, so these
    ''' initial widths must match the box counts.
    ''' </summary>
    Dim Filter_Kate As String = "      "
    Dim Filter_Ziel As String = "      "
    Dim Filter_LTyp As String = "    "
    Dim Filter_RiUn As String = "  "
    Dim Filter_KuZu As String = "  "
    ''' <summary>
    ''' Running number from TextBox2, zero-padded to three digits by TextBox2_Validating.
    ''' Button3_Click treats three spaces or "000" as no number.
    ''' </summary>
    Dim Filter_LFdN As String = "   "
    ''' <summary>
    ''' RichtUmkehr follows RadioButton3 and RadioButton4, and Prioritaet follows RadioButton5 and
    ''' RadioButton6. Both are written to the DiPla arrays only at Fertig in Button3_Click.
    ''' </summary>
    Dim RichtUmkehr, Prioritaet As Boolean
    ''' <summary>
    ''' Delay in seconds. It is set from TextBox1 (0 to 3600) or from PlanEx_Main.WendeVerzAuswahl
    ''' when reversal is chosen, and it is reset to 0 when reversal is turned off.
    ''' </summary>
    Dim Verzoegerung As Short = 0
    ''' <summary>
    ''' True while the feature check boxes are usable. When it is False, Button4 to Button6 only
    ''' beep.
    ''' </summary>
    Dim AuswahlButt As Boolean = True


    ''' <summary>
    ''' Sets the start mode and the reversal options from PlanEx_Main.TempStartGleisSymbol. Setting
    ''' Checked raises CheckedChanged only when the state actually changes. The filter flags and
    ''' text box states below therefore repeat what RadioButton1's handler does, in case that
    ''' handler did not fire because the button was already checked.
    ''' </summary>
    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		RadioButton1.Checked = True
		RadioButton4.Checked = True
		RadioButton6.Checked = True
		PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = True
		PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) = False
		TextBox3.Text = ""
		TextBox3.Enabled = False
        TextBox4.Text = ""
        TextBox4.Enabled = False

        'Drehrichtung konfigurieren
        Select Case PlanEx_Main.TempStartGleisSymbol
            ' Symbol 3: reversal is forced, RadioButton4 is locked and the delay comes from
            ' WendeVerzAuswahl. Checking RadioButton3 also runs its handler, which sets the same
            ' values.
            Case 3  '3-Weg-Weiche
                RadioButton3.Checked = True
                RadioButton3.Enabled = True
                RadioButton4.Enabled = False
                RichtUmkehr = True
                TextBox1.Text = PlanEx_Main.WendeVerzAuswahl.ToString
                Verzoegerung = PlanEx_Main.WendeVerzAuswahl
            ' Symbols 12 to 14 always preset the delay from WendeVerzAuswahl, and reversal is
            ' forced only when TempNachbarKopfGleis is True. In the other branch, RadioButton4 is
            ' already checked from above, so its handler does not run again. The delay therefore
            ' keeps the WendeVerzAuswahl value while RichtUmkehr is False.
            Case 12, 13, 14 'Kopfgleis+ Üb.Gl
                TextBox1.Text = PlanEx_Main.WendeVerzAuswahl.ToString
                Verzoegerung = PlanEx_Main.WendeVerzAuswahl
                If PlanEx_Main.TempNachbarKopfGleis = True Then
                    RadioButton3.Checked = True
                    RadioButton3.Enabled = True
                    RadioButton4.Enabled = False
                    RichtUmkehr = True
                Else
                    RadioButton3.Enabled = False
                    RadioButton4.Checked = True
                    RadioButton4.Enabled = True
                    RichtUmkehr = False
                End If
            ' Any other symbol: reversal is locked out and the delay is 0.
            Case Else
                RadioButton3.Enabled = False
                RadioButton4.Checked = True
                RadioButton4.Enabled = True
                RichtUmkehr = False
                TextBox1.Text = "0"
                Verzoegerung = 0
        End Select
    End Sub

    ''' <summary>
    ''' Returns the dialog to the standard feature mode. The masks are blanked first, then P03
    ''' enables and P04 unchecks all boxes. Each uncheck raises that box's handler, and P04 finally
    ''' sets Filter_RiUn and Filter_KuZu to "XX" even though boxes 17 to 20 are now unchecked. Those
    ''' two groups therefore count as both options until one of their boxes changes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Grundstellung
        Filter_Kate = "      "
        Filter_Ziel = "      "
        Filter_LTyp = "    "
        Filter_RiUn = "  "
        Filter_KuZu = "  "
        Filter_LFdN = "   "
        RichtUmkehr = False
        Prioritaet = False
        Verzoegerung = 0

        P03_CheckBoxenOeffnen()
        P04_CheckBoxenLoeschen()


        ' The flags are set directly because checking RadioButton1 below raises no event when it
        ' is already checked.
        PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = True
        PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) = False

        TextBox2.Text = "" : TextBox2.Enabled = True
        TextBox3.Text = "" : TextBox3.Enabled = False
        TextBox4.Text = "" : TextBox4.Enabled = False
        TextBox1.Text = ""

        RadioButton1.Checked = True
        ' RadioButton3 itself is not reset, so RichtUmkehr, which was cleared above, is restored
        ' when RadioButton3 is still checked. The delay stays 0 and TextBox1 stays empty.
        If RadioButton3.Checked = True Then RichtUmkehr = True
        RadioButton6.Checked = True

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Leaves without storing a filter. It clears DiPla_StartZiel_OK and writes 255 into the start
    ''' track and into all eight target-track slots (0 to 7) of the current index before closing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '--------------------------------------------------------------------------
        'Aktion: Dialog ohne Eintrag abbrechen
        '--------------------------------------------------------------------------
        '	  Letzte Änderung: 14.02.04
        '--------------------------------------------------------------------------
        'Programmänderung: 02.03.2017
        'Dienstpläne: bei erneuten Eingaben blieb ein PlanName erhalten

        PlanEx_Main.DiPla_StartZiel_OK = False
        PlanEx_Main.DiPla_StartGleis(PlanEx_Main.DiPla_Index) = 255
        For i As Byte = 0 To 7
            PlanEx_Main.DiPla_ZielGleise(PlanEx_Main.DiPla_Index, i) = 255
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Confirms the dialog. In standard mode it either builds one train identifier with a running
    ''' number or expands the masks into five-character codes. In the list modes, or after a valid
    ''' running number, it jumps to Filter_Routen. Every successful path ends at Fertig. Any
    ''' validation failure shows a message and returns with the form still open, before anything is
    ''' written to PlanEx_Main.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '--------------------------------------------------------------------------
        'Aktion: Dialog bestätigt beenden
        '--------------------------------------------------------------------------
        '	  Letzte Änderung: 04.03.17
        '--------------------------------------------------------------------------

        Dim KzFehl As Boolean
        ' Five spaces, so that P01_PruefLfdNr can replace one character per group with the Mid
        ' statement.
        Dim ZugIdent As String = "     "
        Dim h, i As Short
        Dim KurzZug As Char

        ' StandFilter is False in the TextBox3 and TextBox4 modes, which have no feature masks to
        ' check.
        If PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = False Then GoTo Filter_Routen
        'hier Standard-Merkmal-Abfrage

        'lfd.Nr
        '------
        If Filter_LFdN <> "   " And Filter_LFdN <> "000" Then
            ' A running number needs exactly one choice in each of the five groups. On success,
            ' P01 returns those choices as one character each in ZugIdent.
            P01_PruefLfdNr(KzFehl, ZugIdent)
            If KzFehl Then
                Beep()
                MessageBox.Show("Eine laufende Nummer ist nur in Verbindung mit " + _
                    "PlanEx Standard-Merkmalen und einer eindeutigen Zug-Identifikation möglich!", _
                    "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                    MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                ' Both flags are cleared for this index, so the entry is marked as neither a
                ' standard nor a route filter, and Filter_Routen stores ZugIdent plus the number.
                PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = False
                PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) = False
                GoTo Filter_Routen
            End If
        End If

        'Merkmal-Widersprüche prüfen (Qual.Prüfung in Tabelle Start_Ziel_Gleise)
        If Filter_Kate = "      " Then
            ' The checks run in group order and stop at the first empty mask. Filter_RiUn and
            ' Filter_KuZu can only be empty if the user unchecks both of their boxes, because P02
            ' to P04 set them to "XX".
            Beep()
            MessageBox.Show("Es muss mindestens eine Zug-Kategorie ausgewählt sein!", _
               "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
               MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Filter_Ziel = "      " Then
            MessageBox.Show("Es muss mindestens eine Ziel-Richtung ausgewählt sein! ", _
                "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Filter_LTyp = "    " Then
            MessageBox.Show("Es muss mindestens ein Lok-Typ ausgewählt sein! ", _
                "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Filter_RiUn = "  " Then
            MessageBox.Show("Die Richtungs-Unabhängigkeit muss mit Ja, Nein oder Beidem beantwortet sein! ", _
             "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
             MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Filter_KuZu = "  " Then
            MessageBox.Show("Die Kurz-Zug-Eigenschaft muss mit Ja, Nein oder Beidem beantwortet sein! ", _
             "Korrektur erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Error, _
             MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The codes are built from the last group forwards: each stage puts one character in front
        ' of every entry of the previous stage. The entries hold 2 characters in Filt_RiUn, 3 in
        ' Filt_LTyp, 4 in Filt_Ziel and 5 in Filt_Kate.
        Dim Filt_Kate(149) As String
        Dim Filt_Ziel(29) As String
        Dim Filt_LTyp(5) As String
        Dim Filt_RiUn(1) As String
        'Array-Werte löschen
        For x = 0 To 149
            ' Each entry is padded to its full width so that Mid can write into it, and so that an
            ' entry that is still blank marks the end of the list for the next stage.
            Filt_Kate(x) = "     "
        Next
        For x = 0 To 29
            Filt_Ziel(x) = "    "
        Next
        For x = 0 To 5
            Filt_LTyp(x) = "   "
        Next
        For x = 0 To 1
            Filt_RiUn(x) = "  "
        Next

        ' KurzZug becomes "*" when both short-train boxes are checked, otherwise "J" for
        ' CheckBox19 or "N" for CheckBox20. The case with neither box checked was rejected above.
        KurzZug = " "
        If Filter_KuZu = "XX" Then
            KurzZug = "*"
        Else
            For x = 1 To 2
                Select Case x
                    Case 1
                        If Mid(Filter_KuZu, x, 1) = "X" Then KurzZug = "J"
                    Case Else
                        If Mid(Filter_KuZu, x, 1) = "X" Then KurzZug = "N"
                End Select
            Next
        End If

        ' With both direction boxes checked, a single wildcard entry ("*" plus KurzZug) is
        ' written. Otherwise one entry is written per checked box: "J" or "N" followed by KurzZug.
        ' Example: only CheckBox18 checked with KurzZug "*" gives Filt_RiUn(0) = "N*".
        If Filter_RiUn = "XX" Then
            Mid(Filt_RiUn(0), 1, 1) = "*"
            Mid(Filt_RiUn(0), 2, 1) = KurzZug
        Else
            z = 0
            For x = 1 To 2
                Select Case x
                    Case 1
                        If Mid(Filter_RiUn, x, 1) = "X" Then
                            Mid(Filt_RiUn(z), 1, 1) = "J"
                            Mid(Filt_RiUn(z), 2, 1) = KurzZug
                            z = z + 1
                        End If
                    Case Else
                        If Mid(Filter_RiUn, x, 1) = "X" Then
                            Mid(Filt_RiUn(z), 1, 1) = "N"
                            Mid(Filt_RiUn(z), 2, 1) = KurzZug
                            z = z + 1
                        End If
                End Select
            Next
        End If

        ' Selecting all four types collapses them to "*" in front of each direction entry.
        ' Otherwise E, S, T or D for boxes 13 to 16 is combined with every Filt_RiUn entry up to
        ' the first blank one, and z counts the entries written.
        If Filter_LTyp = "XXXX" Then
            For y = 0 To 1
                If Filt_RiUn(y) = "  " Then Exit For
                Mid(Filt_LTyp(y), 1, 1) = "*"
                Mid(Filt_LTyp(y), 2, 2) = Filt_RiUn(y)
            Next
        Else
            z = 0
            For x = 1 To 4
                Select Case x
                    Case 1
                        If Mid(Filter_LTyp, x, 1) = "X" Then
                            For y = 0 To 1
                                If Filt_RiUn(y) = "  " Then Exit For
                                Mid(Filt_LTyp(z), 1, 1) = "E"
                                Mid(Filt_LTyp(z), 2, 2) = Filt_RiUn(y)
                                z = z + 1
                            Next
                        End If
                    Case 2
                        If Mid(Filter_LTyp, x, 1) = "X" Then
                            For y = 0 To 1
                                If Filt_RiUn(y) = "  " Then Exit For
                                Mid(Filt_LTyp(z), 1, 1) = "S"
                                Mid(Filt_LTyp(z), 2, 2) = Filt_RiUn(y)
                                z = z + 1
                            Next
                        End If
                    Case 3
                        If Mid(Filter_LTyp, x, 1) = "X" Then
                            For y = 0 To 1
                                If Filt_RiUn(y) = "  " Then Exit For
                                Mid(Filt_LTyp(z), 1, 1) = "T"
                                Mid(Filt_LTyp(z), 2, 2) = Filt_RiUn(y)
                                z = z + 1
                            Next
                        End If
                    Case Else
                        If Mid(Filter_LTyp, x, 1) = "X" Then
                            For y = 0 To 1
                                If Filt_RiUn(y) = "  " Then Exit For
                                Mid(Filt_LTyp(z), 1, 1) = "D"
                                Mid(Filt_LTyp(z), 2, 2) = Filt_RiUn(y)
                                z = z + 1
                            Next
                        End If
                End Select
            Next
        End If

        ' Same scheme for the target group: "*" when all six boxes are checked, otherwise A to F
        ' for boxes 7 to 12, each combined with every Filt_LTyp entry.
        If Filter_Ziel = "XXXXXX" Then
            For y = 0 To 5
                If Filt_LTyp(y) = "   " Then Exit For
                Mid(Filt_Ziel(y), 1, 1) = "*"
                Mid(Filt_Ziel(y), 2, 3) = Filt_LTyp(y)
            Next
        Else
            z = 0
            For x = 1 To 6
                Select Case x
                    Case 1
                        If Mid(Filter_Ziel, x, 1) = "X" Then
                            For y = 0 To 5
                                If Filt_LTyp(y) = "   " Then Exit For
                                Mid(Filt_Ziel(z), 1, 1) = "A"
                                Mid(Filt_Ziel(z), 2, 3) = Filt_LTyp(y)
                                z = z + 1
                            Next
                        End If
                    Case 2
                        If Mid(Filter_Ziel, x, 1) = "X" Then
                            For y = 0 To 5
                                If Filt_LTyp(y) = "   " Then Exit For
                                Mid(Filt_Ziel(z), 1, 1) = "B"
                                Mid(Filt_Ziel(z), 2, 3) = Filt_LTyp(y)
                                z = z + 1
                            Next
                        End If
                    Case 3
                        If Mid(Filter_Ziel, x, 1) = "X" Then
                            For y = 0 To 5
                                If Filt_LTyp(y) = "   " Then Exit For
                                Mid(Filt_Ziel(z), 1, 1) = "C"
                                Mid(Filt_Ziel(z), 2, 3) = Filt_LTyp(y)
                                z = z + 1
                            Next
                        End If
                    Case 4
                        If Mid(Filter_Ziel, x, 1) = "X" Then
                            For y = 0 To 5
                                If Filt_LTyp(y) = "   " Then Exit For
                                Mid(Filt_Ziel(z), 1, 1) = "D"
                                Mid(Filt_Ziel(z), 2, 3) = Filt_LTyp(y)
                                z = z + 1
                            Next
                        End If
                    Case 5
                        If Mid(Filter_Ziel, x, 1) = "X" Then
                            For y = 0 To 5
                                If Filt_LTyp(y) = "   " Then Exit For
                                Mid(Filt_Ziel(z), 1, 1) = "E"
                                Mid(Filt_Ziel(z), 2, 3) = Filt_LTyp(y)
                                z = z + 1
                            Next
                        End If
                    Case Else
                        If Mid(Filter_Ziel, x, 1) = "X" Then
                            For y = 0 To 5
                                If Filt_LTyp(y) = "   " Then Exit For
                                Mid(Filt_Ziel(z), 1, 1) = "F"
                                Mid(Filt_Ziel(z), 2, 3) = Filt_LTyp(y)
                                z = z + 1
                            Next
                        End If
                End Select
            Next
        End If
        ' Category letters are X, F, S, E, P and G for boxes 1 to 6, or "*" for all six. Example:
        ' CheckBox2 and CheckBox6, all targets, only CheckBox13, both direction boxes and only
        ' CheckBox19. This gives KurzZug "J", Filt_RiUn(0) "*J", Filt_LTyp(0) "E*J", Filt_Ziel(0)
        ' "*E*J" and the codes "F*E*J" and "G*E*J".
        If Filter_Kate = "XXXXXX" Then
            For y = 0 To 29
                If Filt_Ziel(y) = "    " Then Exit For
                Mid(Filt_Kate(y), 1, 1) = "*"
                Mid(Filt_Kate(y), 2, 4) = Filt_Ziel(y)
            Next
        Else
            z = 0
            For x = 1 To 6
                Select Case x
                    Case 1
                        If Mid(Filter_Kate, x, 1) = "X" Then
                            For y = 0 To 29
                                If Filt_Ziel(y) = "    " Then Exit For
                                Mid(Filt_Kate(z), 1, 1) = "X"
                                Mid(Filt_Kate(z), 2, 4) = Filt_Ziel(y)
                                z = z + 1
                            Next
                        End If
                    Case 2
                        If Mid(Filter_Kate, x, 1) = "X" Then
                            For y = 0 To 29
                                If Filt_Ziel(y) = "    " Then Exit For
                                Mid(Filt_Kate(z), 1, 1) = "F"
                                Mid(Filt_Kate(z), 2, 4) = Filt_Ziel(y)
                                z = z + 1
                            Next
                        End If
                    Case 3
                        If Mid(Filter_Kate, x, 1) = "X" Then
                            For y = 0 To 29
                                If Filt_Ziel(y) = "    " Then Exit For
                                Mid(Filt_Kate(z), 1, 1) = "S"
                                Mid(Filt_Kate(z), 2, 4) = Filt_Ziel(y)
                                z = z + 1
                            Next
                        End If
                    Case 4
                        If Mid(Filter_Kate, x, 1) = "X" Then
                            For y = 0 To 29
                                If Filt_Ziel(y) = "    " Then Exit For
                                Mid(Filt_Kate(z), 1, 1) = "E"
                                Mid(Filt_Kate(z), 2, 4) = Filt_Ziel(y)
                                z = z + 1
                            Next
                        End If
                    Case 5
                        If Mid(Filter_Kate, x, 1) = "X" Then
                            For y = 0 To 29
                                If Filt_Ziel(y) = "    " Then Exit For
                                Mid(Filt_Kate(z), 1, 1) = "P"
                                Mid(Filt_Kate(z), 2, 4) = Filt_Ziel(y)
                                z = z + 1
                            Next
                        End If
                    Case Else
                        If Mid(Filter_Kate, x, 1) = "X" Then
                            For y = 0 To 29
                                If Filt_Ziel(y) = "    " Then Exit For
                                Mid(Filt_Kate(z), 1, 1) = "G"
                                Mid(Filt_Kate(z), 2, 4) = Filt_Ziel(y)
                                z = z + 1
                            Next
                        End If
                End Select
            Next
        End If


        '------------------------------------------------------------

        For x = 0 To P.DiPla_DimFilter
            ' Codes are copied until the first blank entry. Slots of DiPla_Filter after the last
            ' code are not written here.
            If Filt_Kate(x) = "     " Then Exit For
            PlanEx_Main.DiPla_Filter(PlanEx_Main.DiPla_Index, x) = Filt_Kate(x)
        Next
        ' Skips Filter_Routen, so the feature codes are not overwritten by a text box split.
        GoTo Fertig


' Reached from the TextBox3 and TextBox4 modes, and after a valid running number.
Filter_Routen:
        '-------------------------------------------------------------
        If Filter_LFdN <> "   " And Filter_LFdN <> "000" Then
            ' Slot 0 receives the five-character ZugIdent followed by the three-digit number.
            ' Example: boxes 2, 8, 13, 17 and 20 with number 7 give "FBEJN007".
            PlanEx_Main.DiPla_Filter(PlanEx_Main.DiPla_Index, 0) = ZugIdent + Filter_LFdN
        Else
            ' RoutenFilter is set True only by RadioButton7, whose list is in TextBox4.
            ' RadioButton2 leaves it False and uses TextBox3.
            If PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) Then
                P05_IndiFilterRouten(TextBox4.Text)
            Else
                P05_IndiFilterRouten(TextBox3.Text)
            End If
        End If

' Reached on every confirmed path, including the list modes and the running-number path.
Fertig:
        PlanEx_Main.DiPla_RichtUmkehr(PlanEx_Main.DiPla_Index) = RichtUmkehr
        PlanEx_Main.DiPla_Prioritaet(PlanEx_Main.DiPla_Index) = Prioritaet
        PlanEx_Main.DiPla_Verzoegerung(PlanEx_Main.DiPla_Index) = Verzoegerung

        '	'Pruefung der Widersprüche in Gleisfilter auslösen
        PlanEx_Main.P71_DienstplanWiderspruechePruefen("E"c, KzFehl)
        ' KzFehl as it stands after P71_DienstplanWiderspruechePruefen decides DiPla_StartZiel_OK.
        ' The dialog closes in both cases.
        If KzFehl = True Then
            PlanEx_Main.DiPla_StartZiel_OK = False
        Else
            PlanEx_Main.DiPla_StartZiel_OK = True
        End If
        Me.Close()

    End Sub

	''' <summary>
	''' Checks all six category boxes. Each change runs that box's handler, which sets its
	''' Filter_Kate position. When the boxes are locked, the button only beeps.
	''' </summary>
	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If AuswahlButt = False Then
            Beep()
        Else
            CheckBox1.Checked = True
            CheckBox2.Checked = True
            CheckBox3.Checked = True
            CheckBox4.Checked = True
            CheckBox5.Checked = True
            CheckBox6.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Same for the six target boxes and Filter_Ziel.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If AuswahlButt = False Then
            Beep()
        Else
            CheckBox7.Checked = True
            CheckBox8.Checked = True
            CheckBox9.Checked = True
            CheckBox10.Checked = True
            CheckBox11.Checked = True
            CheckBox12.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Same for the four type boxes and Filter_LTyp.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If AuswahlButt = False Then
            Beep()
        Else
            CheckBox13.Checked = True
            CheckBox14.Checked = True
            CheckBox15.Checked = True
            CheckBox16.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Each check box handler writes "X" or a space into one fixed position of its mask. Here,
    ''' CheckBox n sets position n of Filter_Kate.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Mid(Filter_Kate, 1, 1) = "X"
        Else
            Mid(Filter_Kate, 1, 1) = " "
        End If

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            Mid(Filter_Kate, 2, 1) = "X"
        Else
            Mid(Filter_Kate, 2, 1) = " "
        End If

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            Mid(Filter_Kate, 3, 1) = "X"
        Else
            Mid(Filter_Kate, 3, 1) = " "
        End If

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            Mid(Filter_Kate, 4, 1) = "X"
        Else
            Mid(Filter_Kate, 4, 1) = " "
        End If

    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            Mid(Filter_Kate, 5, 1) = "X"
        Else
            Mid(Filter_Kate, 5, 1) = " "
        End If

    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            Mid(Filter_Kate, 6, 1) = "X"
        Else
            Mid(Filter_Kate, 6, 1) = " "
        End If

    End Sub

    ''' <summary>
    ''' CheckBox7 to CheckBox12 set positions 1 to 6 of Filter_Ziel, which later become the letters
    ''' A to F.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            Mid(Filter_Ziel, 1, 1) = "X"
        Else
            Mid(Filter_Ziel, 1, 1) = " "
        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            Mid(Filter_Ziel, 2, 1) = "X"
        Else
            Mid(Filter_Ziel, 2, 1) = " "
        End If

    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            Mid(Filter_Ziel, 3, 1) = "X"
        Else
            Mid(Filter_Ziel, 3, 1) = " "
        End If

    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked = True Then
            Mid(Filter_Ziel, 4, 1) = "X"
        Else
            Mid(Filter_Ziel, 4, 1) = " "
        End If
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        If CheckBox11.Checked = True Then
            Mid(Filter_Ziel, 5, 1) = "X"
        Else
            Mid(Filter_Ziel, 5, 1) = " "
        End If
    End Sub

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        If CheckBox12.Checked = True Then
            Mid(Filter_Ziel, 6, 1) = "X"
        Else
            Mid(Filter_Ziel, 6, 1) = " "
        End If
    End Sub

    ''' <summary>
    ''' CheckBox13 to CheckBox16 set positions 1 to 4 of Filter_LTyp, which later become E, S, T and
    ''' D.
    ''' </summary>
    Private Sub CheckBox13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged
        If CheckBox13.Checked = True Then
            Mid(Filter_LTyp, 1, 1) = "X"
        Else
            Mid(Filter_LTyp, 1, 1) = " "
        End If
    End Sub

    Private Sub CheckBox14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox14.CheckedChanged
        If CheckBox14.Checked = True Then
            Mid(Filter_LTyp, 2, 1) = "X"
        Else
            Mid(Filter_LTyp, 2, 1) = " "
        End If

    End Sub

    Private Sub CheckBox15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox15.CheckedChanged
        If CheckBox15.Checked = True Then
            Mid(Filter_LTyp, 3, 1) = "X"
        Else
            Mid(Filter_LTyp, 3, 1) = " "
        End If

    End Sub

    Private Sub CheckBox16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox16.CheckedChanged
        If CheckBox16.Checked = True Then
            Mid(Filter_LTyp, 4, 1) = "X"
        Else
            Mid(Filter_LTyp, 4, 1) = " "
        End If

    End Sub

    ''' <summary>
    ''' CheckBox17 (position 1) leads to "J" and CheckBox18 (position 2) to "N" in the direction
    ''' part of a code.
    ''' </summary>
    Private Sub CheckBox17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox17.CheckedChanged
        If CheckBox17.Checked = True Then
            Mid(Filter_RiUn, 1, 1) = "X"
        Else
            Mid(Filter_RiUn, 1, 1) = " "
        End If


    End Sub

    Private Sub CheckBox18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox18.CheckedChanged
        If CheckBox18.Checked = True Then
            Mid(Filter_RiUn, 2, 1) = "X"
        Else
            Mid(Filter_RiUn, 2, 1) = " "
        End If

    End Sub

    ''' <summary>
    ''' CheckBox19 (position 1) leads to "J" and CheckBox20 (position 2) to "N" as the short-train
    ''' character.
    ''' </summary>
    Private Sub CheckBox19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox19.CheckedChanged
        If CheckBox19.Checked = True Then
            Mid(Filter_KuZu, 1, 1) = "X"
        Else
            Mid(Filter_KuZu, 1, 1) = " "
        End If

    End Sub

    Private Sub CheckBox20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox20.CheckedChanged
        If CheckBox20.Checked = True Then
            Mid(Filter_KuZu, 2, 1) = "X"
        Else
            Mid(Filter_KuZu, 2, 1) = " "
        End If

    End Sub

    ''' <summary>
    ''' Accepts whole numbers from 0 to 3600 as the delay. Convert.ToInt16 throws on non-numeric or
    ''' out-of-Short text, and the Catch turns that into a message. In both error cases, e.Cancel
    ''' keeps the focus in the box and Verzoegerung keeps its old value. Example: "0075" is stored
    ''' as 75 and shown as "75".
    ''' </summary>
    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        Try
            s = Convert.ToInt16(TextBox1.Text)
            If s < 0 Or s > 3600 Then
                MessageBox.Show("Die Verzögerungszeit für die Anmeldung eines Zuges ist" + _
                    " auf 3600 Sekunden (1 Stunde) begrenzt!")
                e.Cancel = True
                Exit Sub
            End If
        Catch
            MessageBox.Show("Bitte geben Sie eine Zahl zwischen 0 und 3600 ein!")
            e.Cancel = True
            Exit Sub
        End Try

        TextBox1.Text = s.ToString("###0")
        Verzoegerung = s
        e.Cancel = False
        TextBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Accepts digits only. Any other character in the first Len(Trim(text)) positions beeps and
    ''' clears both the box and Filter_LFdN. Valid input is zero-padded to three digits, so "7"
    ''' becomes "007". e.Cancel is never set, so the focus can always leave the box.
    ''' </summary>
    Private Sub TextBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        a = "   "
        For x = 1 To Len(Trim(Me.TextBox2.Text))
            If Mid(Me.TextBox2.Text, x, 1) < "0" Or Mid(Me.TextBox2.Text, x, 1) > "9" Then
                Beep()
                Me.TextBox2.Text = ""
                Me.Filter_LFdN = "   "
                GoTo Exit_Validating
            End If
        Next
        If Me.TextBox2.Text <> "" Then
            s = Convert.ToInt16(Trim(Me.TextBox2.Text))
            Me.Filter_LFdN = s.ToString("000")
            Me.TextBox2.Text = Me.Filter_LFdN
        Else
            Me.Filter_LFdN = "   "
        End If
Exit_Validating:
        Me.TextBox2.Refresh()

    End Sub


    ''' <summary>
    ''' Standard feature mode: enables all boxes and colours the select-all buttons red. It also
    ''' checks boxes 17 to 20, so both direction and short-train options start selected and
    ''' Filter_RiUn and Filter_KuZu end up as "XX". Category, target and type boxes keep their
    ''' current state.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            P03_CheckBoxenOeffnen()

            PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = True
            PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) = False

            TextBox2.Text = "" : TextBox2.Enabled = True
            TextBox3.Text = "" : TextBox3.Enabled = False
            TextBox4.Text = "" : TextBox4.Enabled = False

            AuswahlButt = True
            Me.Button4.ForeColor = Rot
            Me.Button5.ForeColor = Rot
            Me.Button6.ForeColor = Rot


            Me.CheckBox17.Enabled = True
            Me.CheckBox18.Enabled = True
            Me.CheckBox19.Enabled = True
            Me.CheckBox20.Enabled = True

            Me.CheckBox17.Checked = True
            Me.CheckBox18.Checked = True
            Me.CheckBox19.Checked = True
            Me.CheckBox20.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' List mode with TextBox3. It locks and unchecks all boxes, which blanks the feature masks
    ''' through their handlers, drops any running number and greys the select-all buttons. With both
    ''' flags False, Button3_Click splits the text of TextBox3.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            P02_CheckBoxenSperren() : P04_CheckBoxenLoeschen()

            PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = False
            PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) = False

            TextBox2.Text = "" : TextBox2.Enabled = False
            Filter_LFdN = "   "
            TextBox3.Text = "" : TextBox3.Enabled = True
            TextBox4.Text = "" : TextBox4.Enabled = False
            AuswahlButt = False
            Me.Button4.ForeColor = Grau
            Me.Button5.ForeColor = Grau
            Me.Button6.ForeColor = Grau
        End If

    End Sub

    ''' <summary>
    ''' Reversal presets the delay from WendeVerzAuswahl, and TextBox1 can still change it
    ''' afterwards.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            RichtUmkehr = True

            TextBox1.Text = PlanEx_Main.WendeVerzAuswahl.ToString
            Verzoegerung = PlanEx_Main.WendeVerzAuswahl
        End If
    End Sub

    ''' <summary>
    ''' Without reversal, the delay is reset to 0.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            RichtUmkehr = False

            TextBox1.Text = "0"
            Verzoegerung = 0
        End If

    End Sub

    ''' <summary>
    ''' RadioButton5 and RadioButton6 both keep Prioritaet in step, so its value matches the checked
    ''' button whichever handler runs last.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            Prioritaet = True
        Else
            Prioritaet = False
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            Prioritaet = False
        Else
            Prioritaet = True
        End If
    End Sub

    ''' <summary>
    ''' List mode with TextBox4, which also sets DiPla_RoutenFilter True. P02 runs on every change
    ''' of this button, including when it is unchecked.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged

        P02_CheckBoxenSperren()
        If RadioButton7.Checked = True Then
            P02_CheckBoxenSperren() : P04_CheckBoxenLoeschen()

            PlanEx_Main.DiPla_StandFilter(PlanEx_Main.DiPla_Index) = False
            PlanEx_Main.DiPla_RoutenFilter(PlanEx_Main.DiPla_Index) = True

            TextBox2.Text = "" : TextBox2.Enabled = False
            TextBox3.Text = "" : TextBox3.Enabled = False
            Filter_LFdN = "   "
            TextBox4.Text = "" : TextBox4.Enabled = True
            AuswahlButt = False
            Me.Button4.ForeColor = Grau
            Me.Button5.ForeColor = Grau
            Me.Button6.ForeColor = Grau
        End If
    End Sub
    ''' <summary>
    ''' Builds ZugIdent from the masks, one character per group at positions 1 to 5, using the
    ''' lookup strings below. KzFehl is set when RadioButton1 is not checked or when any group has
    ''' zero or several boxes checked. It stops at the first failing group, so ZugIdent may be
    ''' partly filled on error, and the caller then does not use it.
    ''' </summary>
    Private Sub P01_PruefLfdNr(ByRef KzFehl As Boolean, ByRef ZugIdent As String)
        '--------------------------------------------------------------------------
        'Aktion: parallel zur Merkmal-Auswahl erfolgt die Zuordnung zu einer
        '	  zugspezifischen lfd.Nr.
        '--------------------------------------------------------------------------
        '	  Letzte Änderung: 09.03.04
        '--------------------------------------------------------------------------

        '4 Abschnitte bilden die Parameter zur Suche (gespeichert):
        'Abschnitt 1 (Pos 1):     Zug-Kategorie, welche zuerst auftritt:
        '	  X:	ICE/TEE	       F:	IC/F-Zug	S: IR/D-Zug
        '	  E:	REa/Eil-Zug    P:	REb/P-Zug	G: Güterzug
        'Abschnitt 2 (Pos 2):     Ziel-Richtung, Erstfund:
        '	  A:	Nord-West	B:	West		C: Süd-West
        '	  D:	Nord-Ost	E:	Ost		F: Süd-Ost
        'Abschnitt 3 (Pos 3)			E: Elektrisch
        '					S: Diesel/Tender (Schlepptender)
        '					T: Dampf/Tender  (Tender)
        '					D: Diesel/Ohne   (ohne Tender)
        'Abschnitt 4 (Pos 4):	J:	Richtungs-Unabhängigkeit: Ja
        '			N:	Richtungs-Unabhängigkeit: Nein


        Dim MK As String = "XFSEPG"  'Merkmal-Kennung laut oben
        ' The box at position n of a group maps to the n-th character of its lookup string.
        Dim PosMK As String = "ABCDEF"
        Dim PosMK3 As String = "ESTD"
        Dim PosMK4 As String = "JN"
        Dim PosMK5 As String = "JN"
        Dim KZ_1, MK1Pruef, AbschPosi As Byte

        KzFehl = False
        If RadioButton1.Checked = False Then
            KzFehl = True
            Exit Sub
        End If

        ' AbschPosi is the write position in ZugIdent, moving one place further for each group.
        AbschPosi = 1

        KZ_1 = 0
        For MK1Pruef = 1 To 6
            If Mid(Filter_Kate, MK1Pruef, 1) = "X" Then
                Mid(ZugIdent, AbschPosi, 1) = Mid(MK, MK1Pruef, 1)
                KZ_1 = KZ_1 + 1
            End If
        Next
        ' KZ_1 counts the checked boxes in the group, and exactly one is required.
        If KZ_1 <> 1 Then
            KzFehl = True : Exit Sub
        End If

        'Ziel-Richtung
        AbschPosi = AbschPosi + 1
        KZ_1 = 0
        For MK1Pruef = 1 To 6
            If Mid(Filter_Ziel, MK1Pruef, 1) = "X" Then
                Mid(ZugIdent, AbschPosi, 1) = Mid(PosMK, MK1Pruef, 1)
                KZ_1 = KZ_1 + 1
            End If
        Next
        If KZ_1 <> 1 Then
            KzFehl = True : Exit Sub
        End If

        'Lok-Typ
        AbschPosi = AbschPosi + 1
        KZ_1 = 0
        For MK1Pruef = 1 To 4
            If Mid(Filter_LTyp, MK1Pruef, 1) = "X" Then
                Mid(ZugIdent, AbschPosi, AbschPosi) = Mid(PosMK3, MK1Pruef, 1)
                KZ_1 = KZ_1 + 1
            End If
        Next
        If KZ_1 <> 1 Then
            KzFehl = True : Exit Sub
        End If

        'Richtungs-Unabhängigkeit
        AbschPosi = AbschPosi + 1
        KZ_1 = 0
        For MK1Pruef = 1 To 2
            If Mid(Filter_RiUn, MK1Pruef, 1) = "X" Then
                ' Direction maps CheckBox17 to "J" and CheckBox18 to "N". The short-train group
                ' below maps CheckBox19 and CheckBox20 the same way.
                Mid(ZugIdent, AbschPosi, 1) = Mid(PosMK4, MK1Pruef, 1)
                KZ_1 = KZ_1 + 1
            End If
        Next
        If KZ_1 <> 1 Then
            KzFehl = True : Exit Sub
        End If

        'Kurz/Zug
        AbschPosi = AbschPosi + 1
        KZ_1 = 0
        For MK1Pruef = 1 To 2
            If Mid(Filter_KuZu, MK1Pruef, 1) = "X" Then
                Mid(ZugIdent, AbschPosi, 1) = Mid(PosMK5, MK1Pruef, 1)
                KZ_1 = KZ_1 + 1
            End If
        Next
        If KZ_1 <> 1 Then
            KzFehl = True : Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Locks all 20 boxes and sets Filter_RiUn and Filter_KuZu to "XX". It is called by the two
    ''' list modes.
    ''' </summary>
    Private Sub P02_CheckBoxenSperren()
        CheckBox1.Enabled = False
        CheckBox2.Enabled = False
        CheckBox3.Enabled = False
        CheckBox4.Enabled = False
        CheckBox5.Enabled = False
        CheckBox6.Enabled = False

        CheckBox7.Enabled = False
        CheckBox8.Enabled = False
        CheckBox9.Enabled = False
        CheckBox10.Enabled = False
        CheckBox11.Enabled = False
        CheckBox12.Enabled = False

        CheckBox13.Enabled = False
        CheckBox14.Enabled = False
        CheckBox15.Enabled = False
        CheckBox16.Enabled = False

        CheckBox17.Enabled = False
        CheckBox18.Enabled = False
        CheckBox19.Enabled = False
        CheckBox20.Enabled = False

        Filter_RiUn = "XX"
        Filter_KuZu = "XX"
    End Sub

    ''' <summary>
    ''' Enables all 20 boxes for Button1 and RadioButton1, and sets the direction and short-train
    ''' masks to "XX" so that both options count as selected.
    ''' </summary>
    Private Sub P03_CheckBoxenOeffnen()
        CheckBox1.Enabled = True
        CheckBox2.Enabled = True
        CheckBox3.Enabled = True
        CheckBox4.Enabled = True
        CheckBox5.Enabled = True
        CheckBox6.Enabled = True

        CheckBox7.Enabled = True
        CheckBox8.Enabled = True
        CheckBox9.Enabled = True
        CheckBox10.Enabled = True
        CheckBox11.Enabled = True
        CheckBox12.Enabled = True

        CheckBox13.Enabled = True
        CheckBox14.Enabled = True
        CheckBox15.Enabled = True
        CheckBox16.Enabled = True

        CheckBox17.Enabled = True
        CheckBox18.Enabled = True
        CheckBox19.Enabled = True
        CheckBox20.Enabled = True

        Filter_RiUn = "XX"
        Filter_KuZu = "XX"

    End Sub

    ''' <summary>
    ''' Unchecks all 20 boxes, and each change runs its handler and blanks its mask position.
    ''' Filter_RiUn and Filter_KuZu are then set back to "XX", so those two groups are never left
    ''' blank after a clear.
    ''' </summary>
    Private Sub P04_CheckBoxenLoeschen()
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False

        CheckBox7.Checked = False
        CheckBox8.Checked = False
        CheckBox9.Checked = False
        CheckBox10.Checked = False
        CheckBox11.Checked = False
        CheckBox12.Checked = False

        CheckBox13.Checked = False
        CheckBox14.Checked = False
        CheckBox15.Checked = False
        CheckBox16.Checked = False

        CheckBox17.Checked = False
        CheckBox18.Checked = False
        CheckBox19.Checked = False
        CheckBox20.Checked = False

        Filter_RiUn = "XX"
        Filter_KuZu = "XX"

    End Sub

    ''' <summary>
    ''' Splits f at every comma or semicolon and writes the pieces to DiPla_Filter slots 0, 1, 2 and
    ''' onwards of the current index. Spaces inside a piece are kept, and only trailing spaces of
    ''' the whole text are ignored. Example: "12,15;20" gives "12", "15" and "20", and "12," gives
    ''' "12" and an empty piece.
    ''' </summary>
    Private Sub P05_IndiFilterRouten(ByRef f As String)
        '-----------------------------------------------------------------------
        'Aktion: Zerlegen eines Ausdrucks in einzelne PErioden
        '-----------------------------------------------------------------------
        '	  Letzte Programmänderung: 09.03.04
        '-----------------------------------------------------------------------

        Dim AusdruckLen As Short
        Dim Perio As String


        ' One position past the trimmed end is visited, and Mid there adds no character to Perio.
        AusdruckLen = Len(RTrim(f)) + 1
        Perio = vbNullString
        y = 0
        For x = 1 To AusdruckLen
            If Mid(f, x, 1) = "," Or Mid(f, x, 1) = ";" Then
                PlanEx_Main.DiPla_Filter(PlanEx_Main.DiPla_Index, y) = Perio
                y = y + 1
                Perio = vbNullString
                GoTo Trennzeichen
            Else
                Perio = Perio + Mid(f, x, 1)
            End If
Trennzeichen:
        Next
        ' The piece after the last separator is stored here, because no separator follows it to
        ' trigger the write inside the loop.
        PlanEx_Main.DiPla_Filter(PlanEx_Main.DiPla_Index, y) = Perio
    End Sub

End Class
