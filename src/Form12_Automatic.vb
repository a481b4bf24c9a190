' Builds the detail view of the dispatch plan in ListView1 and reads a layout XML file into
' reference values. P02 walks the DiPla plan arrays, which are held outside this part of the
' class. For each plan line it uses P03 and P04 to format the train, reverse, delay, priority,
' target-conflict and switch columns, with P06 turning conflict numbers into two-letter names, and
' P05 to append each row. P01 must run first so that the ten columns exist. P10 streams the XML,
' collects track, key, contact-target, position and route data into the form's fields, and hands
' qualifying tracks to P20, using P11 to turn decimal points into commas before numeric
' conversion.
Imports System.Xml

Partial Public Class Form12_Automatic
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to "Gleis" when a Gleis node is read and cleared at each Gleissystem node; P10 uses it
    ''' to accept a Pos vector only inside a track.
    ''' </summary>
    Dim EEP_XMLObjektName As String     'Name des Objekts zur Bearbeitung
    ''' <summary>
    ''' Taken from the GleissystemID attribute; only the value "1" lets a track position be stored
    ''' in Plx_Pos_X and Plx_Pos_Y.
    ''' </summary>
    Dim EEP_GleisSystemId As String     'Gleissystem
    Dim EEP_GleisId As String           'Gleis zur Bearbeitung
    Dim EEP_KeyId As String
    ''' <summary>
    ''' Only the values "101" and "127" cause P20 to be called for the collected track.
    ''' </summary>
    Dim EEP_Stil As String            'Art und Funktion des Gleis (s. EEPSpeedItemNummer)

    Dim EEP_Vektor As String
    Dim EEP_KontaktZiel As String
    ''' <summary>
    ''' x, y and z hold the attribute text after P11 has replaced decimal points with commas.
    ''' </summary>
    Dim EEP_X As String
    Dim EEP_Y As String
    Dim EEP_Z As String
    ''' <summary>
    ''' Running maxima while P10 reads; P10 adds 1 to each at the end, so afterwards they are one
    ''' above the highest value found (a highest Key_Id of 40 gives 41).
    ''' </summary>
    Dim EEP_KoZiel_High As Short
    Dim EEP_KeyId_High As Short

    Dim Plx_GleisId As String           'Gleis zur Bearbeitung

    ''' <summary>
    ''' Stored divided by 100, so an x of "2500.0" gives 25.
    ''' </summary>
    Dim Plx_Pos_X As Single             'EEP-Bahn-Koordinate des Gleises
    Dim Plx_Pos_Y As Single             '(aus BahnGleisPos.Cat_P)

    ''' <summary>
    ''' Incremented for every node read in P10 and never reset there, so it accumulates over
    ''' repeated calls.
    ''' </summary>
    Dim AnzReads As Long                'Anzahl der XML-Reads pro XML-File

    ''' <summary>
    ''' Set by a RouteIt attribute and raised by any larger RouteId; EEP_RoutenName then has indices
    ''' 0 to this value.
    ''' </summary>
    Dim EEP_RoutenAnz As Byte
    Dim EEP_RoutenName() As String

    Friend WithEvents ListView1 As ListView

    ''' <summary>
    ''' Leert ListView1 und legt die 10 Spalten an, die P05 je Zeile füllt.
    ''' </summary>
    Private Sub P01_DetailAnzeigeVorbereiten()
        With ListView1
            ' Clear removes both items and columns, so the header set is rebuilt on every call and
            ' old rows disappear.
            .Clear()
            .Columns.Add("Nr.", 40, HorizontalAlignment.Center)
            .Columns.Add("Start", 40, HorizontalAlignment.Center)
            .Columns.Add("Ziele", 80, HorizontalAlignment.Center)
            .Columns.Add("Weg", 40, HorizontalAlignment.Center)
            .Columns.Add("Züge", 160, HorizontalAlignment.Left)
            .Columns.Add("Wende", 50, HorizontalAlignment.Center)
            .Columns.Add("Verz.", 50, HorizontalAlignment.Center)
            .Columns.Add("Prio", 40, HorizontalAlignment.Center)
            .Columns.Add("Zielkonflikte", 150, HorizontalAlignment.Left)
            .Columns.Add("Weichen", 200, HorizontalAlignment.Left)
        End With
    End Sub

    Private Sub P02_DetailsAnzeigen()

        Dim N As Short = DiffBreite


        ' N sets how many further train filters P03 appends: below 1 gives 10, 1 to 149 gives 15,
        ' and 150 or more gives 20.
        Dim LenZieleMax As Byte
        If N < 1 Then
            LenZieleMax = 10
        ElseIf N < 150 Then
            LenZieleMax = 15
        Else
            LenZieleMax = 20
        End If

        Dim SpalteZuege As String       'Pl-Listview, Spalte 5
        Dim SpalteWende As String       'Pl-Listview, Spalte 6
        Dim SpalteVerz As String        'Pl-Listview, Spalte 7
        Dim SpaltePrio As String        'Pl-Listview, Spalte 8
        Dim SpalteZielKonflikt As String 'Pl-Listview, Spalte 9
        Dim SpalteWeichen As String     'Pl-Listview, Spalte 10

        P01_DetailAnzeigeVorbereiten()

        ' Each plan line yields one or more rows; a start track of 255 marks the end of the used
        ' entries and ends the whole display. Track numbers become letters via +65, so 0 gives "A"
        ' and 3 gives "D".
        For DiPla As Byte = 0 To DiPla_Index
            If DiPla_StartGleis(DiPla) = 255 Then Exit Sub
            Dim StartGleis As String = Chr(DiPla_StartGleis(DiPla) + 65)
            ' Plan line with a second route: a header row first, then row "1" for the path part
            ' before the 128 marker (mode A) and row "2" for the part after it (mode Z).
            If DiPla_ZweitWeg(DiPla) = True Then
                Dim ZieleGesamt As String = Chr(DiPla_ZielGleise(DiPla, 0) + 65)
                P03_AufbereitenZuegeUmkehrPrio(DiPla, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, LenZieleMax)
                Dim WegZeilenZaehler As Char = Chr(0)
                SpalteZielKonflikt = ""
                SpalteWeichen = ""
                P04_AufbereitenZielKonflikteWeichen("G", DiPla, 0, SpalteZielKonflikt, SpalteWeichen)
                If RTrim(SpalteZielKonflikt) <> "" Then SpalteZielKonflikt &= " (gemeins. WeichenStrassee)"
                P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, SpalteZielKonflikt, SpalteWeichen, DiPla)

                ' Follow-up rows leave start and targets blank so they read as part of the same
                ' plan line; the train, reverse, delay and priority columns get a single space.
                StartGleis = ""
                ZieleGesamt = ""


                ' Chr(49) and Chr(50) are the characters "1" and "2", shown in the Weg column.
                WegZeilenZaehler = Chr(49)
                SpalteZielKonflikt = ""
                SpalteWeichen = ""
                P04_AufbereitenZielKonflikteWeichen("A", DiPla, 0, SpalteZielKonflikt, SpalteWeichen)
                P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, " ", " ", " ", " ", SpalteZielKonflikt, SpalteWeichen, DiPla)
                WegZeilenZaehler = Chr(50)
                SpalteZielKonflikt = ""
                SpalteWeichen = ""
                P04_AufbereitenZielKonflikteWeichen("Z", DiPla, 0, SpalteZielKonflikt, SpalteWeichen)
                P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, " ", " ", " ", " ", SpalteZielKonflikt, SpalteWeichen, DiPla)

            ElseIf DiPla_ZielGleise(DiPla, 1) = 255 Then

                Dim ZieleGesamt As String = Chr(DiPla_ZielGleise(DiPla, 0) + 65)
                Dim WegZeilenZaehler As Char = Chr(49)                              'für jede Dispo-Plan-Zeile: 1. Zeile: Wegziel
                SpalteZielKonflikt = ""
                SpalteWeichen = ""
                P03_AufbereitenZuegeUmkehrPrio(DiPla, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, LenZieleMax)
                P04_AufbereitenZielKonflikteWeichen("A", DiPla, 0, SpalteZielKonflikt, SpalteWeichen)
                P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, SpalteZielKonflikt, SpalteWeichen, DiPla)
            ElseIf DiPla_ZielGleisPlus(DiPla) = True Then

                Dim ZieleGesamt As String = Chr(DiPla_ZielGleise(DiPla, 0) + 65) & "+" & Chr(DiPla_ZielGleise(DiPla, 1) + 65)
                Dim WegZeilenZaehler As Char = Chr(49)                              '1. Zeile: Wegziel
                SpalteZielKonflikt = ""
                Dim SpalteZielKonflikt1 As String = ""
                SpalteWeichen = ""
                P03_AufbereitenZuegeUmkehrPrio(DiPla, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, LenZieleMax)
                P04_AufbereitenZielKonflikteWeichen("A", DiPla, 0, SpalteZielKonflikt, SpalteWeichen)
                P04_AufbereitenZielKonflikteWeichen("A", DiPla, 1, SpalteZielKonflikt1, SpalteWeichen)
                SpalteZielKonflikt &= "," & SpalteZielKonflikt1
                P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, SpalteZielKonflikt, SpalteWeichen, DiPla)
            Else
                Dim ZieleGesamt As String = ""
                Dim WegZeilenZaehler As Char = Chr(49)
                SpalteZielKonflikt = ""
                SpalteWeichen = ""
                P03_AufbereitenZuegeUmkehrPrio(DiPla, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, LenZieleMax)
                P04_AufbereitenZielKonflikteWeichen("G", DiPla, 0, SpalteZielKonflikt, SpalteWeichen)
                If RTrim(SpalteZielKonflikt) <> "" Then SpalteZielKonflikt &= " (gemeins. WeichenStrassee)"
                P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, SpalteZielKonflikt, "siehe Ziel-Zeilen", DiPla)

                StartGleis = ""
                WegZeilenZaehler = Chr(0)
                SpalteZuege = ""
                SpalteWende = ""
                SpalteVerz = ""
                SpaltePrio = ""
                ' At most eight targets (indices 0 to 7) are listed; a value of 255 ends the list
                ' earlier.
                Dim ZielZaehler As Byte = 0
                Do
                    If DiPla_ZielGleise(DiPla, ZielZaehler) = 255 Then Exit Do
                    ZieleGesamt = Chr(DiPla_ZielGleise(DiPla, ZielZaehler) + 65)    '2. - n. Zeile: Al. Zielgleise
                    SpalteZielKonflikt = ""
                    SpalteWeichen = ""
                    P04_AufbereitenZielKonflikteWeichen("A", DiPla, ZielZaehler, SpalteZielKonflikt, SpalteWeichen)
                    P05_AnzeigeZeileAusgeben(StartGleis, ZieleGesamt, WegZeilenZaehler, SpalteZuege, SpalteWende, SpalteVerz, SpaltePrio, SpalteZielKonflikt, SpalteWeichen, DiPla)
                    ZielZaehler += 1
                Loop Until ZielZaehler > 7

            End If
        Next

    End Sub

    Private Sub P03_AufbereitenZuegeUmkehrPrio(ByRef d As Byte, ByRef SpalteZuege As String, ByRef SpalteWende As String, ByRef SpalteVerz As String, ByRef SpaltePrio As String, ByRef AnzElemente As Byte)

        ' Index 0 is always taken, and indices 1 to AnzElemente are appended with commas until an
        ' entry of eight spaces marks the end. That jump skips the " ..." suffix, so " ..."
        ' appears only when every checked slot was filled; three filters with AnzElemente 10 give
        ' "F1,F2,F3".
        SpalteZuege = DiPla_Filter(d, 0)
        For ZugZaehler As Byte = 1 To AnzElemente
            If DiPla_Filter(d, ZugZaehler) = "        " Then GoTo MarkeZuegeOk
            SpalteZuege &= "," & DiPla_Filter(d, ZugZaehler)
        Next
        SpalteZuege &= " ..."
MarkeZuegeOk:
        If DiPla_RichtUmkehr(d) = True Then SpalteWende = "ja" Else SpalteWende = "nein"
        ' The format "###0" prints the delay without thousands separators and with at least one
        ' digit, so 0 shows as "0".
        SpalteVerz = DiPla_Verzoegerung(d).ToString("###0")
        If DiPla_Prioritaet(d) = True Then SpaltePrio = "ja" Else SpaltePrio = "nein"

    End Sub

    Private Sub P04_AufbereitenZielKonflikteWeichen(ByRef KzFunkt As Char, ByRef d As Byte, ByRef z As Byte, ByRef SpalteZielKonflikt As String, ByRef SpalteWeichen As String)

        Dim WeiSpalteTrennZeichen As Char = " "                                     'für Trennung der Einzelweichen-Gruppen (>1 Weiche) in Spalte 10
        Dim WegAnfang As Byte
        Dim WegEnde As Byte

        ' Two flag arrays with indices 0 to 676, all set to "N"; a conflict is listed only while
        ' its flag in both arrays is "N".
        Dim WegVerarbeiten() As Char = New Char(676) {}
        Dim GegenweiFreiPruefen() As Char = New Char(676) {}

        For VWegCpt As Short = 0 To 676
            WegVerarbeiten(VWegCpt) = "N"
            GegenweiFreiPruefen(VWegCpt) = "N"
        Next

        Select Case KzFunkt
            Case "A"            'Weichen der A-Gleisstrassen vorhanden ?
                ' A 999 in slot 0 means no conflicts; otherwise slot 0 starts the list without a
                ' leading comma.
                If DiPla_WeiStraKonflikte(d, z, 0) <> 999 Then
                    If WegVerarbeiten(DiPla_WeiStraKonflikte(d, z, 0)) = "N" And GegenweiFreiPruefen(DiPla_WeiStraKonflikte(d, z, 0)) = "N" Then
                        Dim ZielKonfliktBez As String
                        P06_ZielKonfliktBezeichnung(DiPla_WeiStraKonflikte(d, z, 0), ZielKonfliktBez)
                        SpalteZielKonflikt = ZielKonfliktBez
                    End If
                End If
                ' Slots 1 to 25 are appended with commas; a 999 or a flagged entry leaves the
                ' Select and skips the " ..." suffix, so the suffix appears only when all 25 slots
                ' were used.
                For ZieleKonfCounter As Short = 1 To 25
                    If DiPla_WeiStraKonflikte(d, z, ZieleKonfCounter) = 999 Then Exit Select
                    If WegVerarbeiten(DiPla_WeiStraKonflikte(d, z, ZieleKonfCounter)) = "J" Or GegenweiFreiPruefen(DiPla_WeiStraKonflikte(d, z, ZieleKonfCounter)) = "J" Then Exit Select
                    Dim ZielKonfliktBez As String
                    P06_ZielKonfliktBezeichnung(DiPla_WeiStraKonflikte(d, z, ZieleKonfCounter), ZielKonfliktBez)
                    SpalteZielKonflikt &= "," & ZielKonfliktBez

                Next
                SpalteZielKonflikt &= " ..."

            Case "G"            'gemeinsame Weichenstrassenelemente der A- und Z-Gleisstrasse(n) vorhanden ?

            Case "Z"            'Weichen der Z-Gleisstrassen vorhanden ?

        End Select

        ' Path range: with a second route, the value 128 in DiPla_Weg_X separates the two parts.
        ' Mode Z starts just after the marker and runs to DiPla_DimWeg, and mode A runs from 0 up
        ' to the marker. If Z finds no marker, the For ends at DiPla_DimWeg + 1 and the range is
        ' empty. Other modes get 0 to 0.
        If DiPla_ZweitWeg(d) = True Then
            Select Case KzFunkt
                Case "Z"
                    For WegAnfang = 0 To DiPla_DimWeg
                        If DiPla_Weg_X(d, z, WegAnfang) = 128 Then
                            WegAnfang += 1
                            Exit For
                        End If
                    Next
                    WegEnde = DiPla_DimWeg
                Case "A"
                    WegAnfang = 0
                    For WegEnde = 0 To DiPla_DimWeg
                        If DiPla_Weg_X(d, z, WegEnde) = 128 Then Exit For
                    Next
                Case Else
                    WegAnfang = 0
                    WegEnde = 0
            End Select               'WegAnfang = Start, WegEnde = stop sonst
        Else
            WegAnfang = 0
            WegEnde = DiPla_DimWeg
        End If
        'sofern (nur) B-Weg
        If WegAnfang = 0 And WegEnde = 0 Then
            ' Also reached in mode A when the marker sits at position 0, and without a second
            ' route when DiPla_DimWeg is 0; nothing is added to SpalteWeichen.
            Exit Sub
        End If

        'Weg per Filter durchsuchen
        For WegPos As Short = WegAnfang To WegEnde

            If DiPla_Weg_X(d, z, WegPos) = 255 Then Exit Sub      'Dummy für entfernt (Stop-Schild/Warten/vorb. abgeschl. EEP-Gleisvektor)
            'Weichen
            If DiPla_Weg_V(d, z, WegPos) = "A" And DiPla_Weg_X(d, z, WegPos) < 128 Then
                ' Only entries with V = "A" and X below 128 count as switches. Each adds the
                ' running switch number from GlAnl_LfdWeicheId and W in brackets, the first after
                ' a space and later ones after commas, e.g. " 12(1),15(2)".
                SpalteWeichen &= WeiSpalteTrennZeichen & GlAnl_LfdWeicheId(DiPla_Weg_X(d, z, WegPos), DiPla_Weg_Y(d, z, WegPos)).ToString
                SpalteWeichen &= "(" & DiPla_Weg_W(d, z, WegPos) & ")"
                WeiSpalteTrennZeichen = ","
            End If

        Next



    End Sub

    Private Sub P05_AnzeigeZeileAusgeben(ByRef SpalteStart As String, ByRef SpalteZiele As String, ByRef SpalteWeg As String, ByRef SpalteZuege As String, ByRef SpalteWende As String, ByRef SpalteVerz As String, ByRef SpaltePrio As String, ByRef SpalteZielKonflikt As String, ByRef SpalteWeichen As String, ByRef d As Byte)
        Dim LVItem As ListViewItem
        With ListView1
            ' The row text is the plan index plus one in three digits, so d = 4 shows "005".
            LVItem = New ListViewItem((d + 1).ToString("000"))
            .Columns(8).TextAlign = HorizontalAlignment.Left
            .Columns(9).TextAlign = HorizontalAlignment.Left
            ' The start letter comes from SpalteStart, so follow-up rows of a plan line can leave
            ' it blank.
            LVItem.SubItems.Add(SpalteStart)
            LVItem.SubItems.Add(SpalteZiele)
            LVItem.SubItems.Add(SpalteWeg)
            LVItem.SubItems.Add(SpalteZuege)
            LVItem.SubItems.Add(SpalteWende)
            LVItem.SubItems.Add(SpalteVerz)
            LVItem.SubItems.Add(SpaltePrio)
            LVItem.SubItems.Add(SpalteZielKonflikt)
            LVItem.SubItems.Add(SpalteWeichen)
            .Items.Add(LVItem)
        End With
    End Sub

    Private Sub P06_ZielKonfliktBezeichnung(ByRef ZielKonflikt As Short, ByRef ZielKonfliktBez As String)
        ' Two letters from base 26: 28 gives 1 and 2, so "BC", and 0 gives "AA".
        Dim IBuchstabe As Byte = ZielKonflikt \ 26
        Dim JBuchstabe As Byte = ZielKonflikt Mod 26
        ZielKonfliktBez = Chr(IBuchstabe + 65) & Chr(JBuchstabe + 65)
    End Sub

    Private Sub P10_ReferenzTabellenAufbauen(ByRef DSN As String)

        Dim AnzReps As Byte
        Dim Zaehler As Short

        ' With the resolver set to Nothing, no external resources referenced by the file are
        ' fetched while reading.
        Dim MyXmlTextReader As XmlTextReader = New XmlTextReader(DSN)
        MyXmlTextReader.XmlResolver = Nothing
        Do While MyXmlTextReader.Read      'XmlNodeType.Element
            AnzReads += 1
            ' The node name is the same for start and end tags, so end tags also enter these
            ' cases; the attribute loops simply find nothing there.
            Select Case MyXmlTextReader.Name

                Case "Gleissystem"
                    EEP_XMLObjektName = ""
                    Do While MyXmlTextReader.MoveToNextAttribute     'XmlNodeType.Attribute
                        Select Case MyXmlTextReader.Name
                            Case "GleissystemID"
                                EEP_GleisSystemId = MyXmlTextReader.Value                '4 = Strasse, 1 = Bahn
                        End Select
                    Loop

                Case "Gleis"
                    EEP_XMLObjektName = MyXmlTextReader.Name
                    ' The track collected so far is passed to P20 only if its stil is 101 or 127;
                    ' clearing EEP_Stil right after means each collected track is handed over at
                    ' most once.
                    If EEP_Stil = "101" Or EEP_Stil = "127" Then P20_ReferenzTabellenFuellen()
                    EEP_GleisId = ""
                    EEP_KeyId = ""
                    EEP_Stil = ""
                    Plx_GleisId = ""
                    Do While MyXmlTextReader.MoveToNextAttribute     'XmlNodeType.Attribute
                        Select Case MyXmlTextReader.Name
                            Case "GleisID"
                                EEP_GleisId = MyXmlTextReader.Value
                            Case "stil"
                                EEP_Stil = MyXmlTextReader.Value
                            Case "Key_Id"
                                EEP_KeyId = MyXmlTextReader.Value
                                ' Assigning the string to the Short converts it implicitly;
                                ' non-numeric text raises a conversion error.
                                Zaehler = EEP_KeyId
                                If Zaehler > EEP_KeyId_High Then EEP_KeyId_High = Zaehler
                        End Select
                    Loop

                Case "Meldung"
                    Do While MyXmlTextReader.MoveToNextAttribute     'XmlNodeType.Attribute
                        Select Case MyXmlTextReader.Name
                            Case "Key_Id"
                                EEP_KeyId = MyXmlTextReader.Value
                                Zaehler = EEP_KeyId
                                If Zaehler > EEP_KeyId_High Then EEP_KeyId_High = Zaehler
                        End Select
                    Loop

                Case "KontaktZiel"
                    ' ReadElementString returns the element's text and moves the reader past its
                    ' end tag.
                    EEP_KontaktZiel = CShort(MyXmlTextReader.ReadElementString)
                    If EEP_KontaktZiel > EEP_KoZiel_High Then EEP_KoZiel_High = EEP_KontaktZiel  'in KontaktZiel überprüfen

                Case "Vektor"
                    Do While MyXmlTextReader.MoveToNextAttribute     'XmlNodeType.Attribute
                        Select Case MyXmlTextReader.Name
                            Case "x"
                                EEP_X = MyXmlTextReader.Value
                                ' P11 changes "." to "," in place; Convert.ToSingle below parses
                                ' with the current culture, so under a comma-decimal culture
                                ' "1234.5" becomes "1234,5", which reads as 1234.5, and /100 gives
                                ' 12.345.
                                P11_PunktKommaWandlung("PtoK", EEP_X)
                            Case "y"
                                EEP_Y = MyXmlTextReader.Value
                                P11_PunktKommaWandlung("PtoK", EEP_Y)
                            Case "z"
                                EEP_Z = MyXmlTextReader.Value
                                P11_PunktKommaWandlung("PtoK", EEP_Z)
                        End Select
                    Loop
                    ' ReadString returns the element text naming the vector; only "Pos" inside a
                    ' Gleis stores the position, and its z text becomes Plx_GleisId.
                    EEP_Vektor = MyXmlTextReader.ReadString()
                    If EEP_XMLObjektName = "Gleis" And EEP_Vektor = "Pos" Then
                        Plx_GleisId = EEP_Z
                        If EEP_GleisSystemId = "1" Then 'Bahngleis
                            Plx_Pos_X = Convert.ToSingle(EEP_X) / 100
                            Plx_Pos_Y = Convert.ToSingle(EEP_Y) / 100
                        End If
                    End If

                Case "Options"
                    Do While MyXmlTextReader.MoveToNextAttribute     'XmlNodeType.Attribute
                        ' Attribute names are matched on their first seven characters. RouteIt
                        ' resets the array to its count; RouteId selects the index and enlarges
                        ' the array with Preserve when needed; RouteNa stores the name at the last
                        ' RouteId seen, so it must come after its RouteId.
                        Select Case Mid(MyXmlTextReader.Name, 1, 7)
                            Case "RouteIt"
                                EEP_RoutenAnz = CByte(MyXmlTextReader.Value)
                                ReDim EEP_RoutenName(EEP_RoutenAnz)
                            Case "RouteId"
                                AnzReps = CByte(MyXmlTextReader.Value)
                                If AnzReps > EEP_RoutenAnz Then
                                    EEP_RoutenAnz = AnzReps
                                    ReDim Preserve EEP_RoutenName(EEP_RoutenAnz)
                                End If
                            Case "RouteNa"
                                EEP_RoutenName(AnzReps) = MyXmlTextReader.Value
                        End Select
                    Loop

            End Select
        Loop
        MyXmlTextReader.Close()

        ' A track still pending when the file ends is passed to P20 here.
        If EEP_Stil = "101" Or EEP_Stil = "127" Then P20_ReferenzTabellenFuellen()
        EEP_KoZiel_High += 1    '--- in der Klasse ida_KoZi fehlten Fassungsräume ---
        EEP_KeyId_High += 1     'weil EEP_KeyId in Meldungen keine Verwendung ..

    End Sub

    Private Sub P11_PunktKommaWandlung(ByRef KzFunkt As String, ByRef S As String)

        Dim PosiZaehler As Byte
        ' "PtoK" replaces each "." with ","; any other code replaces each "," with ".". Because S
        ' is ByRef, the caller's string changes, e.g. "12.5" becomes "12,5".
        Select Case KzFunkt
            Case "PtoK"
                For PosiZaehler = 1 To Len(S)
                    If Mid(S, PosiZaehler, 1) = "." Then
                        Mid(S, PosiZaehler, 1) = ","
                    End If
                Next

            Case Else
                For PosiZaehler = 1 To Len(S)
                    If Mid(S, PosiZaehler, 1) = "," Then
                        Mid(S, PosiZaehler, 1) = "."
                    End If
                Next
        End Select

    End Sub

End Class
