' Copies an EEP layout XML file to a temporary file and assigns contact-target numbers to track
' elements on the way. Top-level Gleis elements are buffered in the Xml_ arrays. P14, P15 and P21
' then decode the buffered track's style and id, and P16 and P22 assign targets and switching-car
' slots before the track is written back or dropped. The counter EEP_KoZiel_High carries numbers
' from P16 through P17 to the cross-check in P19. P18, P20 and P23 check the Tak tables, compute
' end-track offsets and verify route names using the same decoded track fields.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.Text

Partial Public Class Form12_Automatic
	Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Filled by P22 with the EEP GleisID of the track whose decoded number equals a logged
    ''' switching-car address; each circuit S, R, M owns a pair of slots.
    ''' </summary>
    Private EEP_AdrSchAuto() As String  '0:SKS-GK 1:SKS-KK 2:SKR-GK 3:SKR-KK 4:SKM-GK 5:SKM-KK

    ''' <summary>
    ''' Set by P21 from a negative track id: the number within its circuit, the track system ("G" or
    ''' "S") and the circuit letter ("G", "S", "R" or "M").
    ''' </summary>
    Private Plx_GleisNr As Short
    Private Plx_GleisSystem As Char
    Private Plx_SchaltKreis As Char
    ''' <summary>
    ''' Written only by P20 for the end track of circuit G; otherwise they keep their previous
    ''' values.
    ''' </summary>
    Private Plx_Diff_X As Single
    Private Plx_Diff_Y As Single
    ''' <summary>
    ''' Index into StaZi_Gleis_X/Y that selects the end track P20 compares against; the new
    ''' coordinates are shared so other code can set them before P20 runs.
    ''' </summary>
    Public Shared Plx_Endgleis As Byte
    Public Shared Plx_NeuePos_X, Plx_NeuePos_Y As Single
    ''' <summary>
    ''' Set by P21 only for a positive track id; Nothing means the id was zero or negative and a
    ''' track number was decoded instead.
    ''' </summary>
    Private Plx_VersNr As String

    Private XMLCodeAuswahl As System.Text.UTF8Encoding

    ''' <summary>
    ''' Parallel buffer of the nodes of one Gleis element: node type, name, value and whether the
    ''' owning element was empty.
    ''' </summary>
    Private Xml_NodeType() As Byte
    Private Xml_Name() As String
    Private Xml_Value() As String
    Private Xml_KzLeer() As Boolean
    ''' <summary>
    ''' Xml_Index is the next free slot and Xml_Dim the upper array bound; P13 keeps Xml_Index at
    ''' most Xml_Dim - 1, so reading the slot at Xml_Index as lookahead stays in range.
    ''' </summary>
    Private Xml_Index As Long
    Private Xml_Dim As Long

    Private Ref_FehlerText As String

    ''' <summary>
    ''' When True, P20 computes an offset even if the new coordinate is zero.
    ''' </summary>
    Public Shared KzAusrichtErfolgt As Boolean

    ''' <summary>
    ''' Streams DSN node by node; outside a top-level Gleis every node is written straight to the
    ''' writer, inside one it is buffered until the Gleis end tag, where the buffer is analysed and
    ''' replayed or discarded.
    ''' </summary>
    Private Sub P12_KontaktZieleVergeben(ByRef DSN As String, ByRef KzFehler As Boolean)
        Dim Tabellenindex As Short
        Dim KzGleisUnten As Boolean = False
        Dim KzKollektor As Boolean = False
        Dim KzKontZiel As Boolean = False
        Dim KzLeerElement As Boolean


        ' With no resolver the reader fetches no external resources such as DTDs.
        Dim Xr As New XmlTextReader(DSN)
        Xr.XmlResolver = Nothing
        Dim XWr As New XmlTextWriter(Pfad_PlanEx & "TempFile\PlxTemp1.Xml", XMLCodeAuswahl)
        Try

        KzLeerElement = Xr.IsEmptyElement
        AnzReads = 0
        Plx_VersNr = Nothing
        XWr.WriteStartDocument()

        ' Only Element, EndElement and Text nodes are handled, so whitespace, comments, CDATA and
        ' processing instructions are not copied.
        While Xr.Read
            AnzReads += 1
            Select Case Xr.NodeType

                Case XmlNodeType.EndElement
                    ' The Gleis end tag itself is never buffered; reaching it triggers processing
                    ' of everything collected since the start tag.
                    If Xr.Name = "Gleis" And Not KzKollektor Then
                        KzGleisUnten = False
                        KzKontZiel = False
                        ' P14 must run first because P15 and P21 only act for styles 101 and 127,
                        ' and P16 and P22 depend on the number P21 decodes.
                        P14_EEPStilNummerSeparieren()
                        If EEP_Stil = "101" Or EEP_Stil = "127" Then  '27.09.05
                            P15_PlxGleisNummerSeparieren()
                            P21_PlxGLeisNrErmitteln()
                            ' Only tracks whose id decodes to a track number take part in
                            ' contact-target assignment.
                            If Plx_VersNr = Nothing Then
                                P16_KontaktZielErfordernisPruefen(KzKontZiel)
                                If EEP_Stil = "127" Then  ' 02.12.07
                                    P22_GleisIdFuerSchaltAutos()
                                End If
                            End If
                        End If
                        ' P21 formats a scaled id such as 999 as "000,999", so characters 2 and 3
                        ' are "00" for every scaled id below 10000; such tracks are written,
                        ' others with a version number are not.
                        If Plx_VersNr = Nothing Or Mid(Plx_VersNr, 2, 2) = "00" Then 'keine Nebengleise
                            For Tabellenindex = 0 To Xml_Index - 1
                                Select Case Xml_NodeType(Tabellenindex)

                                    Case XmlNodeType.Element
                                        XWr.WriteStartElement(Xml_Name(Tabellenindex))
                                        ' An empty element produces no EndElement from the reader,
                                        ' so it is closed here once no attribute follows; the
                                        ' owning element's empty flag is stored on its attributes
                                        ' for the same test.
                                        If Xml_NodeType(Tabellenindex + 1) <> XmlNodeType.Attribute And Xml_KzLeer(Tabellenindex) = True Then
                                            XWr.WriteEndElement()
                                        End If

                                    Case XmlNodeType.Attribute
                                        XWr.WriteAttributeString(Xml_Name(Tabellenindex), Xml_Value(Tabellenindex))
                                        If Xml_NodeType(Tabellenindex + 1) <> XmlNodeType.Attribute And Xml_KzLeer(Tabellenindex) = True Then
                                            XWr.WriteEndElement()
                                        End If

                                    Case XmlNodeType.Text
                                        ' Text nodes have no name, so the check looks at the entry
                                        ' just before; when P16 found a target, the stored text of
                                        ' KontaktZiel is replaced by the new number.
                                        If KzKontZiel = True And Xml_Name(Tabellenindex - 1) = "KontaktZiel" Then
                                            XWr.WriteString(EEP_KontaktZiel)
                                        Else
                                            XWr.WriteString(Xml_Value(Tabellenindex))
                                        End If

                                    Case XmlNodeType.EndElement
                                        XWr.WriteEndElement()

                                End Select
                            Next
                            XWr.WriteEndElement() 'dieser Writeendelement kann später nicht wie die andern den Zugriffsindex einnehmen, 
                            'weil es der Schlusspunkt der Schleifenbestückung ist
                        Else
                            ' The buffered track is not written at all in this branch; the version
                            ' number is cleared so the next track starts fresh.
                            If EEP_Stil = "101" Or EEP_Stil = "127" Then ' 27.09.05
                                P95_InfoVersionsKontrolle(KzFehler)
                                Plx_VersNr = Nothing
                            End If
                        End If
                    Else
                        ' End tags of children inside a Gleis are buffered; outside one they are
                        ' written at once.
                        If KzGleisUnten = True Then
                            Xml_NodeType(Xml_Index) = Xr.NodeType
                            Xml_Name(Xml_Index) = Xr.Name
                            Xml_Value(Xml_Index) = Xr.Value
                            Xml_KzLeer(Xml_Index) = KzLeerElement
                            P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                        Else
                            XWr.WriteEndElement()
                        End If
                    End If
                    ' Leaving Kollektor clears the flag, so Gleis elements nested in a Kollektor
                    ' are copied unchanged instead of buffered.
                    If Xr.Name = "Kollektor" Then
                        KzKollektor = False
                    End If

                Case XmlNodeType.Element
                    ' Captured before MoveToNextAttribute moves the reader onto an attribute,
                    ' where IsEmptyElement no longer describes the element.
                    KzLeerElement = Xr.IsEmptyElement
                    If Xr.Name = "Kollektor" Then
                        KzKollektor = True
                    End If
                    If Xr.Name = "Gleis" And Not KzKollektor Then
                        KzGleisUnten = True
                        ' Clearing the whole buffer to None keeps a stale Attribute entry from
                        ' being seen as the lookahead after the new track's last entry.
                        For Xml_Index = 0 To Xml_Dim
                            Xml_NodeType(Xml_Index) = XmlNodeType.None
                        Next
                        Xml_Index = 0
                    End If

                    If KzGleisUnten = True Then
                        Xml_NodeType(Xml_Index) = Xr.NodeType
                        Xml_Name(Xml_Index) = Xr.Name
                        Xml_Value(Xml_Index) = Xr.Value
                        Xml_KzLeer(Xml_Index) = KzLeerElement
                        P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)

                        While Xr.MoveToNextAttribute
                            Xml_NodeType(Xml_Index) = Xr.NodeType
                            Xml_Name(Xml_Index) = Xr.Name
                            Xml_Value(Xml_Index) = Xr.Value
                            Xml_KzLeer(Xml_Index) = KzLeerElement
                            P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                        End While

                        'Falls in der nächsten Schleife ein Text kommt
                    Else
                        ' Pass-through copy of an element outside a buffered track, attributes
                        ' included.
                        XWr.WriteStartElement(Xr.Name)
                        While Xr.MoveToNextAttribute
                            XWr.WriteAttributeString(Xr.Name, Xr.Value)
                        End While
                        If KzLeerElement = True Then
                            XWr.WriteEndElement()
                        End If
                    End If

                Case XmlNodeType.Text

                    If KzGleisUnten = True Then
                        Xml_NodeType(Xml_Index) = Xr.NodeType
                        Xml_Name(Xml_Index) = Xr.Name
                        Xml_Value(Xml_Index) = Xr.Value
                        Xml_KzLeer(Xml_Index) = KzLeerElement
                        P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                    Else
                        XWr.WriteString(Xr.Value)
                    End If

            End Select
        End While

        Finally
            Xr.Close()
            XWr.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Advances the buffer index and grows all four arrays by 10 when it reaches the slot before
    ''' the bound; for example d = 20, x = 19 gives d = 30, x = 20.
    ''' </summary>
    Private Sub P13_NaechsterTabellenPlatz(ByRef x As Long, ByRef d As Long)
        If x = d - 1 Then
            d = d + 10
            ReDim Preserve Xml_NodeType(d), Xml_Name(d), Xml_Value(d), Xml_KzLeer(d)
        End If
        x += 1

    End Sub
    ''' <summary>
    ''' EEP_Stil is reset to Nothing and stays so if no "stil" entry exists; EEP_GleisId is not
    ''' reset and keeps the previous track's value when absent.
    ''' </summary>
    Private Sub P14_EEPStilNummerSeparieren()
        Dim Tabellenindex As Short
        EEP_Stil = Nothing

        For Tabellenindex = 0 To Xml_Index - 1

            Select Case Xml_Name(Tabellenindex)

                Case "stil"
                    EEP_Stil = Xml_Value(Tabellenindex)

                Case "GleisID"
                    EEP_GleisId = Xml_Value(Tabellenindex)

            End Select
        Next
    End Sub
    ''' <summary>
    ''' Takes the value of the entry before the one whose value is "Pos"; the last such match wins
    ''' and nothing is reset when none exists.
    ''' </summary>
    Private Sub P15_PlxGleisNummerSeparieren()
        Dim Tabellenindex As Short
        For Tabellenindex = 0 To Xml_Index - 1
            If Xml_Value(Tabellenindex) = "Pos" Then
                Plx_GleisId = Xml_Value(Tabellenindex - 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Every Tak entry with a nonzero target whose type and address match this track's circuit and
    ''' number receives the same current counter value, unless it is not type "W" and has function
    ''' "K".
    ''' </summary>
    Private Sub P16_KontaktZielErfordernisPruefen(ByRef KzKontZiel As Boolean)
        Dim Tabellenindex As Short

        KzKontZiel = False

        For Tabellenindex = 0 To Tak_Index
            If Tak_ZielNr(Tabellenindex) <> 0 Then
                If Tak_ZielTyp(Tabellenindex) = Plx_SchaltKreis And Tak_ZielAdresse(Tabellenindex) = Plx_GleisNr Then
                    If Tak_Typ(Tabellenindex) = "W" Then
                        KzKontZiel = True
                        Tak_EEPKontaktZiel(Tabellenindex) = EEP_KoZiel_High
                    ElseIf Tak_Funktion(Tabellenindex) <> "K" Then
                        KzKontZiel = True
                        Tak_EEPKontaktZiel(Tabellenindex) = EEP_KoZiel_High
                    End If
                End If
            End If
        Next Tabellenindex
        ' The counter is advanced only once per matching track, so the next track gets the next
        ' number.
        If KzKontZiel = True Then
            P17_KontaktZielAufbereiten()
            EEP_KoZiel_High += 1
        End If

    End Sub
    ''' <summary>
    ''' Copies the counter's digits into EEP_KontaktZiel up to the first blank; the "###0" format
    ''' yields no blanks, so 7 gives "7" and 123 gives "123".
    ''' </summary>
    Private Sub P17_KontaktZielAufbereiten()
        Dim Einzelzeichen As Byte
        Dim Finalzeichen As Byte
        Dim KontaktZiel_Z As String
        EEP_KontaktZiel = ""
        KontaktZiel_Z = EEP_KoZiel_High.ToString("###0")
        Finalzeichen = Len(KontaktZiel_Z)
        For Einzelzeichen = 1 To Finalzeichen
            If Mid(KontaktZiel_Z, Einzelzeichen, 1) = " " Then
                Exit Sub
            Else
                EEP_KontaktZiel = EEP_KontaktZiel & Mid(KontaktZiel_Z, Einzelzeichen, 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reports the first entry from index 1 whose function is neither "K" nor "U" and has no
    ''' contact target, returning its target address.
    ''' </summary>
    Private Sub P18_KontaktZielVollstaendigkeitPruefen(ByRef KzFehler As Boolean, ByRef FehlZielAdr As Short)
        Dim Tabellenindex As Short
        KzFehler = False

        For Tabellenindex = 1 To Tak_Index
            If Tak_Funktion(Tabellenindex) <> "K" And Tak_Funktion(Tabellenindex) <> "U" Then
                If Tak_EEPKontaktZiel(Tabellenindex) = 0 Then
                    FehlZielAdr = Tak_ZielAdresse(Tabellenindex)
                    KzFehler = True
                    Exit Sub
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Counts, per contact-target number, the KontaktZiel elements and the KontaktZiel attributes
    ''' in the "_Neu" layout file and reports the first inconsistency; numbers read must lie within
    ''' 0 to EEP_KoZiel_High, the bounds of both tables.
    ''' </summary>
    Private Sub P19_ReferenzenAbgleich(ByRef DSN As String, ByRef KzFehler As Boolean)
        Dim Tabellenindex As Short
        Dim KzReferenz As Byte
        Dim NeuDateiName As String
        Dim Finalzeichen As Short
        Dim Einzelzeichen As Short
        Dim Kontakttabelle As Byte
        Dim KontaktAdrTab(EEP_KoZiel_High) As Short
        Dim ReferenzAdrTab(EEP_KoZiel_High) As Short

        For Tabellenindex = 0 To EEP_KoZiel_High
            KontaktAdrTab(Tabellenindex) = 0
            ReferenzAdrTab(Tabellenindex) = 0
        Next

        NeuDateiName = ""
        Finalzeichen = Len(GlAnl_EEPAnlage)
        ' "_Neu" is inserted before the last dot. For example, "Anlage.anl3" becomes
        ' "Anlage_Neu.anl3".
        For Einzelzeichen = 1 To Finalzeichen
            ' InStrRev returns 0 when the name has no dot, so no "_Neu" is inserted then.
            If Einzelzeichen = InStrRev(GlAnl_EEPAnlage, ".") Then ' 26.08.08
                NeuDateiName = NeuDateiName & "_Neu"
            End If
            NeuDateiName = NeuDateiName & Mid(GlAnl_EEPAnlage, Einzelzeichen, 1)
        Next

        Dim Xr As New XmlTextReader(NeuDateiName)
        Xr.XmlResolver = Nothing
        Try

        While Xr.Read
            Select Case Xr.NodeType

                Case XmlNodeType.Element
                    ' ReadElementString returns the element's text and moves the reader past its
                    ' end tag.
                    If Xr.Name = "KontaktZiel" Then
                        Tabellenindex = Xr.ReadElementString
                        KontaktAdrTab(Tabellenindex) = KontaktAdrTab(Tabellenindex) + 1
                    End If
                    While Xr.MoveToNextAttribute
                        If Xr.Name = "KontaktZiel" Then
                            Tabellenindex = Xr.Value
                            ReferenzAdrTab(Tabellenindex) = ReferenzAdrTab(Tabellenindex) + 1
                            If Tabellenindex = 5 Then
                                Kontakttabelle = 1
                            End If
                        End If
                    End While

            End Select
        End While
        Finally
            Xr.Close()
        End Try

        KzReferenz = 0
        KzFehler = False
        ' Index 0 is skipped. Code 1 means a number is referenced but never defined, code 2
        ' defined once but never referenced, and code 3 defined more than once; for example one
        ' KontaktZiel 3 with no reference gives "(P19-2)".
        For Tabellenindex = 1 To EEP_KoZiel_High
            Select Case KontaktAdrTab(Tabellenindex)
                Case 0
                    If ReferenzAdrTab(Tabellenindex) <> 0 Then
                        KzReferenz = 1
                        GoTo KzExit
                    End If

                Case 1
                    If ReferenzAdrTab(Tabellenindex) = 0 Then
                        KzReferenz = 2
                        GoTo KzExit
                    End If

                Case Else
                    KzReferenz = 3
                    GoTo KzExit

            End Select
        Next
KzExit:
        If KzReferenz = 0 Then
            Exit Sub
        End If
        KzFehler = True

        Select Case KzReferenz
            Case 1
                MessageBox.Show(Ref_FehlerText & " (P19-1) ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Case 2
                MessageBox.Show(Ref_FehlerText & " (P19-2) ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Case 3
                MessageBox.Show(Ref_FehlerText & " (P19-3) ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Select
    End Sub
    ''' <summary>
    ''' Computes position offsets only for the circuit-G track whose number equals the grid number
    ''' at the end track's coordinates; tracks with a positive id return early.
    ''' </summary>
    Private Sub P20_ReferenzTabellenFuellen()

        P21_PlxGLeisNrErmitteln()

        If Plx_VersNr <> Nothing Then
            Exit Sub
        End If
        If Plx_SchaltKreis = "G" Then
            If Plx_GleisNr = GlAnl_GleisNummer(StaZi_Gleis_X(Plx_Endgleis), StaZi_Gleis_Y(Plx_Endgleis)) Then
                If Plx_NeuePos_X <> 0 Or KzAusrichtErfolgt = True Then ' 06.04.08
                    Plx_Diff_X = Plx_NeuePos_X - Plx_Pos_X
                End If
                If Plx_NeuePos_Y <> 0 Or KzAusrichtErfolgt = True Then ' 06.04.08
                    Plx_Diff_Y = Plx_NeuePos_Y - Plx_Pos_Y
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Replaces dots by commas so that Convert.ToSingle, which uses the current culture, reads the
    ''' fraction under a comma-decimal culture.
    ''' </summary>
    Private Sub P21_PlxGLeisNrErmitteln()
        Dim Einzelzeichen As Byte
        Dim Finalzeichen As Byte
        Dim Rechenergebnis As Single
        Dim Kontrolle As Single
        Finalzeichen = Len(Plx_GleisId)

        For Einzelzeichen = 1 To Finalzeichen
            If Mid(Plx_GleisId, Einzelzeichen, 1) = "." Then
                Mid(Plx_GleisId, Einzelzeichen, 1) = ","
            End If
        Next
        ' A positive id is stored as a scaled version number and nothing is decoded; zero falls
        ' through to the number decoding.
        Rechenergebnis = Convert.ToSingle(Plx_GleisId) * 10
        If Rechenergebnis > 0 Then
            Plx_VersNr = Rechenergebnis.ToString("000,000")
            Exit Sub
        Else
            Plx_VersNr = Nothing
        End If

        ' The negated, scaled id selects the circuit by range; for example id -2012.5 gives 20125,
        ' which is below 30001, so circuit "S" and track number 125.
        Kontrolle = Convert.ToSingle(CDbl(Plx_GleisId) * -1) * 10
        If Kontrolle < 20001 Then
            Plx_GleisNr = CShort(Kontrolle - 1000)
            Plx_GleisSystem = "G"
            Plx_SchaltKreis = "G"
        ElseIf Kontrolle < 30001 Then
            Plx_GleisNr = CShort(Kontrolle - 20000)
            Plx_GleisSystem = "S"
            Plx_SchaltKreis = "S"
        ElseIf Kontrolle < 40001 Then
            Plx_GleisNr = CShort(Kontrolle - 30000)
            Plx_GleisSystem = "S"
            Plx_SchaltKreis = "R"
        Else
            Plx_GleisNr = CShort(Kontrolle - 40000)
            Plx_GleisSystem = "S"
            Plx_SchaltKreis = "M"
        End If
    End Sub
    ''' <summary>
    ''' Track numbers of circuit G record nothing; the second address of each circuit is compared
    ''' only when it is nonzero.
    ''' </summary>
    Private Sub P22_GleisIdFuerSchaltAutos()
        Select Case Plx_SchaltKreis
            Case "S"
                If Log_SKS_AdrSchaAut1 = Plx_GleisNr Then
                    EEP_AdrSchAuto(0) = EEP_GleisId
                End If
                If Log_SKS_AdrSchaAut2 <> 0 Then
                    If Log_SKS_AdrSchaAut2 = Plx_GleisNr Then
                        EEP_AdrSchAuto(1) = EEP_GleisId
                    End If
                End If
            Case "R"
                If Log_SKR_AdrSchaAut1 = Plx_GleisNr Then
                    EEP_AdrSchAuto(2) = EEP_GleisId
                End If
                If Log_SKR_AdrSchaAut2 <> 0 Then
                    If Log_SKR_AdrSchaAut2 = Plx_GleisNr Then
                        EEP_AdrSchAuto(3) = EEP_GleisId
                    End If
                End If
            Case "M"
                If Log_SKM_AdrSchaAut1 = Plx_GleisNr Then
                    EEP_AdrSchAuto(4) = EEP_GleisId
                End If
                If Log_SKM_AdrSchaAut2 <> 0 Then
                    If Log_SKM_AdrSchaAut2 = Plx_GleisNr Then
                        EEP_AdrSchAuto(5) = EEP_GleisId
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Route fields drop their first three characters before comparison, so "xx Nord" gives "Nord";
    ''' the first name not found among the trimmed route names sets KzFehler and is returned, and
    ''' KzFehler is never reset here.
    ''' </summary>
    Private Sub P23_RoutenPruefung(ByRef KzFehler As Boolean, ByRef FehlerRoute As String)
        Dim Tabellenindex As Byte
        Dim Tabellenindex2 As Short
        Dim Tabulatorzeichen As Short

        For Tabellenindex2 = 1 To Tak_Index
            If Len(RTrim(Tak_Route(Tabellenindex2))) <> 0 Then
                Tabulatorzeichen = Len(RTrim(Tak_Route(Tabellenindex2))) - 3
                For Tabellenindex = 1 To EEP_RoutenAnz
                    If Mid(Tak_Route(Tabellenindex2), 4, Tabulatorzeichen) = RTrim(EEP_RoutenName(Tabellenindex)) Then
                        ' A matching route skips the error lines and continues with the next Tak
                        ' entry.
                        GoTo RoutenKzOK
                    End If
                Next
                KzFehler = True
                FehlerRoute = RTrim(Mid(Tak_Route(Tabellenindex2), 4, Tabulatorzeichen))
                Exit Sub
            End If
RoutenKzOK:
        Next
    End Sub

End Class
