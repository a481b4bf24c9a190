' Copies the XML file PlxTemp1.Xml from the TempFile folder to a target file, either a "_Neu" copy
' beside the selected EEP layout or PlxTemp2.Xml. On the way it inserts generated Kontakt, Meldung
' and Signal elements into qualifying Gleis elements. P30_NeueEEPAnlageAufbauen streams the source
' node by node and writes everything straight through, except Gleis elements outside a Kollektor,
' which it holds in the shared Xml_ tables until their end tag arrives. At that point the Tak
' entries that address the track go through P31_KontakteUndSignaleErstellen to builders such as
' P40_WeichenKontaktAufbereiten and P41_SignalUndKontaktAufbereiten, which append marker-delimited
' name/value pairs to Plx_Kontakte. The buffered track is then written, followed by those records
' turned into nested elements, and finally the Gleis end tag.
#Region " Option, Imports "

Option Strict Off
Option Explicit On 

Imports System.Xml
Imports System.Text

#End Region

Partial Public Class Form12_Automatic
    Inherits System.Windows.Forms.Form


#Region " Deklarationen "

    ' --------------------------
    '   Systemdateien: Xml-Version
    ' --------------------------

    Dim HoechsteZugID As Short
    ''' <summary>
    ''' Filled by P70_RoutenNummerErmitteln from a route name and copied into KonParmValue(7); as a
    ''' form field it holds the last number looked up until the next lookup.
    ''' </summary>
    Dim EEP_RoutenNummer As String

    ' ----------------------------
    '   Xml-Datei EEP-Anlage lesen
    ' ----------------------------

    ' ----------------------
    '   Steuerkreise lesen
    ' ----------------------

    Dim KonParmName() As String
    ''' <summary>
    ''' Parallel to KonParmName: index k, from 0 to 28, holds the value written as attribute
    ''' KonParmName(k) of a Kontakt element. The builders overwrite only selected positions, so
    ''' every other position keeps whatever value it already held, including values set for an
    ''' earlier contact.
    ''' </summary>
    Dim KonParmValue() As String
    ''' <summary>
    ''' Name/value arrays for the seven attributes (0 to 6) of a generated Meldung; P41 sets
    ''' positions 0, 1, 2, 3, 5 and 6 and leaves position 4 as it is.
    ''' </summary>
    Dim MelParmName() As String
    Dim MelParmValue() As String
    ''' <summary>
    ''' Name/value arrays for the two attributes of a generated Signal; P41 sets position 0 to the
    ''' fixed "2" and position 1 to the effective distance.
    ''' </summary>
    Dim SigParmName() As String
    Dim SigParmValue() As String

    ' ----------------------------------------
    '   Tabelle für die Plx-Dateien aufbauen 
    ' ----------------------------------------

    Dim Plx_Kontakte() As String
    ''' <summary>
    ''' Plx_Kontakte holds flat pairs, a name or marker followed directly by its value. Plx_KontInd
    ''' is the next free pair; P30 resets it to 0 at the end of each Gleis, so records never carry
    ''' over from one track to the next.
    ''' </summary>
    Dim Plx_KontInd As Short

#End Region


    ' #########################################################################################################################
    '   EEP-Anlage neu anlegen 
    ' #########################################################################################################################

#Region " P30 - Neue EEP-Anlage aufbauen "

    ''' <summary>
    ''' KonInsert is True while a Gleis outside a Kollektor is being collected into the Xml_ tables,
    ''' and KzKollekMerkmal is True between a Kollektor start and end tag; together they decide
    ''' whether a node is written at once or buffered.
    ''' </summary>
    Private Sub P30_NeueEEPAnlageAufbauen(ByRef DSN As String)

        Dim ZielPfad As String = ""
        Dim KonInsert As Boolean = False
        Dim KzKollekMerkmal As Boolean = False
        Dim Anz_Chars As Integer

        Dim Utf_ASCII As New UTF8Encoding
        Dim XmlTextReader1 As XmlTextReader
        Dim XmlTextWriter1 As XmlTextWriter

        Dim i As Short
        Dim KzLeer As Boolean
        Dim NodeTyp As XmlNodeType
        Dim k, Ind2 As Short
        Dim Xml_NodeTyp As Byte
        Dim Zw_EmpfaengerOderErzeuger As Short

        Dim ParmName As String


        ' --------------------------------------------------------------------------------
        '   Zieldatei danach wählen, ob bereits Fahrzeuge in der EEP-Datei vorhanden sind
        ' --------------------------------------------------------------------------------

        If HoechsteZugID = 0 Then

            ' ------------------------------------------------------------------------
            '    die jungfräuliche EEP-Anlage
            ' ------------------------------------------------------------------------

            MessageBox.Show("In der ausgewählten EEP-Anlage befindet sich noch keinerlei Rollmaterial. " &
                            "Für diesen Fall kann PlanEx nicht selbständig die Schaltautos in die Steuerkreise einfügen. " &
                            "Bitte erledigen Sie das manuell in der automatisierten Anlage !",
                            "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            ' ----------------------------
            '   Xml-Zieldatei aufbereiten
            ' ----------------------------

            Anz_Chars = Len(GlAnl_EEPAnlage)

            ' Inserts "_Neu" before the last "." in the path, so "Anlage.anl" becomes
            ' "Anlage_Neu.anl" and the source file is left as it is.
            For k = 1 To Anz_Chars
                ' InStrRev finds the last dot, so only the extension dot gets the suffix even if
                ' folder names contain dots; with no dot at all it returns 0, k never equals 0 and
                ' the path is copied without a suffix.
                If k = InStrRev(GlAnl_EEPAnlage, ".") Then ZielPfad += "_Neu"
                ZielPfad += Mid(GlAnl_EEPAnlage, k, 1)
            Next k

        Else

            ' ------------------------------------------------------------------------
            '    die bereits automatisierte EEP-Anlage anpassen
            ' ------------------------------------------------------------------------

            ZielPfad = Pfad_PlanEx & "TempFile\PlxTemp2.Xml"

        End If


        ' ------------------------------
        '   Dateiwandlung durchführen
        ' ------------------------------

        ' - von der "PlxTemp1.Xml" in die  "PlxTemp2.Xml"

        XmlTextReader1 = New XmlTextReader(Pfad_PlanEx & "TempFile\PlxTemp1.Xml")
        ' Without a resolver the reader does not fetch external DTDs or entities the file may
        ' reference.
        XmlTextReader1.XmlResolver = Nothing
        ' A UTF8Encoding created without arguments writes no byte order mark, so the output starts
        ' directly with the XML declaration written below.
        XmlTextWriter1 = New XmlTextWriter(ZielPfad, Utf_ASCII)

        ' Before the first Read the reader sits on no node, so this only gives KzLeer a starting
        ' value of False.
        KzLeer = XmlTextReader1.IsEmptyElement
        ' AnzReads counts every node returned by Read; attributes are not counted, because they
        ' are visited with MoveToNextAttribute within a single pass.
        AnzReads = 0

        ' ---------------------------------------
        '   hier beginnt der Übersetzungslauf
        ' ---------------------------------------

        XmlTextWriter1.WriteStartDocument()

        Do Until XmlTextReader1.Read = False

            AnzReads = AnzReads + 1
            NodeTyp = XmlTextReader1.NodeType

            ' Only Element, EndElement and Text nodes are handled; whitespace, comments, CDATA,
            ' processing instructions and the source's own XML declaration fall through the Select
            ' and are not copied.
            Select Case NodeTyp

                ' ---------------------------------------------------------
                '   END - Node: hier liegt das EndElement vor
                ' ---------------------------------------------------------

                Case XmlNodeType.EndElement

                    ' --------------------------------------------------------------------------------------------------
                    '  neue Gleis-Stil-Nummer in die Zieldatei einfügen, Sonderfall, falls Kollektorgleis vorliegt
                    '  dann nicht aufsetzen
                    ' --------------------------------------------------------------------------------------------------

                    If XmlTextReader1.Name = "Gleis" And KzKollekMerkmal = False Then

                        ' ------------------------------------
                        '   Gleis-Stil-Nummer einsetzen
                        ' ------------------------------------

                        KonInsert = False
                        ' Drops the records built for the previous track, so only Tak entries that
                        ' match this track end up inside it.
                        Plx_KontInd = 0

                        ' P14_EEPStilNummerSeparieren supplies EEP_Stil; only styles "101" and
                        ' "127" get contacts, and any other track is replayed unchanged.
                        P14_EEPStilNummerSeparieren()

                        If EEP_Stil = "101" Or EEP_Stil = "127" Then

                            ' These calls run while the whole track is still only in the Xml_
                            ' tables, before any of it has been written; the Tak loop below
                            ' compares against Plx_SchaltKreis and Plx_GleisNr as they stand after
                            ' these calls.
                            P15_PlxGleisNummerSeparieren()
                            P21_PlxGLeisNrErmitteln()
                            P53_GleisStilEinsetzen()

                            ' At most one of these runs, chosen by the circuit letter "M", "S" or
                            ' "G"; any other letter runs none of them.
                            If Plx_SchaltKreis = "M" Then P51_WeichenGrundstSKMVeraendern()
                            If Plx_SchaltKreis = "S" Then P52_WeichenGrundstSKSVeraendern()
                            If Plx_SchaltKreis = "G" Then P55_AdressVersatzUndOberleitung()

                            ' ------------------------------------------------------------
                            '  Tak-Tabelle nach Steuerelementen durchsuchen, die vorher
                            '  abgearbeitet werden müssen
                            ' ------------------------------------------------------------

                            For i = 0 To Tak_Index
                                ' The loop bound Tak_Index is inclusive. An entry belongs to this
                                ' track when both its address type and its address equal the
                                ' track's circuit letter and number; each matching entry adds its
                                ' records in table order, and that order becomes the order of the
                                ' generated elements.
                                If Tak_KontaktAdresseTyp(i) = Plx_SchaltKreis And Tak_KontaktAdresse(i) = Plx_GleisNr Then
                                    P31_KontakteUndSignaleErstellen(i)           'erzeugt 'Kontakt' und 'Signal', wie in der Vorlage
                                End If
                            Next i

                            P56_GleisHoeheEinsetzen()
                        End If


                        ' --------------------------------------------------------------------------------------
                        '   Sammel-Tabelle "Xml_Index" ausschreiben: erzeugt die Start-Tags in der Zieldatei
                        ' --------------------------------------------------------------------------------------

                        Ind2 = 0
                        ' Each stored node is followed by a P13_NaechsterTabellenPlatz call that
                        ' moves Xml_Index on, so the last filled entry is Xml_Index - 1.
                        Zw_EmpfaengerOderErzeuger = Xml_Index - 1

                        For i = Ind2 To Zw_EmpfaengerOderErzeuger

                            Xml_NodeTyp = Xml_NodeType(i)

                            Select Case Xml_NodeTyp

                                Case XmlNodeType.Element
                                    XmlTextWriter1.WriteStartElement(Xml_Name(i))
                                    ' The reader reports no EndElement for an element written as
                                    ' <x/>, so an empty element is closed here: right after its
                                    ' start tag when it has no attributes, otherwise after its
                                    ' last attribute in the branch below. Looking at i + 1 works
                                    ' at the table end because the reset at the Gleis start set
                                    ' every type to 0, which is not Attribute.
                                    If Not (Xml_NodeType(i + 1) = XmlNodeType.Attribute) And Xml_KzLeer(i) = True Then
                                        XmlTextWriter1.WriteEndElement()
                                    End If

                                Case XmlNodeType.Attribute

                                    XmlTextWriter1.WriteAttributeString(Xml_Name(i), Xml_Value(i))

                                    ' --------------------------------------------------------------------------------------------
                                    '   H-Bug: Bei leeren Attributen muss ein '/' gesetzt werden
                                    ' --------------------------------------------------------------------------------------------

                                    If Not (Xml_NodeType(i + 1) = XmlNodeType.Attribute) And Xml_KzLeer(i) = True Then
                                        ' Each attribute entry carries the empty flag of its
                                        ' element, so only the last attribute of an empty element
                                        ' triggers the close.
                                        XmlTextWriter1.WriteEndElement()
                                    End If

                                ' --------------------------------------------
                                '   Inhalt eines Node's ausschreiben
                                ' --------------------------------------------

                                Case XmlNodeType.Text

                                    If KonInsert = True And Xml_Name(i - 1) = "KontaktZiel" Then
                                        XmlTextWriter1.WriteString(EEP_KontaktZiel)
                                    Else
                                        XmlTextWriter1.WriteString(Xml_Value(i))
                                    End If

                                ' --------------------------------------------
                                '   EndElement's ausschreiben
                                ' --------------------------------------------

                                Case XmlNodeType.EndElement
                                    ' The end tags of the track's children were buffered as they
                                    ' arrived, but the Gleis's own end tag was not, so the track
                                    ' stays open for the records written below.
                                    XmlTextWriter1.WriteEndElement()

                            End Select
                        Next i

                        ' ----------------------------------------------------------------------------------------
                        '   evtl. verschachtelte Kontakte unterbringen: 
                        '   sollten noch Kontakte im Zieldatei-Format aufgereiht vorliegen, so müssen diese 
                        '   nun aus unserer "Plx_Kontakte"-Tabelle gelesen und an den XmlTextWriter1 
                        '   übergeben werden
                        ' ----------------------------------------------------------------------------------------

                        For i = 0 To Plx_KontInd - 2 Step 2

                            ' Plx_Kontakte is read as pairs at even positions. A marker opens
                            ' Kontakt, Meldung, Signal or KontaktZiel, "*End*" closes the
                            ' innermost open element, and any other name becomes an attribute of
                            ' the element opened last, so attributes must follow their start
                            ' marker before any child is opened.
                            ParmName = Plx_Kontakte(i)

                            If ParmName = "*AnfKon*" Then
                                XmlTextWriter1.WriteStartElement("Kontakt")
                            ElseIf ParmName = "*AnfMel*" Then
                                XmlTextWriter1.WriteStartElement("Meldung")
                            ElseIf ParmName = "*AnfSig*" Then
                                XmlTextWriter1.WriteStartElement("Signal")
                            ElseIf ParmName = "*AnfZie*" Then
                                XmlTextWriter1.WriteStartElement("KontaktZiel")
                                ' The value of the KontaktZiel pair becomes the element's text
                                ' rather than an attribute; the element stays open until the next
                                ' "*End*".
                                XmlTextWriter1.WriteString(Plx_Kontakte(i + 1))
                            ElseIf ParmName = "*End*" Then

                                XmlTextWriter1.WriteEndElement()

                            Else

                                XmlTextWriter1.WriteAttributeString(Plx_Kontakte(i), Plx_Kontakte(i + 1))

                            End If

                        Next i

                        ' Closes the Gleis, so every generated element becomes a trailing child of
                        ' the track. Example: a track with one matching W entry gets its buffered
                        ' children followed by one Kontakt with 29 attributes.
                        XmlTextWriter1.WriteEndElement()

                    Else

                        ' ---------------------------------------------------------
                        '   Ende aller "Gleis"-Unterknoten
                        ' ---------------------------------------------------------

                        If KonInsert = True Then

                            ' Inside a track every end tag is stored instead of written, which
                            ' keeps the nesting intact for the replay.
                            Xml_NodeType(Xml_Index) = XmlTextReader1.NodeType
                            Xml_Name(Xml_Index) = XmlTextReader1.Name
                            Xml_Value(Xml_Index) = XmlTextReader1.Value
                            Xml_KzLeer(Xml_Index) = KzLeer
                            P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)

                        Else

                            ' ---------------------------------------------------------
                            '   wir schreiben das EndElement
                            ' ---------------------------------------------------------

                            XmlTextWriter1.WriteEndElement()

                        End If

                    End If

                    ' --------------------------
                    '    das Ende vom Kollektor
                    ' --------------------------

                    If XmlTextReader1.Name = "Kollektor" Then KzKollekMerkmal = False

                ' ---------------------------------------
                '   Start-Node: erzeugt die akt Start-Tags
                ' ---------------------------------------

                Case XmlNodeType.Element

                    ' IsEmptyElement must be read before MoveToNextAttribute, because once the
                    ' reader sits on an attribute it no longer reports the element's empty state;
                    ' the flag is stored with the element and with each of its attributes.
                    KzLeer = XmlTextReader1.IsEmptyElement

                    ' Gleis elements inside a Kollektor are copied straight through; the flag is
                    ' cleared again when the Kollektor end tag is seen.
                    If XmlTextReader1.Name = "Kollektor" Then KzKollekMerkmal = True

                    If XmlTextReader1.Name = "Gleis" And KzKollekMerkmal = False Then

                        KonInsert = True

                        ' Sets the type of every slot from 0 to Xml_Dim to 0, so no entry left
                        ' from a previous track is taken for an Attribute when the replay looks
                        ' one slot ahead. The loop leaves Xml_Index at Xml_Dim + 1, which is why
                        ' it is set back to 0 afterwards.
                        For Xml_Index = 0 To Xml_Dim
                            Xml_NodeType(Xml_Index) = 0
                        Next Xml_Index

                        Xml_Index = 0

                    End If

                    If KonInsert = True Then

                        ' -----------------------------------
                        '   die Daten per Sammel-Tabelle
                        '   aufbereiten
                        ' -----------------------------------

                        Xml_NodeType(Xml_Index) = XmlTextReader1.NodeType
                        Xml_Name(Xml_Index) = XmlTextReader1.Name
                        Xml_Value(Xml_Index) = XmlTextReader1.Value
                        Xml_KzLeer(Xml_Index) = KzLeer
                        ' The element name is stored first and its attributes follow in document
                        ' order, each in its own slot.
                        P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)

                        Do While XmlTextReader1.MoveToNextAttribute

                            Xml_NodeType(Xml_Index) = XmlTextReader1.NodeType
                            Xml_Name(Xml_Index) = XmlTextReader1.Name
                            Xml_Value(Xml_Index) = XmlTextReader1.Value
                            Xml_KzLeer(Xml_Index) = KzLeer
                            P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)

                        Loop

                    Else

                        ' ----------------------------------------------------------------------
                        '   Wir schreiben hier den Start-Node
                        ' ----------------------------------------------------------------------

                        XmlTextWriter1.WriteStartElement(XmlTextReader1.Name)

                        ' ---------------------------------------------
                        '   Start-Node Attribute nicht übersehen
                        ' ---------------------------------------------

                        Do While XmlTextReader1.MoveToNextAttribute
                            ' Attributes are copied in document order while the writer is still on
                            ' the start tag.
                            XmlTextWriter1.WriteAttributeString(XmlTextReader1.Name, XmlTextReader1.Value)
                        Loop

                        ' Closes an element read as <x/>, since no EndElement node will follow for
                        ' it.
                        If KzLeer Then XmlTextWriter1.WriteEndElement()

                    End If

                ' -----------------------------------------------------------------------
                '   einen Text-Node ausschreiben
                ' -----------------------------------------------------------------------

                Case XmlNodeType.Text

                    If KonInsert = True Then

                        Xml_NodeType(Xml_Index) = XmlTextReader1.NodeType
                        Xml_Name(Xml_Index) = XmlTextReader1.Name
                        Xml_Value(Xml_Index) = XmlTextReader1.Value
                        Xml_KzLeer(Xml_Index) = KzLeer
                        P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)

                    Else

                        ' Value arrives unescaped from the reader, and WriteString escapes
                        ' characters such as & and < again.
                        XmlTextWriter1.WriteString(XmlTextReader1.Value)

                    End If

            End Select
        Loop

        ' Closing the writer also closes any elements still open and flushes the target file.
        XmlTextReader1.Close()
        XmlTextWriter1.Close()

    End Sub

#End Region

#Region " P31 - Kontakte und Signal erstellen "

    ''' <summary>
    ''' Chooses the builder by Tak_Typ: "W" gives a plain contact, "S" with function F, H, O or W
    ''' gives a contact and possibly a Meldung with a Signal, "S" with K or U goes to
    ''' P42_KopfSignalAufbereiten, and "X" goes to P44_SignaleSteuerstrecken. Any other type, or any
    ''' other S function, adds nothing.
    ''' </summary>
    Private Sub P31_KontakteUndSignaleErstellen(ByRef x As Short)

        Select Case Tak_Typ(x)

            Case "W"
                P40_WeichenKontaktAufbereiten(x)

            Case "S"
                If Tak_Funktion(x) = "F" Or Tak_Funktion(x) = "H" Or Tak_Funktion(x) = "O" Or Tak_Funktion(x) = "W" Then
                    P41_SignalUndKontaktAufbereiten(x)
                End If

                If Tak_Funktion(x) = "K" Or Tak_Funktion(x) = "U" Then P42_KopfSignalAufbereiten(x)

            Case "X"

                P44_SignaleSteuerstrecken(x)

        End Select

    End Sub

#End Region
#Region " P40 - Weichenkontakt aufbereiten "

    ''' <summary>
    ''' Builds one Kontakt record for Tak entry x. A filter or route whose third character is "$"
    ''' first loses its first three characters, and this stripped form is written back into the Tak
    ''' table. When the filter's second character is "S", a contact is only built if some ZugTab
    ''' entry starts with "#" plus the stripped name; otherwise the method returns without adding
    ''' anything.
    ''' </summary>
    Private Sub P40_WeichenKontaktAufbereiten(ByRef x As Short)

        Dim ZugKen As String
        Dim Anz_Chars As Short
        Dim i, k As Short
        Dim Kz_Gesetzt As Boolean
        Dim Distanz As Single
        Dim DistanzChar As String

        ' --------------------------------------------------------------
        '   Filter und Route leer ?
        ' --------------------------------------------------------------

        If (Tak_Filter(x) = "" Or Tak_Filter(x) = Nothing) And (Tak_Route(x) = "" Or Tak_Route(x) = Nothing) Then

            ' ----------------------------------------------------------------------
            '  ohne Filter, Route - nur nach Richtung und Verzögerung unterscheiden 
            ' ----------------------------------------------------------------------


        Else

            ' With an empty filter, control moves on to the route check below. A non-empty filter
            ' always leaves this block through a GoTo or Exit Sub, so in that case the route is
            ' used unchanged.
            If Tak_Filter(x) = "" Or Tak_Filter(x) = Nothing Then

                ' -----------------------------------
                ' Filter leer, Route vorhanden 
                ' -----------------------------------

            Else

                ' --------------------------------
                ' Filter enthält einen ZugKenner
                ' --------------------------------

                If Len(RTrim(Tak_Filter(x))) > 2 Then

                    If Mid(Tak_Filter(x), 3, 1) = "$" Then

                        ' Counts the characters after the first three, leaving out trailing
                        ' blanks.
                        Anz_Chars = Len(RTrim(Tak_Filter(x))) - 3

                        If Mid(Tak_Filter(x), 2, 1) = "S" Then GoTo HierVerzweigung

                        ' --------------------------------------------------------------------
                        '  hier wird ein einfacher "$"-Wert (=normaler Zugkenner) umgesetzt 
                        ' -------------------------------------------------------------------

                        P80_GesetzteKontakteMerken(x, Tak_Filter(x), Anz_Chars)
                        ' Overwrites the table entry. Example: "F1$RE7" has trimmed length 6, so
                        ' Anz_Chars is 3, the entry becomes "RE7", and the ZugKennung written
                        ' later is "#RE7".
                        Tak_Filter(x) = Mid(Tak_Filter(x), 4, Anz_Chars)
                        GoTo ParameterAufbereiten

                    End If

                End If

                ' A filter of three characters or fewer, or one without "$" in third place, is
                ' kept whole.
                GoTo ParameterAufbereiten

' Reached only for filters whose second character is "S" and third character is "$".
HierVerzweigung:
                ' ------------------------
                '  Suchbegriff für "InStr"
                ' ------------------------

                ZugKen = "#" + Mid(Tak_Filter(x), 4, Anz_Chars)

                ' Prefix match from the first character, so "#IC" also matches an entry "#IC12";
                ' the first hit ends the search.
                For i = 0 To ZugInd - 1
                    ' The length test keeps the comparison away from entries shorter than the
                    ' search term.
                    If Len(ZugKen) <= Len(RTrim(ZugTab(i))) Then
                        If ZugKen = Mid(ZugTab(i), 1, Len(ZugKen)) Then
                            P80_GesetzteKontakteMerken(x, Tak_Filter(x), Anz_Chars)
                            Tak_Filter(x) = Mid(Tak_Filter(x), 4, Anz_Chars)
                            GoTo ParameterAufbereiten
                        End If
                    End If
                Next i

                ' No ZugTab entry carries this name, so no contact is generated and Tak_Filter
                ' stays unstripped.
                Exit Sub

            End If

            ' Reached only when the filter is empty; the route follows the same "$" rule as the
            ' filter, without the ZugTab check.
            If Len(RTrim(Tak_Route(x))) > 2 Then

                If Mid(Tak_Route(x), 3, 1) = "$" Then

                    Anz_Chars = Len(RTrim(Tak_Route(x))) - 3

                    ' --------------------------------------------------------------------
                    '  hier wird ein einfacher "$"-Wert (=normaler Zugkenner) umgesetzt 
                    ' -------------------------------------------------------------------

                    P80_GesetzteKontakteMerken(x, Tak_Route(x), Anz_Chars)
                    Tak_Route(x) = Mid(Tak_Route(x), 4, Anz_Chars)

                End If

            End If

        End If

' Every path that produces a contact meets here, with Tak_Filter and Tak_Route already reduced.
ParameterAufbereiten:
        ' -----------------------------------------------------------------------
        '   Parameter "Distanz - KontaktAdresse in Gleis" in cm umwandeln
        ' -----------------------------------------------------------------------

        Distanz = Tak_AdrInGleis(x) * 100
        ' Metres times 100 gives centimetres, e.g. 12.5 becomes 1250. Single.ToString follows the
        ' current culture, so the text may contain a comma; every number here goes through
        ' P11_PunktKommaWandlung with "KtoP" before it is stored.
        DistanzChar = Distanz.ToString

        P11_PunktKommaWandlung("KtoP", DistanzChar)

        KonParmValue(0) = DistanzChar       'KontaktAdresse-m

        ' ------------------------------------------------------------------    
        '   Parameter "Richtung" entspricht "Kopf" in der EEP-Terminologie
        ' ------------------------------------------------------------------
        ' Achtung! in unserem Fall: Tak_Richtung 0=vorwärts, andere Werte rückwärts
        '         in EEP bedeutet die: Kopprich-Richtung 0=vorwärts, 1=rückwärts

        If Tak_Richtung(x) = 0 Then
            ' Positions 2 and 3 always receive opposite values.
            KonParmValue(2) = "1"        ' Richtung = vorwärts
            KonParmValue(3) = "0"
        Else
            KonParmValue(2) = "0"        ' Richtung = rückwärts
            KonParmValue(3) = "1"
        End If

        ' ------------------------------------------
        '   Parameter "Anfang und Ende" ausdrehen
        ' ------------------------------------------

        If Tak_AnfangOderEnde(x) = "A" Then KonParmValue(6) = "0" Else KonParmValue(6) = "1"

        ' -----------------------------------------------------------
        '   Parameter RoutenNummer
        ' -----------------------------------------------------------

        If Tak_Route(x) = "" Then
            ' An empty route gives route number "0"; any other name is looked up through
            ' P70_RoutenNummerErmitteln.
            KonParmValue(7) = "0"
        Else

            P70_RoutenNummerErmitteln(Tak_Route(x), EEP_RoutenNummer)
            KonParmValue(7) = EEP_RoutenNummer

        End If

        ' -----------------------------------------------------------
        '   Parameter Verzögerung umwandeln und übergeben
        ' -----------------------------------------------------------

        DistanzChar = Tak_Verzoegerung(x).ToString
        P11_PunktKommaWandlung("KtoP", DistanzChar)
        KonParmValue(10) = DistanzChar

        ' Only F, A and K set position 19; for any other function it keeps whatever value it
        ' already held.
        Select Case Tak_Funktion(x)

            ' ----------------------------------------
            '  Parameter "Kontaktfunktion" schalten" 
            ' ----------------------------------------

            Case "F" : KonParmValue(19) = "1"
            Case "A" : KonParmValue(19) = "2"
            Case "K" : KonParmValue(19) = "3"

        End Select

        ' -----------------------------------------------------------
        '   Parameter ZugKennung
        ' -----------------------------------------------------------

        If RTrim(Tak_Filter(x)) <> "" Then
            ' Trailing blanks are removed before the "#" is prefixed; an empty filter writes an
            ' empty attribute instead of leaving it out.
            KonParmValue(23) = "#" + RTrim(Tak_Filter(x))
        Else
            KonParmValue(23) = ""
        End If

        ' -----------------------------------------------------------
        '   Parameter KontaktZiel
        ' -----------------------------------------------------------

        DistanzChar = Tak_EEPKontaktZiel(x).ToString
        P11_PunktKommaWandlung("KtoP", DistanzChar)
        KonParmValue(26) = DistanzChar


        ' ------------------------------------------------------------------------------
        '  Plx_Kontakte - Anfangsbegriff markieren für 'Kontakt' - Startdaten merken
        ' ------------------------------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*AnfKon*"
        ' Each record starts with a marker pair whose value is empty; P30 turns "*AnfKon*" into a
        ' Kontakt start tag.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        '  ------------------------------------------------------------------------------
        '  Kontakte erzeugen, Plx_Kontakte aufsetzen
        '  ------------------------------------------------------------------------------

        For k = 0 To 28

            ' All 29 positions are written every time, in index order, as attributes of the
            ' Kontakt.
            Plx_Kontakte(Plx_KontInd) = KonParmName(k)
            Plx_Kontakte(Plx_KontInd + 1) = KonParmValue(k)
            P54_Plx_KontIndErhoehen()

        Next k

        ' ------------------------------------------------------------------------
        '   der Abschluss-Marker
        ' ------------------------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*End*"
        ' In the replay this closes the Kontakt.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

    End Sub

#End Region
#Region " P41 - Signal und Kontakt aufbereiten "

    ''' <summary>
    ''' Builds a Kontakt placed the effective distance away from the signal position and, unless the
    ''' function is "F", a Meldung that carries a KontaktZiel and a nested Signal. Wirkdist, after
    ''' the call to P43_WirkungsDistanzErmitteln, is used both to shift the contact and as the
    ''' Signal's distance attribute.
    ''' </summary>
    Private Sub P41_SignalUndKontaktAufbereiten(ByRef x As Short)

        Dim Wirkdist As Single
        Dim WirkdistChar As String
        Dim Ziel_Distanz As Single
        Dim i, k As Byte

        '  -------------------------------------------------------------------
        '   Wirkungsdistanz ermitteln und aufsetzen
        '  -------------------------------------------------------------------

        P43_WirkungsDistanzErmitteln(x, Wirkdist, i, False)

        '  -------------------------------------------------------------------
        '   MinMax-Distanz des Kontaktes ermitteln und aufsetzen
        '  -------------------------------------------------------------------

        If Tak_Funktion(x) = "O" Then
            ' For function O the contact address is the fixed "100", whatever the signal position
            ' and direction.
            WirkdistChar = "100"                        'OberleitungsSignal
        Else
            If Tak_Richtung(x) = 0 Then
                ' Forward direction places the contact after the signal position and backward
                ' direction before it. Example: an address of 20 m with Wirkdist 150 gives 2150
                ' forward and 1850 backward.
                Ziel_Distanz = Tak_AdrInGleis(x) * 100 + Wirkdist
                WirkdistChar = Ziel_Distanz.ToString
            Else
                Ziel_Distanz = Tak_AdrInGleis(x) * 100 - Wirkdist
                WirkdistChar = Ziel_Distanz.ToString
            End If
        End If

        P11_PunktKommaWandlung("KtoP", WirkdistChar)

        KonParmValue(0) = WirkdistChar       'KontaktAdresse-m

        ' -----------------------------------
        '   Richtung vorwärts/rückwärts 
        ' -----------------------------------
        '
        ' Achtung! in unserem Fall: Tak_Richtung 0=vorwärts, andere Werte rückwärts
        ' in EEP bedeutet die: Kopprich-Richtung 0=vorwärts, 1=rückwärts

        If Tak_Richtung(x) = 0 Then
            KonParmValue(2) = "1"        ' Richtung = vorwärts
            KonParmValue(3) = "0"
        Else
            KonParmValue(2) = "0"        ' Richtung = rückwärts
            KonParmValue(3) = "1"
        End If

        '  -------------------------------------------------------------------
        '   Anfang und Ende ausdrehen
        '  -------------------------------------------------------------------

        If Tak_AnfangOderEnde(x) = "A" Then KonParmValue(6) = "0" Else KonParmValue(6) = "1"

        ' ------------------------------------
        '   Parameter RoutenNummer
        ' ------------------------------------

        If Tak_Route(x) = "" Then
            KonParmValue(7) = "0"
        Else

            P70_RoutenNummerErmitteln(Tak_Route(x), EEP_RoutenNummer)
            KonParmValue(7) = EEP_RoutenNummer

        End If

        ' ------------------------------------
        '   Parameter Verzögerung umwandeln 
        ' ------------------------------------

        KonParmValue(10) = "0"

        ' ------------------------------------
        '  Parameter "Kontaktfunktion" schalten"
        ' ------------------------------------

        If Tak_Funktion(x) = "F" Then KonParmValue(19) = "1" Else KonParmValue(19) = "2"

        ' ----------------------------
        '   Parameter ZugKennung
        ' ----------------------------

        KonParmValue(23) = ""

        ' ---------------------------
        '   Parameter KontaktZiel 
        ' ---------------------------

        WirkdistChar = Tak_EEPKontaktZiel(x).ToString
        P11_PunktKommaWandlung("KtoP", WirkdistChar)
        KonParmValue(26) = WirkdistChar


        ' -------------------------------------------------------------------------------
        '  Plx_Kontakte - Anfangsbegriff markieren für 'Kontakt' - Startdaten merken
        ' -------------------------------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*AnfKon*"
        ' Same record shape as in P40_WeichenKontaktAufbereiten: a marker, 29 pairs, then "*End*".
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        ' -------------------------------------------------------------------
        '   Kontakte erzeugen 
        ' -------------------------------------------------------------------

        For k = 0 To 28

            Plx_Kontakte(Plx_KontInd) = KonParmName(k)
            Plx_Kontakte(Plx_KontInd + 1) = KonParmValue(k)
            P54_Plx_KontIndErhoehen()

        Next k

        ' ------------------------------------------------------------------------
        '   der Abschluss-Marker
        ' ------------------------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        ' ##########################################################################
        '   kein Fahrstraße - auch kein Signal liegt vor
        ' ##########################################################################

        If Tak_Funktion(x) = "F" Then Exit Sub

        ' ------------------------------------
        '   Parameter Kontaktadresse
        ' ------------------------------------

        Ziel_Distanz = Tak_AdrInGleis(x) * 100
        ' The Meldung sits at the signal position itself, without the Wirkdist shift.
        WirkdistChar = Ziel_Distanz.ToString
        P11_PunktKommaWandlung("KtoP", WirkdistChar)
        MelParmValue(0) = WirkdistChar

        ' --------------------------------
        '   Parameter Richtung 
        ' --------------------------------

        ' ####################################################################
        '   hier nochmals drehen (Invertierung zurück) - wieso geht das ???? 
        ' ####################################################################

        If Tak_Richtung(x) = 0 Then
            ' Position 1 follows the direction, while positions 2 and 3 are "1" and "0" in both
            ' branches.
            MelParmValue(1) = "1"
            MelParmValue(2) = "1"
            MelParmValue(3) = "0"
        Else
            MelParmValue(1) = "0"
            MelParmValue(2) = "1"
            MelParmValue(3) = "0"
        End If

        ' -----------------------------
        '   Parameter SignalName
        ' -----------------------------


        Select Case Tak_Funktion(x)

            ' H with Tak_Umkehr set uses SigName_KoA and H without it uses SigName_E; O and W, the
            ' only other functions that reach this point, use SigName_A.
            Case "H" : If Tak_Umkehr(x) = True Then MelParmValue(5) = SigName_KoA Else MelParmValue(5) = SigName_E
            Case Else : MelParmValue(5) = SigName_A

        End Select


        ' ------------------------------------
        '   Parameter Meldungs-KeyId_High 
        ' ------------------------------------

        ' ########################################
        '   kontextsensitive Zuweisung KeyId_High
        ' ########################################

        WirkdistChar = EEP_KeyId_High.ToString
        ' EEP_KeyId_High is incremented after use, so each Meldung in a run gets its own
        ' consecutive value, e.g. 40 for this one and 41 for the next.
        P11_PunktKommaWandlung("KtoP", WirkdistChar)
        MelParmValue(6) = WirkdistChar
        EEP_KeyId_High += 1

        '  ---------------------------------
        '   Parameter Wirkungsdistanz
        '  ---------------------------------

        SigParmValue(0) = "2"               ' = Verwendung Wirkungsdistanz

        ' Position 1 repeats the same Wirkdist that shifted the contact.
        WirkdistChar = Wirkdist.ToString
        P11_PunktKommaWandlung("KtoP", WirkdistChar)
        SigParmValue(1) = WirkdistChar


        ' ------------------------------------------------------------------------
        '  Plx_Kontakte - Anfangsbegriffe markieren ('Meldung', 'Signal')
        ' ------------------------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*AnfMel*"
        ' The Meldung opens here and stays open until the last "*End*" of this method.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        ' --------------------------------------------------------------------------------------
        '   Meldung erzeugen 
        ' --------------------------------------------------------------------------------------

        For k = 0 To 6

            ' All seven Meldung attributes are written, including position 4, which this method
            ' leaves as it was.
            Plx_Kontakte(Plx_KontInd) = MelParmName(k)
            Plx_Kontakte(Plx_KontInd + 1) = MelParmValue(k)
            P54_Plx_KontIndErhoehen()

        Next k

        ' ----------------------------------------------------------
        '   das KontaktZiel einsetzen 
        ' ----------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*AnfZie*"

        WirkdistChar = Tak_EEPKontaktZiel(x).ToString
        P11_PunktKommaWandlung("KtoP", WirkdistChar)
        ' In the replay this value becomes the text of a KontaktZiel element.
        Plx_Kontakte(Plx_KontInd + 1) = WirkdistChar
        P54_Plx_KontIndErhoehen()

        ' ------------------------------------------------------------------------
        '   die Kontakte abschliessen 
        ' ------------------------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*End*"
        ' This "*End*" closes the KontaktZiel, so the Signal that follows becomes the Meldung's
        ' second child.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        ' -------------------------------------
        '   den Kontakt 'Signal' einrichten
        ' -------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*AnfSig*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        ' Both Signal attributes are written before the Signal's closing marker.
        For k = 0 To 1

            Plx_Kontakte(Plx_KontInd) = SigParmName(k)
            Plx_Kontakte(Plx_KontInd + 1) = SigParmValue(k)
            P54_Plx_KontIndErhoehen()

        Next k

        ' ----------------------------------------------------------
        '   das Signal beenden 
        ' ----------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*End*"
        ' Closes the Signal.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        ' ----------------------------------------------------------
        '   den 'Kontakt' beenden 
        ' ----------------------------------------------------------

        Plx_Kontakte(Plx_KontInd) = "*End*"
        ' Closes the Meldung; the Kontakt was already closed by the "*End*" after its 29
        ' attributes, so a Meldung with a Signal ends with three closing markers in a row.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

    End Sub

#End Region

End Class
