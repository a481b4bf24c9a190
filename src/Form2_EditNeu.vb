''' <summary>
''' Edits the settings of a track-layout area: on load it hands the form to
''' PlanEx_Main.P22_Form2Grundstellen, fills the track-style list from PlanEx_Main.GleisStile and
''' mirrors the overhead-line flag. Each numeric text box turns its own validation on when entered,
''' and its Validating handler rejects empty, non-numeric or out-of-range input, keeps focus there
''' and writes back a corrected or reformatted value. The OK, default and cancel buttons turn
''' validation off on the same seven boxes so the form can be reset or closed without those checks
''' firing. OK additionally cross-checks each warning threshold against four fifths of its maximum
''' before passing the form to PlanEx_Main.P23_GrundstellungÜbernehmen. Layout state is shared with
''' the rest of the program through PlanEx_Main members, which several handlers read and CheckBox1
''' writes directly.
''' </summary>
Public Class Form2_EditNeu

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.

    End Sub

  Private P As PlanEx_Main = New PlanEx_Main

  Private Sub Form2_EditNeu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    PlanEx_Main.P22_Form2Grundstellen(Me)

    Dim i As Int16
    ComboBox1.BeginUpdate()
    ' The loop bound is inclusive, so GleisStileAnz is the last index rather than a count:
    ' GleisStileAnz = 3 adds four entries. BeginUpdate/EndUpdate keep the list from redrawing
    ' after every Add.
    For i = 0 To PlanEx_Main.GleisStileAnz
      ComboBox1.Items.Add(PlanEx_Main.GleisStile(i))
    Next i
    ComboBox1.EndUpdate()
    ' Vor_GleisId_X must lie between 0 and GleisStileAnz, otherwise setting SelectedIndex throws.
    ComboBox1.SelectedIndex = PlanEx_Main.Vor_GleisId_X
    ComboBox1.Text = PlanEx_Main.GleisStile(PlanEx_Main.Vor_GleisId_X)
    ' Setting Checked raises CheckBox1_CheckedChanged only when the value changes, and that
    ' handler writes the same value back to GlAnl_Oberleitung.
    CheckBox1.Checked = PlanEx_Main.GlAnl_Oberleitung

  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    '--------------------
    'Funktion:  Validiert die Textbox-Eintraege
    'Eingabe:   Neue Daten
    'Rückgabe:  Daten
    '--------------------
    Dim KzFehler As Boolean
    ' P01_Validierung only ever sets KzFehler to True; the local starts as False, so a clean pass
    ' leaves it False.
    P01_Validierung(KzFehler)
    If KzFehler = True Then
      Exit Sub
    End If
    ' With CausesValidation off, closing the form does not run the Validating handlers again, so a
    ' cancel there cannot keep the dialog open. TextBox5 and TextBox9 have no Validating handler
    ' and are left alone.
    TextBox1.CausesValidation = False
    TextBox2.CausesValidation = False
    TextBox3.CausesValidation = False
    TextBox4.CausesValidation = False
    TextBox6.CausesValidation = False
    TextBox7.CausesValidation = False
    TextBox8.CausesValidation = False
    PlanEx_Main.P23_GrundstellungÜbernehmen(Me)
    MessageBox.Show("Anlagen-Bereich ist grundgestellt", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    Me.Close()
  End Sub


  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    '----------------
    'Vorgabe-Werte übernehmen
    '----------------
    PlanEx_Main.P22_Form2Grundstellen(Me)
    ' The default values are not checked by the Validating handlers; each box is checked again
    ' only once the user enters it, because its Enter handler switches validation back on.
    TextBox1.CausesValidation = False
    TextBox2.CausesValidation = False
    TextBox3.CausesValidation = False
    TextBox4.CausesValidation = False
    TextBox6.CausesValidation = False
    TextBox7.CausesValidation = False
    TextBox8.CausesValidation = False
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    '----------------
    'Abbruch: Form verlassen
    '----------------
    TextBox1.CausesValidation = False
    TextBox2.CausesValidation = False
    TextBox3.CausesValidation = False
    TextBox4.CausesValidation = False
    TextBox6.CausesValidation = False
    TextBox7.CausesValidation = False
    TextBox8.CausesValidation = False
    Me.Close()
  End Sub

  Private Sub TextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
    ' Pairs with the buttons that switch validation off: entering a box re-arms its own Validating
    ' handler. The other Enter handlers do the same for their boxes.
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
    '------------------
    'Validiert Name für die Gleisanlage 
    '------------------
    If TextBox1.Text = "" Then
      MessageBox.Show("Bitte legen Sie den Namen für die Gleisanlage (max. 50 Zeichen) fest!")
      ' Cancelling keeps focus in the box until a name is entered or a button switches validation
      ' off.
      e.Cancel = True
    End If
  End Sub

  Private Sub TextBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Enter
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
    '---------------------
    'Validiert max. Länge für das Gleisfenster [m]
    '---------------------
    Dim LaengeMax As Decimal

    If TextBox2.Text = "" Then
      MessageBox.Show("Bitte geben Sie die gewünschte, maximale Länge der Gleisanlage ein!")
      e.Cancel = True
    Else
      Try
        ' Convert.ToDecimal parses with the current culture; any parse or overflow failure lands
        ' in the Catch below.
        LaengeMax = Convert.ToDecimal(Me.TextBox2.Text)
        ' The warning box follows the new maximum even before the range check, e.g. 250 gives
        ' 200.000.
        TextBox6.Text = (LaengeMax / 5 * 4).ToString("###0.000")
        ' Limit is 101 % of GlAnl_LaengeObj. With GlAnl_LaengeObj = 250 the limit is 252.5;
        ' entering 300 resets TextBox2 to Int(252.5) = 252.000 and TextBox6 to 252/5*4 = 201.600,
        ' and focus stays here.
        If Convert.ToDouble(LaengeMax) > Convert.ToDouble(PlanEx_Main.GlAnl_LaengeObj) * 1.01 Then	'101% der Objektlänge
          'Maximalwert darf nicht höher als 101% Objektlänge sein
          MessageBox.Show("Die Länge einer Gleis-Anlage darf den Wert aus Länge eines Gleis-Planungs-Objektes mal 101 nicht überschreiten!")
          e.Cancel = True
          Me.TextBox2.Text = (Int(Convert.ToDouble(PlanEx_Main.GlAnl_LaengeObj) * 1.01)).ToString("###0.000")
          Me.TextBox6.Text = (Int(Convert.ToDouble(PlanEx_Main.GlAnl_LaengeObj) * 1.01) / 5 * 4).ToString("###0.000")
          Exit Sub
        End If
      Catch
        MessageBox.Show("Bitte geben Sie einen numerischen Wert für die max. Länge der Gleisanlage ein!")
        e.Cancel = True
        Exit Sub
      End Try
      ' Only reached for valid input: rewrites the entry with three decimals, e.g. 12 becomes
      ' 12.000, and recalculates the warning value.
      Me.TextBox2.Text = LaengeMax.ToString("###0.000")
      TextBox6.Text = (LaengeMax / 5 * 4).ToString("###0.000")
      e.Cancel = False
    End If
  End Sub
    
  Private Sub TextBox3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Enter
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating
    '------------------
    'Höhe der Gleise relativ zur Anlagenoberfläche
    '------------------
    Dim HAnlntraeger As Decimal

    If TextBox3.Text = "" Then
      MessageBox.Show("Bitte geben Sie die gewünschte Höhe der Gleise, relativ zur Anlagenoberfläche, ein!")
      e.Cancel = True
    Else
      Try
        HAnlntraeger = Convert.ToDecimal(Me.TextBox3.Text)
        ' The range is inclusive: -100 and 1000 pass, anything outside is replaced by the fixed
        ' text "0,60" and focus stays in the box.
        If Convert.ToDouble(HAnlntraeger) < -100 Or Convert.ToDouble(HAnlntraeger) > 1000 Then
          'Gleishöhe nur zwischen -100 und +1000 Meter zulässig
          MessageBox.Show("Die Gleishöhe darf nur zwischen -100,00 und +1000,00 Meter angegeben werden!")
          e.Cancel = True
          Me.TextBox3.Text = "0,60"
          Exit Sub
        End If
      Catch
        MessageBox.Show("Bitte geben Sie einen numerischen Wert für die Höhe der Gleise ein")
        e.Cancel = True
        Exit Sub
      End Try
      ' Valid heights are rewritten with two decimals, unlike the length and width boxes which use
      ' three.
      Me.TextBox3.Text = HAnlntraeger.ToString("###0.00")
      e.Cancel = False
    End If
  End Sub

  Private Sub TextBox4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Enter
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating
    '------------------
    'Länge eines Bahnsteig-Objektes
    '------------------
    Dim LaengeObjekt As Decimal


    If TextBox4.Text = "" Then
      MessageBox.Show("Bitte geben Sie die gewünschte Länge eines Bahnsteig-Objektes ein!")
      e.Cancel = True
    Else
      Try
        LaengeObjekt = Convert.ToDecimal(Me.TextBox4.Text)
        ' Inclusive range 100 to 500; a rejected value is replaced by the fixed text "100,00".
        If Convert.ToDouble(LaengeObjekt) < 100 Or Convert.ToDouble(LaengeObjekt) > 500 Then
          'Bahnsteig-Objekt nur zwischen 100 und 500 Meter zulässig
          MessageBox.Show("Ein Bahnsteig-Objekt darf nicht kürzer als 100 - und nicht länger als 500 Meter sein!")
          e.Cancel = True
          Me.TextBox4.Text = "100,00"
          Exit Sub
        End If
      Catch
        MessageBox.Show("Bitte geben Sie einen numerischen Wert für die Länge eines Bahnsteig-Objektes ein")
        e.Cancel = True
        Exit Sub
      End Try
      ' Uses the VB Format function instead of Decimal.ToString, with the same three-decimal
      ' pattern.
      Me.TextBox4.Text = Format(LaengeObjekt, "###0.000")
      e.Cancel = False
    End If
  End Sub

  Private Sub TextBox6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Enter
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox6_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox6.Validating
    '------------------
    'Warnung für max. Länge in Meterschritten eingeben
    '------------------
    Dim LaengeWarnung As Decimal

    If TextBox6.Text = "" Then
      MessageBox.Show("Bitte geben Sie den Grenzwert ein, ab dem auf den nahenden Maximalwert hingewiesen werden soll!")
      e.Cancel = True
    Else
      Try
        LaengeWarnung = Convert.ToDecimal(Me.TextBox6.Text)
        ' Checked against the stored object length, not against the current TextBox2 value; the
        ' comparison with TextBox2 happens only in P01_Validierung. With GlAnl_LaengeObj = 250 the
        ' limit is 202, so 210 is replaced by Int(202) = 202.000.
        If Convert.ToDouble(LaengeWarnung) > Convert.ToDouble(PlanEx_Main.GlAnl_LaengeObj) * 1.01 / 5 * 4 Then
          'Warnwert darf nicht höher als 4/5 * 101% des "Max. zulässig"-Wertes sein
          MessageBox.Show("Der Grenzwert soll 4/5 des Maximalwertes nicht übersteigen!")
          e.Cancel = True
          Me.TextBox6.Text = (Int(Convert.ToDouble(PlanEx_Main.GlAnl_LaengeObj) * 1.01 / 5 * 4)).ToString("###0.000")
          Exit Sub
        End If
      Catch
        MessageBox.Show("Bitte geben Sie einen numerischen Wert für den Grenzwert ein!")
        e.Cancel = True
        Exit Sub
      End Try
      Me.TextBox6.Text = LaengeWarnung.ToString("###0.000")
      e.Cancel = False
    End If
  End Sub
  Private Sub TextBox7_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Enter
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox7_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox7.Validating
    '-------------------
    'Breiten-Maximalwert
    '-------------------
    Dim BreiteMax As Decimal
    If TextBox7.Text = "" Then
      MessageBox.Show("Bitte geben Sie die gewünschte, maximale Breite der Gleisanlage ein!")
      e.Cancel = True
    Else
      Try
        BreiteMax = Convert.ToDecimal(Me.TextBox7.Text)
        ' As with the length, the warning width is set to four fifths of the new maximum before
        ' the range check, e.g. 100 gives 80.000.
        TextBox8.Text = (BreiteMax / 5 * 4).ToString("###0.000")
        If Convert.ToDouble(BreiteMax) > 454.5 Or Convert.ToDouble(BreiteMax) < 4.5 Then
          'Breite nur zwischen 4,5 und 454,5 Meter zulässig
          MessageBox.Show("Die Breite einer Gleis-Anlage muss zwischen 4,5 und 454,5 Meter festgelegt werden!")
          e.Cancel = True
          ' The reset pair keeps the four-fifths relation: 454.5 * 4 / 5 = 363.6.
          Me.TextBox7.Text = (454.5).ToString("##0.000")
          Me.TextBox8.Text = (363.6).ToString("###0.000")
          Exit Sub
        End If
      Catch
        MessageBox.Show("Bitte geben Sie einen numerischen Wert für die max. Breite der Gleisanlage ein!")
        e.Cancel = True
        Exit Sub
      End Try
      Me.TextBox7.Text = BreiteMax.ToString("##0.000")
      TextBox8.Text = (BreiteMax / 5 * 4).ToString("###0.000")
      e.Cancel = False
    End If
  End Sub

  Private Sub TextBox8_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Enter
    Dim Box As TextBox = CType(sender, TextBox)
    Box.CausesValidation = True
  End Sub
  Private Sub TextBox8_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox8.Validating
    '-------------------
    'Breiten-Grenzwert eingeben
    '-------------------
    Dim BreiteWarnung As Decimal
    If TextBox8.Text = "" Then
      MessageBox.Show("Bitte geben Sie den Grenzwert ein, ab dem auf den nahenden Maximalwert hingewiesen werden soll!")
      e.Cancel = True
    Else
      Try
        BreiteWarnung = Convert.ToDecimal(Me.TextBox8.Text)
        ' Compared with the stored GlAnl_BreiteMax rather than TextBox7; a rejected value is
        ' replaced by the fixed 360.000, while the TextBox7 handler resets to 363.600.
        If BreiteWarnung > PlanEx_Main.GlAnl_BreiteMax / 5 * 4 Then
          'Warnwert darf nicht höher als 4/5 * 100% des "Max. zulässig"-Wertes sein
          MessageBox.Show("Der Grenzwert soll 4/5 des Maximalwertes nicht übersteigen!")
          e.Cancel = True
          Me.TextBox8.Text = (360).ToString("##0.000")
          Exit Sub
        End If
      Catch
        MessageBox.Show("Bitte geben Sie einen numerischen Wert für den Grenzwert ein!")
        e.Cancel = True
        Exit Sub
      End Try
      Me.TextBox8.Text = (BreiteWarnung).ToString("##0.000")
      e.Cancel = False
    End If
  End Sub

  ''' <summary>
  ''' Writes straight into the shared flag on every change, independent of whether the dialog is
  ''' later confirmed with Button1 or left with Button3.
  ''' </summary>
  Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
    If CheckBox1.Checked = True Then
      PlanEx_Main.GlAnl_Oberleitung = True
    Else
      PlanEx_Main.GlAnl_Oberleitung = False
    End If
  End Sub

  Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' Both branches reload TextBox6 from GlAnl_LaengeWarnung, so toggling discards any typed
        ' value. When unchecked the box is disabled, so it cannot take focus and its Validating
        ' handler does not run.
        If CheckBox2.Checked <> True Then
            Me.TextBox6.Text = Format(PlanEx_Main.GlAnl_LaengeWarnung, "###0.000")
            Me.TextBox6.Cursor = Cursors.No
            Me.TextBox6.ReadOnly = True
            Me.TextBox6.Enabled = False
        Else
            Me.TextBox6.Text = Format(PlanEx_Main.GlAnl_LaengeWarnung, "###0.000")
            Me.TextBox6.Cursor = Cursors.Hand
            Me.TextBox6.ReadOnly = False
            Me.TextBox6.Enabled = True
        End If
        Me.TextBox6.Refresh()
  End Sub

  Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
    ' Same pattern as CheckBox2, for the width warning in TextBox8 backed by GlAnl_BreiteWarnung.
    If CheckBox3.Checked <> True Then
            Me.TextBox8.Text = Format(PlanEx_Main.GlAnl_BreiteWarnung, "###0.000")
            Me.TextBox8.Cursor = Cursors.No
            Me.TextBox8.ReadOnly = True
            Me.TextBox8.Enabled = False
    Else
            Me.TextBox8.Text = Format(PlanEx_Main.GlAnl_BreiteWarnung, "###0.000")
            Me.TextBox8.Cursor = Cursors.Hand
            Me.TextBox8.ReadOnly = False
            Me.TextBox8.Enabled = True
    End If
    Me.TextBox8.Refresh()
  End Sub


  Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
    '-------------------------------
    'Form Vorgabe für S-Bahn Gleise berechnen
    '-------------------------------
    If RadioButton2.Checked = True Then
      TextBox5.Text = "80.4884"
      ' Text set from code does not raise Validating, so these values pass the range checks only
      ' when the user enters and leaves the box, or through P01_Validierung on OK.
      TextBox2.Text = (Int(80.4884 * PlanEx_Main.Vor_MaxLaenge)).ToString("####0.000")
      TextBox6.Text = (Int(80.4884 * PlanEx_Main.Vor_MaxLaenge / 5 * 4)).ToString("####0.000")
    End If

  End Sub

  Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    '-------------------------------
    'Form Vorgabe für S-Bahn Gleise berechnen
    '-------------------------------
    If RadioButton1.Checked = True Then
      Me.TextBox5.Text = "40.1184"
      Me.TextBox2.Text = (Int(40.1184 * PlanEx_Main.Vor_MaxLaenge)).ToString("####0.000")
      Me.TextBox6.Text = (Int(40.1184 * PlanEx_Main.Vor_MaxLaenge / 5 * 4)).ToString("####0.000")
    End If

  End Sub

  Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
    '-------------------------------
    'Form Vorgabe für S-Bahn Gleise berechnen
    '-------------------------------
    If RadioButton3.Checked = True Then
      Me.TextBox5.Text = "26.6056"
      Me.TextBox2.Text = (Int(26.6056 * PlanEx_Main.Vor_MaxLaenge)).ToString("####0.000")
      Me.TextBox6.Text = (Int(26.6056 * PlanEx_Main.Vor_MaxLaenge / 5 * 4)).ToString("####0.000")
    End If
  End Sub

  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    Dim Index As Int16
    ' FindString returns the index of the first item that starts with the text, ignoring case, or
    ' -1 when nothing matches; assigning -1 clears the selection.
    Index = CShort(ComboBox1.FindString(Me.TextBox9.Text))
    ComboBox1.SelectedIndex = Index
  End Sub

  ''' <summary>
  ''' Cross-checks the warning thresholds against the maxima currently in the boxes, because the
  ''' per-box handlers compare against stored values only.
  ''' </summary>
  Private Sub P01_Validierung(ByRef KzFehler As Boolean)
    '---------------------------------------------
    ' Funktion: Formular-Felder auf Zulässigkeit prüfen
    '---------------------------------------------
    Dim Wert1 As Decimal
    Dim Wert2 As Decimal
    Dim Antwort As Int16
    Wert1 = Convert.ToDecimal(TextBox2.Text)
    Wert2 = Convert.ToDecimal(TextBox6.Text)
    ' Example: maximum 250 and warning 210; 210 > 200, so TextBox6 is replaced by Int(200) =
    ' 200.000 and the OK click stops.
    If Wert2 > Wert1 / 5 * 4 Then
      'Warnwert darf nicht höher als 4/5 * 100% des "Max. zulässig"-Wertes sein
      MessageBox.Show("Der Grenzwert der Länge soll 4/5 des Maximalwertes nicht übersteigen! ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
      Antwort = Convert.ToInt16(Int(Wert1 / 5 * 4))
      TextBox6.Text = (Antwort).ToString("###0.000")
      KzFehler = True
    Else
      ' The width pair is checked only when the length pair passes, so one click reports at most
      ' one error.
      Wert1 = Convert.ToDecimal(TextBox7.Text)
      Wert2 = Convert.ToDecimal(TextBox8.Text)
      If Wert2 > Wert1 / 5 * 4 Then
        'Warnwert darf nicht höher als 4/5 * 100% des "Max. zulässig"-Wertes sein
        MessageBox.Show("Der Grenzwert der Breite soll 4/5 des Maximalwertes nicht übersteigen! ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        ' Int truncates before the conversion: a maximum of 100.5 gives 80.4 and a corrected
        ' warning of 80.000.
        Antwort = Convert.ToInt16(Int(Wert1 / 5 * 4))
        TextBox8.Text = (Antwort).ToString("###0.000")
        KzFehler = True
      End If
    End If
  End Sub

End Class
