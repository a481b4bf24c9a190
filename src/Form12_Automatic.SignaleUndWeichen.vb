' Builds contact, message and signal entries as name/value pairs in the shared Plx_Kontakte
' buffer, edits buffered XML values, and writes a new XML file. P42 and P44 frame each block with
' markers such as "*AnfKon*", "*AnfMel*", "*AnfZie*", "*AnfSig*" and "*End*". They fill the blocks
' from the KonParm, UmkParm, MelParm and SigParm arrays, and P54 grows the buffer as it goes. P51
' to P56 each change the first matching entry in the Xml_Name/Xml_Value tables. P60 streams
' PlxTemp2.Xml to a new file and buffers the Fuhrpark element into those tables. It then lets P61
' refill Plx_Kontakte and writes both the buffer and the new pairs back before closing Fuhrpark.
Partial Public Class Form12_Automatic
    Inherits System.Windows.Forms.Form

    '=================================================================================================================(Beginn)

    'Daten aus PlanEx.xml:

    'Felder für Einlesen erforderlicher 
    'Parameter  aus Parameter.mdb:
    Private UmkParmName() As String
    ''' <summary>
    ''' P42 writes entries 0 through 26 of these paired arrays, so both need at least 27 elements.
    ''' It overwrites only entries 0, 2 and 3 and emits the other entries as they already are.
    ''' </summary>
    Private UmkParmValue() As String

    'Felder für Addieren, Kontaktelemente zur VarPlanX-Datei

    Private Plx_KontDim As Int16

    '=================================================================================================================(Beginn)
    '  Kopfsignale aufbereiten, ein- und Ausgänge für diese definieren:

    Private Sub P42_KopfSignalAufbereiten(ByRef x As Int16)
        ' P42 gets a distance from P43, then appends up to three contact blocks and one message
        ' block to Plx_Kontakte, starting at Plx_KontInd.
        Dim Igno As Single
        Dim WirkDisEndignal As Single
        Dim einKey As Byte
        Dim Sich_Flug As Boolean

        ' WirkDisEndignal starts at 0 and stays 0 for function codes that P43 does not handle.
        ' Sich_Flug is never assigned by P43.
        P43_WirkungsDistanzErmitteln(x, WirkDisEndignal, einKey, Sich_Flug)

        '   Einfahrsignal behandeln

        Dim Hilfs_String As String
        Dim IgnoHilf As Single
        Dim Ind As Byte

        ' For "K" only the message block below is written. Every other code first gets a KonParm
        ' block, an UmkParm block and a second KonParm block.
        If Tak_Funktion(x) = "K" Then
        Else
            ' The KonParmValue entries are shared with P44 and the second block below. Only these
            ' indices are reset here, and all others are emitted with whatever they already hold.
            KonParmValue(0) = "100"
            KonParmValue(2) = "0"
            KonParmValue(3) = "1"
            KonParmValue(6) = "1"
            KonParmValue(7) = "0"
            KonParmValue(10) = "0"
            KonParmValue(19) = "2"
            KonParmValue(23) = ""

            Hilfs_String = Tak_EEPKontaktZiel(x).ToString

            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)

            KonParmValue(26) = Hilfs_String

            ' Each pair takes two slots: the name at Plx_KontInd and the value at Plx_KontInd + 1.
            ' Both are written before P54 advances the index by 2.
            Plx_Kontakte(Plx_KontInd) = "*AnfKon*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()
            ' The loop runs 0 to 28, which is 29 pairs, so KonParmName and KonParmValue need at
            ' least 29 elements.
            For Ind = 0 To 28
                Plx_Kontakte(Plx_KontInd) = KonParmName(Ind)
                Plx_Kontakte(Plx_KontInd + 1) = KonParmValue(Ind)
                Call P54_Plx_KontIndErhoehen()
            Next Ind
            Plx_Kontakte(Plx_KontInd) = "*End*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()

            UmkParmValue(0) = "200"
            UmkParmValue(2) = "1"
            UmkParmValue(3) = "0"

            Plx_Kontakte(Plx_KontInd) = "*AnfKon*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()
            For Ind = 0 To 26
                Plx_Kontakte(Plx_KontInd) = UmkParmName(Ind)
                Plx_Kontakte(Plx_KontInd + 1) = UmkParmValue(Ind)
                Call P54_Plx_KontIndErhoehen()
            Next Ind
            Plx_Kontakte(Plx_KontInd) = "*End*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()

            '   VorSignal behandeln

            IgnoHilf = WirkDisEndignal / 2
            ' The second contact sits at half the distance, so for "H" with GlAnl_Winkel 0 the
            ' value is 7400 / 2 = 3700.
            Hilfs_String = IgnoHilf.ToString
            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
            KonParmValue(0) = Hilfs_String
            KonParmValue(2) = "1"
            KonParmValue(3) = "0"
            KonParmValue(6) = "0"
            KonParmValue(7) = "0"
            ' Entry 10 receives the delay from Tak_Verzoegerung, where the first block wrote "0".
            Hilfs_String = Tak_Verzoegerung(x).ToString
            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
            KonParmValue(10) = Hilfs_String
            KonParmValue(19) = "1"
            KonParmValue(23) = ""
            Hilfs_String = Tak_EEPKontaktZiel(x).ToString
            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
            KonParmValue(26) = Hilfs_String
            Plx_Kontakte(Plx_KontInd) = "*AnfKon*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()
            For Ind = 0 To 28
                Plx_Kontakte(Plx_KontInd) = KonParmName(Ind)
                Plx_Kontakte(Plx_KontInd + 1) = KonParmValue(Ind)
                Call P54_Plx_KontIndErhoehen()
            Next Ind
            Plx_Kontakte(Plx_KontInd) = "*End*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()
        End If

        ' The message block is written for every function code. It takes the current
        ' EEP_KeyId_High and then increments it, so each block built this way gets the next id.
        MelParmValue(0) = "300"
        MelParmValue(1) = "1"
        MelParmValue(2) = "1"
        MelParmValue(3) = "0"
        MelParmValue(5) = SigName_KoE                                        'Signalname
        Hilfs_String = EEP_KeyId_High.ToString
        Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
        MelParmValue(6) = Hilfs_String
        EEP_KeyId_High = EEP_KeyId_High + 1

        ' Signal entry 1 carries the full distance, for example 7400, while the second contact
        ' above used 3700.
        SigParmValue(0) = "2"
        Hilfs_String = WirkDisEndignal.ToString
        Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
        SigParmValue(1) = Hilfs_String

        Plx_Kontakte(Plx_KontInd) = "*AnfMel*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        Call P54_Plx_KontIndErhoehen()

        For Ind = 0 To 6
            Plx_Kontakte(Plx_KontInd) = MelParmName(Ind)
            Plx_Kontakte(Plx_KontInd + 1) = MelParmValue(Ind)
            Call P54_Plx_KontIndErhoehen()
        Next Ind

        ' The "*AnfZie*" name goes in one slot and the converted contact target in the paired
        ' value slot.
        Plx_Kontakte(Plx_KontInd) = "*AnfZie*"

        Hilfs_String = Tak_EEPKontaktZiel(x).ToString
        Call P11_PunktKommaWandlung("KtoP", Hilfs_String)

        Plx_Kontakte(Plx_KontInd + 1) = Hilfs_String
        Call P54_Plx_KontIndErhoehen()

        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        Call P54_Plx_KontIndErhoehen()

        Plx_Kontakte(Plx_KontInd) = "*AnfSig*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        Call P54_Plx_KontIndErhoehen()

        For Ind = 0 To 1
            Plx_Kontakte(Plx_KontInd) = SigParmName(Ind)
            Plx_Kontakte(Plx_KontInd + 1) = SigParmValue(Ind)
            Call P54_Plx_KontIndErhoehen()
        Next Ind

        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        Call P54_Plx_KontIndErhoehen()

        ' By marker count, this "*End*" matches "*AnfMel*", so the Zie and Sig blocks sit inside
        ' the message block.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        Call P54_Plx_KontIndErhoehen()
    End Sub
    '=================================================================================================================(Beginn)

    Private Sub P43_WirkungsDistanzErmitteln(ByRef x As Int16, ByRef w As Single, ByRef g As Byte, ByRef KzStart As Boolean)

        ' P43 sets w from the function code and GlAnl_Winkel. It sets g to 12 only for "W" and
        ' "O", and never assigns KzStart. Other codes leave all outputs as the caller passed them.
        Dim Ind As Byte
        Dim Ind_s As Byte
        Dim Mes_Pos As Char

        Select Case Tak_Funktion(x)
            Case "H"
                ' For GlAnl_Winkel 0 the value is 74 * 100 = 7400, for 1 it is 3400, and any other
                ' angle gives 2000.
                Select Case GlAnl_Winkel
                    Case 0
                        w = 74 * 100
                    Case 1
                        w = 34 * 100
                    Case Else
                        w = 20 * 100
                End Select
            Case "K", "U"
                Select Case GlAnl_Winkel
                    Case 0
                        w = 72 * 100
                    Case 1
                        w = 32 * 100
                    Case Else
                        w = 18 * 100
                End Select
            Case "W"
                g = 12
                ' w ends as the last nonzero entry among the first ten, times 100 minus 200. For
                ' example {50, 80, 0} gives 4800, then 7800, and the loop stops at the zero. If
                ' the first entry is 0, w is left unchanged.
                Ind = 0
                Do
                    If GlSym_BahnstGlTeile(Ind) = 0 Then Exit Do
                    w = GlSym_BahnstGlTeile(Ind) * 100 - 200
                    Ind = Ind + 1
                    If Ind > 9 Then Exit Do
                Loop
            Case "O"
                g = 12
                ' Only the first entry is used and there is no zero check, so 50 gives 4800 and 0
                ' gives -200.
                w = GlSym_BahnstGlTeile(0) * 100 - 200
        End Select
    End Sub
    '=================================================================================================================(Beginn)
    ' Parameter für Weichensignale bereitstellen:  

    Private Sub P44_SignaleSteuerstrecken(ByRef x As Int16)

        ' P44 appends a contact block and/or a message block for one route entry. In both blocks
        ' LageOnk becomes signal entry 1.
        Dim IPlanEx As Byte
        Dim Hilfs_String As String
        Dim LageOnk As Int16

        ' For "K", the ZielTyp values "S", "R" and "M" give 3000, 4700 and 6400. Any other ZielTyp
        ' leaves LageOnk at 0.
        Select Case Tak_Funktion(x)
            Case "K"
                Select Case Tak_ZielTyp(x)
                    Case "S"
                        LageOnk = 3000
                    Case "R"
                        LageOnk = 4700
                    Case "M"
                        LageOnk = 6400
                    Case Else
                End Select
            Case "X"
                LageOnk = 6984
            Case Else
                LageOnk = 6984
                ' The contact block is written for every code except "K" and "X". Entry 0 is
                ' "1000" for "H" and "1200" for all other codes.
                If Tak_Funktion(x) = "H" Then
                    Hilfs_String = "1000"
                Else
                    Hilfs_String = "1200"
                End If
                Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
                KonParmValue(0) = Hilfs_String
                KonParmValue(2) = "1"
                KonParmValue(3) = "0"
                KonParmValue(6) = "1"
                KonParmValue(7) = "0"
                KonParmValue(10) = "0"
                If Tak_Funktion(x) = "F" Then
                    KonParmValue(19) = "1"
                Else
                    KonParmValue(19) = "2"
                End If
                KonParmValue(23) = ""

                Hilfs_String = Tak_EEPKontaktZiel(x).ToString
                Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
                KonParmValue(26) = Hilfs_String
                Plx_Kontakte(Plx_KontInd) = "*AnfKon*"
                Plx_Kontakte(Plx_KontInd + 1) = ""
                Call P54_Plx_KontIndErhoehen()
                For IPlanEx = 0 To 28
                    Plx_Kontakte(Plx_KontInd) = KonParmName(IPlanEx)
                    Plx_Kontakte(Plx_KontInd + 1) = KonParmValue(IPlanEx)
                    Call P54_Plx_KontIndErhoehen()
                Next IPlanEx
                Plx_Kontakte(Plx_KontInd) = "*End*"
                Plx_Kontakte(Plx_KontInd + 1) = ""
                Call P54_Plx_KontIndErhoehen()
        End Select

        '         Signaleingänge aufbereiten:

        If Tak_Funktion(x) = "F" Or Tak_Funktion(x) = "H" Then
        Else
            ' The message block is skipped for "F" and "H". As a result "F" and "H" get only a
            ' contact block, "K" and "X" only a message block, and every other code gets both.
            MelParmValue(0) = "100"
            MelParmValue(1) = "1"
            MelParmValue(2) = "1"
            MelParmValue(3) = "0"
            MelParmValue(5) = SigName_Unsi                                   'Signalname
            Hilfs_String = EEP_KeyId_High.ToString
            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
            MelParmValue(6) = Hilfs_String
            EEP_KeyId_High = EEP_KeyId_High + 1

            ' Tak_Umkehr selects signal value "1", and otherwise "2" is used.
            If Tak_Umkehr(x) Then
                SigParmValue(0) = "1"
            Else
                SigParmValue(0) = "2"
            End If
            ' For "K" with ZielTyp "R" this gives "4700". For "X" and other codes it gives "6984".
            Hilfs_String = LageOnk.ToString
            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)
            SigParmValue(1) = Hilfs_String

            Plx_Kontakte(Plx_KontInd) = "*AnfMel*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()

            For IPlanEx = 0 To 6
                Plx_Kontakte(Plx_KontInd) = MelParmName(IPlanEx)
                Plx_Kontakte(Plx_KontInd + 1) = MelParmValue(IPlanEx)
                Call P54_Plx_KontIndErhoehen()
            Next IPlanEx
            Plx_Kontakte(Plx_KontInd) = "*AnfZie*"

            Hilfs_String = Tak_EEPKontaktZiel(x).ToString
            Call P11_PunktKommaWandlung("KtoP", Hilfs_String)


            Plx_Kontakte(Plx_KontInd + 1) = Hilfs_String

            Call P54_Plx_KontIndErhoehen()

            Plx_Kontakte(Plx_KontInd) = "*End*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()

            Plx_Kontakte(Plx_KontInd) = "*AnfSig*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()

            For IPlanEx = 0 To 1
                Plx_Kontakte(Plx_KontInd) = SigParmName(IPlanEx)
                Plx_Kontakte(Plx_KontInd + 1) = SigParmValue(IPlanEx)
                Call P54_Plx_KontIndErhoehen()
            Next IPlanEx

            Plx_Kontakte(Plx_KontInd) = "*End*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()

            ' This second "*End*" closes the "*AnfMel*" block opened above.
            Plx_Kontakte(Plx_KontInd) = "*End*"
            Plx_Kontakte(Plx_KontInd + 1) = ""
            Call P54_Plx_KontIndErhoehen()
        End If
    End Sub
    '=================================================================================================================(Beginn)
    'P51_WeichenGrundstSKMVeraendern

    Private Sub P51_WeichenGrundstSKMVeraendern()

        ' Acts only when Plx_GleisNr is not above AnzStrassen_SKM and that track's entry is "A".
        ' It then sets the first buffered "weichenstellung" value to "2". Without such an entry
        ' nothing changes.
        Dim Ind As Byte
        Dim IndMax As Byte

        If Plx_GleisNr > AnzStrassen_SKM Then Exit Sub
        If WeichenGrundSt_SKM(Plx_GleisNr) <> "A" Then Exit Sub

        For Ind = 0 To Xml_Index - 1
            If Xml_Name(Ind) = "weichenstellung" Then
                Xml_Value(Ind) = "2"
                Exit For
            End If
        Next
    End Sub
    '=================================================================================================================(Beginn)
    'P52_WeichenGrundstSKSVeraendern

    Private Sub P52_WeichenGrundstSKSVeraendern()

        ' Same rule as P51, but checked against AnzStrassen_SKS and WeichenGrundSt_SKS.
        Dim Ind As Byte
        Dim IndMax As Byte

        If Plx_GleisNr > AnzStrassen_SKS Then Exit Sub
        If WeichenGrundSt_SKS(Plx_GleisNr) <> "A" Then Exit Sub

        For Ind = 0 To Xml_Index - 1
            If Xml_Name(Ind) = "weichenstellung" Then
                Xml_Value(Ind) = "2"
                Exit For
            End If
        Next
    End Sub

    'P53_GleisStilEinsetzen()

    Private Sub P53_GleisStilEinsetzen()
        ' P53 sets the first buffered "stil" value, choosing GlAnl_StilId when EEP_Stil is "101"
        ' and SteuStrId otherwise.
        Dim Strg_GlStil As String
        Dim Strg_SteuStil As String
        Dim Index As Int16
        ' The "##0" format always yields at least one digit, so 0 becomes "0" and 120 becomes
        ' "120". CShort throws OverflowException for values outside the Int16 range.
        Strg_GlStil = CShort(GlAnl_StilId).ToString("##0")
        Strg_SteuStil = CShort(SteuStrId).ToString("##0")

        Dim IndMax As Int16

        For Index = 0 To Xml_Index - 1
            If Xml_Name(Index) = "stil" Then
                If EEP_Stil = "101" Then
                    Xml_Value(Index) = Strg_GlStil
                Else
                    Xml_Value(Index) = Strg_SteuStil
                End If
                Exit For
            End If
        Next
    End Sub

    '=================================================================================================================(Beginn)

    '   Einfügen von Kontakt(element)inhalten

    Private Sub P54_Plx_KontIndErhoehen()

        ' Grows Plx_Kontakte before the next pair is needed. With Plx_KontDim 30 and index 28, the
        ' test 28 > 27 raises the size to 60, and the next pair lands at 30 and 31. The first pair
        ' is written before the first call, so the array must already hold at least two elements.
        If Plx_KontInd > Plx_KontDim - 3 Then
            Plx_KontDim = Plx_KontDim + 30
            ReDim Preserve Plx_Kontakte(Plx_KontDim)
        End If
        Plx_KontInd = Plx_KontInd + 2
    End Sub
    '=================================================================================================================(Beginn)
    'P55_AdressVersatzUndOberleitung

    Private Sub P55_AdressVersatzUndOberleitung()

        ' P55 shifts the first position vector by Plx_Diff_X and Plx_Diff_Y times 100, then sets
        ' the first "data" value to "1" when GlAnl_Oberleitung is set.
        Dim Ind As Byte
        Dim IndMax As Byte
        Dim IndXmlV As Byte
        Dim VektorX As Single
        Dim VektorY As Single

        For IndXmlV = 0 To Xml_Index - 1
            ' A vector counts only when the entry four places after "Vektor" is "Pos". VB's And
            ' evaluates both sides, so Xml_Value must extend four places past the last buffered
            ' entry.
            If Xml_Name(IndXmlV) = "Vektor" And Xml_Value(IndXmlV + 4) = "Pos" Then
                ' Each value is converted with "PtoK" before Convert.ToSingle and back with "KtoP"
                ' afterwards. For example, X 12.5 with Plx_Diff_X 3 becomes 312.5.
                Call P11_PunktKommaWandlung("PtoK", Xml_Value(IndXmlV + 1))
                VektorX = Convert.ToSingle(Xml_Value(IndXmlV + 1))
                VektorX = VektorX + Plx_Diff_X * 100          'Anlagenkopf
                Xml_Value(IndXmlV + 1) = VektorX.ToString
                Call P11_PunktKommaWandlung("KtoP", Xml_Value(IndXmlV + 1))
                Call P11_PunktKommaWandlung("PtoK", Xml_Value(IndXmlV + 2))
                VektorY = Convert.ToSingle(Xml_Value(IndXmlV + 2))
                VektorY = VektorY + Plx_Diff_Y * 100         'Anlagenkopf
                Xml_Value(IndXmlV + 2) = VektorY.ToString
                Call P11_PunktKommaWandlung("KtoP", Xml_Value(IndXmlV + 2))
                Exit For
            End If
        Next

        'Oberleitung ein

        If Not GlAnl_Oberleitung Then Exit Sub

        ' Only the first "data" entry is changed, and only when GlAnl_Oberleitung is set.
        For Ind = 0 To Xml_Index - 1
            If Xml_Name(Ind) = "data" Then
                Xml_Value(Ind) = "1"
                Exit For
            End If
        Next
    End Sub
    '=================================================================================================================(Beginn)

    Private Sub P56_GleisHoeheEinsetzen()

        ' P56 uses the same vector search as P55 and writes the third value after "Vektor":
        ' GlAnl_GlHoehe when Plx_SchaltKreis is "G", and -5000 otherwise.
        Dim Ind As Byte
        Dim IndMax As Byte
        Dim IndXmlV As Byte
        Dim VektorX As Single
        Dim VektorY As Single

        For IndXmlV = 0 To Xml_Index - 1
            If Xml_Name(IndXmlV) = "Vektor" And Xml_Value(IndXmlV + 4) = "Pos" Then
                If Plx_SchaltKreis = "G" Then
                    Xml_Value(IndXmlV + 3) = GlAnl_GlHoehe.ToString
                Else
                    Xml_Value(IndXmlV + 3) = CStr(-5000)
                End If
                Exit For
            End If
        Next
    End Sub

    '=================================================================================================================(Beginn)
    'P60_SchaltAutosEinfuegen:
    Private Sub P60_SchaltAutosEinfuegen(ByRef DSN As String)
        ' P60 copies PlxTemp2.Xml to a new file node by node. Nodes outside Fuhrpark are written
        ' at once. Nodes inside Fuhrpark are buffered and written back together with the pairs P61
        ' produces.
        Dim Write_Document As String = ""
        Dim FuhrparkEin As Boolean
        Dim ZugEin As Boolean
        Dim SigEin As Boolean
        Dim Empty As Boolean
        Dim FuhrparkLeer As Boolean
        Dim UTF8WithoutBOM As New System.Text.UTF8Encoding
        Dim y As Long

        Empty = False
        FuhrparkEin = False
        ZugEin = False
        SigEin = False
        'Dateierzeugung des PlanEx-Spiegels bestimmen und Dateierzeugung vorbereiten:
        For y = 1 To Len(GlAnl_EEPAnlage)
            ' The output name is the layout file name with "_Neu" placed before the last dot;
            ' "Plan.xml" becomes "Plan_Neu.xml".
            If y = InStrRev(GlAnl_EEPAnlage, ".") Then
                ' If the name has no dot, InStrRev returns 0, no position matches, and the output
                ' name equals GlAnl_EEPAnlage.
                Write_Document = Write_Document & "_Neu"
            End If
            Write_Document = Write_Document & Mid(GlAnl_EEPAnlage, y, 1)
        Next y
        'Dateien behandeln:
        Dim Read_Document As String
        'Lesedatei:
        Read_Document = Pfad_PlanEx & "TempFile\PlxTemp2.Xml"
        'lesedokument anbinden:
        Dim reader As New System.Xml.XmlTextReader(Read_Document)
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        reader.XmlResolver = Nothing
        ' The parameterless UTF8Encoding constructor writes no byte order mark.
        Dim writer As New System.Xml.XmlTextWriter(Write_Document, UTF8WithoutBOM)
        Dim x As Int16
        ' Before the first Read the reader is on no element, so this yields False.
        Empty = reader.IsEmptyElement
        AnzReads = 0
        ' The reader's own XML declaration, and also whitespace and comment nodes, fall to Case
        ' Else and are not copied.
        writer.WriteStartDocument()  '<?xml version="1.0" encoding="utf-8">
        Do While reader.Read()              'readen=y bis Datei-Ende read()=true
            AnzReads = AnzReads + 1
            Select Case reader.NodeType 'So lang read() <> 0 ist, rufe die folgenden Prozeduren auf:
                Case System.Xml.XmlNodeType.EndElement     'Fuhrpark ---->
                    If reader.Name = "Fuhrpark" Then 'Wenn readen =  Fuhrpark, dann ....
FuhrparkEnde:
                        'ersetze Fuhrpark, er wird neu aufgebaut:
                        'Fuhrpark dazu wird gelöscht:
                        FuhrparkEin = False

                        ' The pair buffer is restarted and P61 is called for x 0 to 5 to fill it,
                        ' before anything from Fuhrpark is written.
                        Plx_KontInd = 0
                        For x = 0 To 5
                            Call P61_SchaltAutosErstellen(x)
                        Next x
                        ' The stored types are XmlNodeType values: 1 Element, 2 Attribute, 3 Text,
                        ' 15 EndElement. The buffered Fuhrpark start element comes first, so
                        ' replay reopens Fuhrpark.
                        For y = 0 To Xml_Index - 1
                            Select Case Xml_NodeType(y)
                                Case 1
                                    'Element-Anfang einfügen
                                    writer.WriteStartElement(Xml_Name(y))
                                    ' An empty element is closed once no attribute follows. For
                                    ' <Achse a="1"/>, stored as [1 Achse] [2 a], the close happens
                                    ' at the attribute.
                                    If Xml_NodeType(y + 1) <> 2 And Xml_KzLeer(y) Then
                                        'Element-Ende einfügen
                                        writer.WriteEndElement()
                                    End If
                                Case 2
                                    'Attributsmerkmale und -werte einfügen
                                    writer.WriteAttributeString(Xml_Name(y), Xml_Value(y))
                                    ' The attribute carries its element's empty flag, so the last
                                    ' attribute closes a self-closing element.
                                    If Xml_NodeType(y + 1) <> 2 And Xml_KzLeer(y) Then
                                        'Element-Ende einfügen
                                        writer.WriteEndElement()
                                    End If
                                Case 3
                                    'Text einfügen
                                    If SigEin And Xml_Name(y - 1) = "KontaktZiel" Then
                                        writer.WriteString(EEP_KontaktZiel)
                                    Else
                                        writer.WriteString(Xml_Value(y))
                                    End If
                                Case 15
                                    'Element-Ende einfügen
                                    writer.WriteEndElement()
                            End Select
                        Next

                        ' The last written pair is at Plx_KontInd - 2, so an empty buffer gives no
                        ' iterations. The "*Anf...*" and "*End*" markers must balance so that the
                        ' following WriteEndElement closes Fuhrpark.
                        For y = 0 To Plx_KontInd - 2 Step 2
                            Select Case Plx_Kontakte(y)
                                Case "*AnfZvb*"
                                    'Start Element einfügen
                                    writer.WriteStartElement("Zugverband")
                                Case "*AnfOrt*"
                                    'Start Element einfügen
                                    writer.WriteStartElement("Gleisort")
                                Case "*AnfRol*"
                                    'Start Element einfügen
                                    writer.WriteStartElement("Rollmaterial")
                                Case "*AnfZgm*"
                                    'Start Element einfügen
                                    writer.WriteStartElement("Zugmaschine")
                                Case "*AnfMot*"
                                    'Start Element einfügen
                                    writer.WriteStartElement("Motor")
                                Case "*AnfGtr*"
                                    writer.WriteStartElement("Getriebe")
                                Case "*AnfGng*"
                                    writer.WriteStartElement("Gang")
                                Case "*AnfMod*"
                                    writer.WriteStartElement("Modell")
                                Case "*AnfAch*"
                                    writer.WriteStartElement("Achse")
                                Case "*End*"
                                    'Elementende einfügen
                                    writer.WriteEndElement()
                                ' Any other name becomes an attribute of the element opened last,
                                ' so pairs must follow their start marker before any nested start.
                                Case Else
                                    'Attribut einfügen
                                    writer.WriteAttributeString(Plx_Kontakte(y), Plx_Kontakte(y + 1))
                            End Select
                        Next y
                        'Fuhrpark Ende einfügen:
                        writer.WriteEndElement()
                    Else
                        ' End tags inside Fuhrpark are buffered with the empty flag of the last
                        ' element read. Replay reads that flag only for types 1 and 2.
                        If FuhrparkEin Then
                            Xml_NodeType(Xml_Index) = reader.NodeType
                            Xml_Name(Xml_Index) = reader.Name
                            Xml_Value(Xml_Index) = reader.Value
                            Xml_KzLeer(Xml_Index) = Empty
                            Call P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                        Else
                            'Element-Ende einfügen
                            writer.WriteEndElement()
                        End If
                    End If

                Case System.Xml.XmlNodeType.Element      'beginn einer LevelMarke in Xml

                    ' The flag is read here, while the reader is still on the element and before
                    ' MoveToNextAttribute moves it onto the attributes.
                    Empty = reader.IsEmptyElement

                    If reader.Name = "Fuhrpark" Then 'Wenn readen =  Fuhrpark, dann ....
                        'ersetze Fuhrpark, er wird neu aufgebaut:
                        'Fuhrpark dazu wird gelöscht:
                        FuhrparkEin = True
                        'Neuansatz Xml_Index
                        Xml_Index = 0
                        ' Clearing the slots 0 to Xml_Dim makes the replay's look-ahead past the
                        ' last entry see 0 instead of a leftover 2. The arrays therefore need
                        ' Xml_Dim + 1 elements.
                        For x = 0 To Xml_Dim
                            Xml_NodeType(Xml_Index) = 0
                            Xml_Index = Xml_Index + 1
                        Next x
                        Xml_Index = 0
                        ' A self-closing Fuhrpark has no end tag. It is buffered as open and ended
                        ' after its attributes, as <Fuhrpark></Fuhrpark> would be.
                        FuhrparkLeer = Empty
                        Empty = False
                    End If

                    ' The replay loop needs P13_NaechsterTabellenPlatz to leave Xml_Index one past
                    ' the last stored entry.
                    If FuhrparkEin Then
                        Xml_NodeType(Xml_Index) = reader.NodeType
                        Xml_Name(Xml_Index) = reader.Name
                        Xml_Value(Xml_Index) = reader.Value
                        Xml_KzLeer(Xml_Index) = Empty
                        Call P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                        Do While reader.MoveToNextAttribute()  'So lang Attributeinträge in Xml-Element sind rufe die folgende Prozedur auf:
                            Xml_NodeType(Xml_Index) = reader.NodeType
                            Xml_Name(Xml_Index) = reader.Name
                            Xml_Value(Xml_Index) = reader.Value
                            Xml_KzLeer(Xml_Index) = Empty
                            Call P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                        Loop
                        If FuhrparkLeer Then GoTo FuhrparkEnde
                    Else
                        'Write Arttributsname:
                        writer.WriteStartElement(reader.Name)
                        ' Outside Fuhrpark each element and its attributes are copied directly.
                        Do While reader.MoveToNextAttribute()  'So lang Attributeinträge in Xml-Element sind rufe die folgende Prozedur auf:
                            'Attribut einfügen:
                            writer.WriteAttributeString(reader.Name, reader.Value)
                        Loop
                        ' The reader produces no EndElement node for a self-closing element, so it
                        ' is closed here.
                        If Empty Then writer.WriteEndElement()  'Element-Ende einfügen
                    End If
                Case System.Xml.XmlNodeType.Text
                    ' Text inside Fuhrpark is buffered, and replay writes it back in its original
                    ' position.
                    If FuhrparkEin Then
                        Xml_NodeType(Xml_Index) = reader.NodeType
                        Xml_Name(Xml_Index) = reader.Name
                        Xml_Value(Xml_Index) = reader.Value
                        Xml_KzLeer(Xml_Index) = Empty
                        Call P13_NaechsterTabellenPlatz(Xml_Index, Xml_Dim)
                    Else
                        writer.WriteString(reader.Value)
                    End If
                Case Else
            End Select
        Loop                                        'Schließe Datei und beende Suche
        reader.Close()
        writer.Close()
    End Sub
    '=================================================================================================================(Ende1)

End Class
