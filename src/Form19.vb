''' <summary>
''' Helper window: takes a Key_Id, finds the KontaktZiel of the matching Gleis or Meldung, and lists
''' every Kontakt in the layout file that points to it.
''' </summary>
Public Class Form19

    '********************************************
    'Deklaration der Variablen auf Klassensebene*
    '********************************************

    ' P ist das Objekt der Klasse des Hauptformulars.
    Private P As New PlanEx_Main

    'Diese Deklaration ist nur hier nötig.
    'Sie ist dazu vorgesehen, eine festzulegen,
    'welche Anlage geöffnet bzw. gespeichert werden soll
    'Dazu muss die Package-Varible GlAnl_EEPAnlage beim Öffnen der Anlage über die Funktion oeffneAnlage
    'mit dem Namen und Dateityp gefüllt worden sein.

    Dim DSN As String = PlanEx_Main.GlAnl_EEPAnlage

    Dim KeyId As Int16 ' Key_Id als integer deklariert, da auch im Array als Integer angelegt
    Dim FNr As Byte
    Dim KontaktZiel As Int16    'Platz für die Kontakt_ID des gerade überprüften Kontaktes
    ''' <summary>
    ''' Upper bound 10 gives slots 0 to 10. P04 grows all three arrays together, so one index always
    ''' addresses the same contact in each.
    ''' </summary>
    Dim KonTab_PosX(10), KonTab_PosY(10), KonTab_PosG(10) As Single
    ''' <summary>
    ''' Holds both the number of stored contacts and the next free slot.
    ''' </summary>
    Dim KonTab_Index = 0
    Dim KonTab_Dim = 10

    ' Formulardefaults händisch laden
    Private Sub Form19_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Prüfung auf Standardauflösung 1024 * 768
        ' Ist die Bildschirmauflösung größer, erfolgt eine Fensterversetzung, um Fenstermitte auf Mitte zu legen
        PlanEx_Main.DiffBreite = CShort(PlanEx_Main.BildBreite - 1024)
        PlanEx_Main.DiffHöhe = CShort(PlanEx_Main.BildHöhe - 768)
        If PlanEx_Main.DiffBreite > 0 Then
            ' Shifts the window by half the extra resolution, e.g. 1280 x 1024 gives offsets
            ' 256/256 and a location of (528, 328). Only the width is tested.
            Me.Location = New Point(CInt(400 + PlanEx_Main.DiffBreite / 2), CInt(200 + PlanEx_Main.DiffHöhe / 2))
        End If
        ' Builds the columns at once so the list has headers before the first search.
        P01_AnzeigenVorbereiten()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim KzFehler As Boolean

        'Prozedurübersicht:
        'P01: ListView vorbereiten (Spaltenzahl, Header, Ausrichtung)
        'P02: Kontakt-Ziel ermitteln
        '     (Passt Eingabe auf eine der Key-Ident-Nr. von Signalen und Weichen?, INPUT Key_Id,  OUTPUT Kontakt_ID)
        'P03: Im Kontakt_Header nach Vektoren suchen, die auf die Kontakt_ID verweisen und Abstandswerte speichern
        'P06: Ergebnisse der Suche ausgeben


        'Prozeduraufrufe
        'P01 ist bereits aufgerufen worden. Das Hauptformular ist entsprechend vorbereitet.

        'Nach der Prüfung auf Validität der Eingabe, Auslösung der Suchprozedur
        P02_KontaktZielErmitteln(KzFehler)
        ' P03 compares against KontaktZiel, so it must run after P02 has set it.
        P03_KontaktReferenzenSuchen()
        If KzFehler = True Then
            Me.Close()
            Exit Sub
        End If
        P06_ErgebnisAusgabe()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        'Prüfung des Inhalts auf reine Zahleneingabe
        Dim F As Byte
        Dim G As Byte
        G = Len(Trim((TextBox1.Text)))
        For F = 1 To G
            ' Mid is 1-based. Any character outside 0 to 9 clears the entry, shows error 1 and
            ' closes the window.
            If Mid(TextBox1.Text, F, 1) < "0" Or Mid(TextBox1.Text, F, 1) > "9" Then
                TextBox1.Text = ""
                FNr = 1
                ' Fehlernummer anzeigen Prozedur aufrufen
                P99_FehlerAnzeige(FNr)
                GoTo l1
            End If
        Next F
        '' GoTo has no place in a program ;-)
        If RTrim(TextBox1.Text) <> "" Then
            If Not Int16.TryParse(Trim(TextBox1.Text), KeyId) Then
                TextBox1.Text = ""
                FNr = 1
                P99_FehlerAnzeige(FNr)
                GoTo l1
            End If
        End If
        Exit Sub
l1:
        Me.Close()
    End Sub

    Private Sub P01_AnzeigenVorbereiten()
        With ListView1
            ' Clear removes the columns as well as the items, so all four columns are added again.
            .Clear()
            ' The zero-width first column holds the running number from P10, which stays hidden.
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Position X", 90, HorizontalAlignment.Center)
            .Columns.Add("Position Y", 90, HorizontalAlignment.Center)
            .Columns.Add("Pos. in Gleis/Str.", 90, HorizontalAlignment.Center)
        End With
    End Sub

    ' Suche der Kontaktziel-ID für den referenzierenden Kontakt über die benannte Key_Id
    ' Kontaktziel-Id kann nur Return-Wert von Meldung oder Gleis sein. Über diese Top-Level Headers erfolgt die Rücksprungkontrolle
    Private Sub P02_KontaktZielErmitteln(ByRef KzFehler As Boolean)

        Dim A As Int16      'Zwischenspeicher für Prüfvariable auf gültige KeyId
        Dim R As Boolean    'Rücksprungflag, ob die eingegebene KeyId gefunden wurde
        ' Each search opens and reads the whole layout file again from the start.
        Dim xmlr = New Xml.XmlTextReader(DSN)

        R = False           'KeyId wurde noch nicht gefunden
        KzFehler = False    'Positiver Zwischenstand
        'Suchen nach Attribut "Key_Id" in Header "Gleis" bzw. "Meldung"
        While xmlr.Read()
            Select Case xmlr.Name
                Case "Gleis"
                    'Suche des Wertes in Key_Id
                    While xmlr.MoveToNextAttribute()
                        Select Case xmlr.Name
                            Case Is = "Key_Id"
                                A = xmlr.Value
                                If A = KeyId Then
                                    ' R is never reset, so the first KontaktZiel element after a
                                    ' matching header is taken.
                                    R = True
                                End If
                        End Select
                    End While
                Case "Meldung"
                    'Suche des Wertes in Key_Id:
                    While xmlr.MoveToNextAttribute()
                        Select Case xmlr.Name
                            Case Is = "Key_Id"
                                A = xmlr.Value
                                If A = KeyId Then
                                    R = True
                                End If
                        End Select
                    End While
                Case "KontaktZiel"
                    If R = True Then
                        KontaktZiel = xmlr.ReadString
                        Exit While
                    End If
            End Select
        End While
        xmlr.Close()
        If R = False Then
            FNr = 2
            'Fehlernummer 2 ist beschrieben. Prozedur zur Ausgabe aufrufen
            P99_FehlerAnzeige(FNr)
            KzFehler = True
        End If
        'Rücksprung, wenn KontaktZiel ermittelt ist
        Exit Sub
    End Sub

    'Suche nach Positionen, die auf die ermittelte Kontakt_ID verweisen
    Private Sub P03_KontaktReferenzenSuchen()
        Dim Str As String
        Dim fl As Single
        Dim flx As Single
        Dim fly As Single
        Dim flg As Single
        Dim flj As Single
        Dim fll As Single
        Dim xmlr As Xml.XmlTextReader = New Xml.XmlTextReader(DSN)

        KonTab_Index = 0 'Anzahl der Kontakte, die auf KeyId verweisen

        While xmlr.Read()
            Select Case xmlr.Name
                Case "Vektor"
                    While xmlr.MoveToNextAttribute
                        Select Case xmlr.Name
                            Case Is = "x"
                                Str = xmlr.Value
                                ' Umsetzung von Punkt auf Komma 
                                P05_PunktKommaWandlung(Str)
                                flx = Convert.ToSingle(Str) / 100 'Der Quotient 1/100 wandelt von cm in m um.
                            Case Is = "y"
                                Str = xmlr.Value
                                ' Umsetzung von Punkt auf Komma 
                                P05_PunktKommaWandlung(Str)
                                fly = Convert.ToSingle(Str) / 100
                        End Select
                    End While
                    Str = xmlr.ReadString
                    ' Only a vector whose text is "Pos" updates the stored coordinates. Every
                    ' later contact takes the most recent one.
                    If Str = "Pos" Then
                        flj = flx
                        fll = fly
                    End If
                Case "Kontakt"
                    While xmlr.MoveToNextAttribute
                        Select Case xmlr.Name
                            ' Position must come before KontaktZiel in the attribute order.
                            ' Otherwise fl still holds the value of the previous contact.
                            Case Is = "Position"
                                Str = xmlr.Value
                                ' Umsetzung von Punkt auf Komma 
                                P05_PunktKommaWandlung(Str)
                                fl = Convert.ToSingle(Str) / 100
                            Case Is = "KontaktZiel"
                                If KontaktZiel = CShort(xmlr.Value) Then
                                    KonTab_PosX(KonTab_Index) = flj
                                    KonTab_PosY(KonTab_Index) = fll
                                    KonTab_PosG(KonTab_Index) = fl
                                    Call P04_KonTab_Index_Erhoehen()
                                End If
                        End Select
                    End While
            End Select
        End While
        xmlr.Close()
    End Sub

    'Index-Variable + 1 
    Private Sub P04_KonTab_Index_Erhoehen()
        ' Grows by 10 when the last slot is reached. With bound 10, index 9 triggers a resize to
        ' bound 20 before the index moves to 10.
        If KonTab_Index = KonTab_Dim - 1 Then
            KonTab_Dim = KonTab_Dim + 10
            ' Preserve keeps the positions already stored.
            ReDim Preserve KonTab_PosX(KonTab_Dim), KonTab_PosY(KonTab_Dim), KonTab_PosG(KonTab_Dim)
        End If
        KonTab_Index = KonTab_Index + 1
    End Sub

    'Wandlung von Punkt auf Komma
    Private Sub P05_PunktKommaWandlung(ByRef S As String)
        Dim SLen As Byte
        Dim SPtr As Byte
        SLen = Len(S)
        For SPtr = 1 To SLen
            If Mid(S, SPtr, 1) = "." Then
                Mid(S, SPtr, 1) = ","
            End If
        Next SPtr
    End Sub

    'Ausgabe der Ergebnisse an ListView1
    Private Sub P06_ErgebnisAusgabe()
        'Anzahl der Kontakteinträge übergeben
        Dim KaIndex As Byte
        'Prüfung, ob überhaupt ein Kontakt gesetzt is , dessen ID auf das Ziel verweist
        If KonTab_Index = 0 Then
            P01_AnzeigenVorbereiten()
            FNr = 3
            P99_FehlerAnzeige(FNr)
            Exit Sub
        End If
        ' Clears the results of an earlier search so the search can be repeated with a new entry.
        P01_AnzeigenVorbereiten() 'Vorbereitung für die Anzeige, Loeschen der Inhalte (ggf. Zwischenergebnisse) 
        'und wiederholte Eingabe zulassen
        For KaIndex = 0 To KonTab_Index - 1
            ' Running numbers start at 1, and the array index starts at 0.
            P10_ZeileEinfuegen((KaIndex + 1), KonTab_PosX(KaIndex), KonTab_PosY(KaIndex), KonTab_PosG(KaIndex))
        Next KaIndex
    End Sub

    'Einfügen der Zeile mit laufender Nummer und Positionen
    Private Sub P10_ZeileEinfuegen(ByRef z As Byte, ByRef PosX As Single, ByRef PosY As Single, ByRef PosG As Single)
        Dim FormatString As String
        Dim lvitem As ListViewItem
        With Me.ListView1
            lvitem = New ListViewItem(CStr(z))
            ListView1.Columns.Item(1).TextAlign = HorizontalAlignment.Center
            ListView1.Columns.Item(2).TextAlign = HorizontalAlignment.Center
            ListView1.Columns.Item(3).TextAlign = HorizontalAlignment.Center
            ' Gives at least one integer digit and exactly two decimals, e.g. 12.5 becomes "12.50"
            ' with the culture's decimal separator.
            FormatString = "####0.00"
            lvitem.SubItems.Add(PosX.ToString(FormatString))
            lvitem.SubItems.Add(PosY.ToString(FormatString))
            lvitem.SubItems.Add(PosG.ToString(FormatString))
            .Items.Add(lvitem)
        End With
    End Sub

    ' Fehlernummer übergeben. Primitiver Case-Check zur Definition der FehlerAusgabe
    Private Sub P99_FehlerAnzeige(ByRef FNr As Byte)

        Dim FTxt As String
        Select Case FNr
            Case 1
                FTxt = "Ungültige Eingabe"
            Case 2
                FTxt = "In der EEP-Anlage befindet sich keine Weiche/Straße mit der gesuchten Key-Ident-Nummer!"
            Case 3
                FTxt = "Für die benannte Key-Ident-Nr. ist kein Kontakt in der Anlage gesetzt!"
        End Select
        MessageBox.Show(FTxt, "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

End Class
