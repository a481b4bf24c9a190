''' <summary>
''' Shows a dialog of eight list views, each filled with numbered rows. On load it first moves
''' itself relative to a 1024 by 768 baseline, using the picture size held in PlanEx_Main. It then
''' builds the columns and fills the rows, in that order. Row counts for the first four lists come
''' from two-digit fields in PlanEx_Main.Anlage_Version, and every one of those rows carries the
''' single Form12_Automatic.Plx_Kennung. The last four lists show entries of four Form12_Automatic
''' arrays up to their index counters, and Button1 only closes the form.
''' </summary>
Public Class Form25

#Region " -- Eigene Initialisierungen -- "

#Region " Dim.."

    Dim P As New PlanEx_Main
    Dim F12 As New Form12_Automatic

#End Region

#End Region

    ' *******************************************
    Private Sub Form25_Load(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles MyBase.Load

        Dim myPoint As Point

        ' -----------------------------
#Region " Bildposition berechnen "

        ' The differences are how far the picture size exceeds 1024 by 768. They are written back
        ' into shared PlanEx_Main fields rather than kept locally.
        PlanEx_Main.DiffBreite = PlanEx_Main.BildBreite - 1024
        PlanEx_Main.DiffHöhe = PlanEx_Main.BildHöhe - 768

        ' Half of each difference is added to the base offset of 250,50. For a 1280 by 1024
        ' picture both differences are 256, giving X = 250 + 128 = 378 and Y = 50 + 128 = 178. The
        ' division yields a Double that is rounded when stored into the integer coordinate.
        ' Pictures smaller than the baseline give negative differences and move the form up or
        ' left.
        myPoint.X = 250 + (PlanEx_Main.DiffBreite / 2)
        myPoint.Y = 50 + (PlanEx_Main.DiffHöhe / 2)

        Me.Location = myPoint

#End Region

        ' ---------------------
        P01_AnzeigenVorbereiten()
        ' Must run after P01_AnzeigenVorbereiten, because it indexes Columns(1) and Columns(2),
        ' which exist only once that method has added them.
        P02_AnzeigeDurchfuehren()

    End Sub  ' Form25_load

    ' *******************************************
    Private Sub Button1_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    ' *******************************************
    Private Sub P01_AnzeigenVorbereiten()

        With ListView1
            ' Clear removes items and columns alike, so a second call rebuilds the three columns
            ' instead of adding duplicates. The first column has width 0, which hides each item's
            ' own text so only the Nr. and Vers.Kontr. sub-item columns are seen. The other seven
            ' lists get the same layout.
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView2
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView3
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView4
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView5
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView6
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView7
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

        With ListView8
            .Clear()
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Nr.", 35, HorizontalAlignment.Center)
            .Columns.Add("Vers.Kontr.", 90, HorizontalAlignment.Center)
        End With

    End Sub    ' P01_AnzeigenVorbereiten

    ' *******************************************
    Private Sub P02_AnzeigeDurchfuehren()

        ' --------------------------------------
        ' D01 - Verändert für inhomogen_Vers.Kontrolle 030822
        ' --------------------------------------

        Dim myAnzahl As Byte
        Dim myColIndex As Byte
        Dim myListItem1 As ListViewItem
        Dim myListItem2 As ListViewItem
        Dim myListItem3 As ListViewItem
        Dim myListItem4 As ListViewItem
        Dim myListItem5 As ListViewItem
        Dim myListItem6 As ListViewItem
        Dim myListItem7 As ListViewItem
        Dim myListItem8 As ListViewItem

        ' Mid takes the two characters at 1-based positions 51 and 52 and converts them implicitly
        ' to Byte, so they must be digits: "07" gives seven rows, "00" gives none. The next three
        ' lists read the fields at 54, 57 and 60, each starting three characters after the last.
        myAnzahl = Mid(PlanEx_Main.Anlage_Version, 51, 2)

        For myColIndex = 1 To myAnzahl

            With ListView1
                myListItem1 = New ListViewItem(CStr(myColIndex))
                ' The alignment is reapplied on every pass with the same values, so only the first
                ' pass changes anything.
                ListView1.Columns(1).TextAlign = HorizontalAlignment.Left
                ListView1.Columns(2).TextAlign = HorizontalAlignment.Center
                ' The hidden item text and the Nr. sub-item both hold the running number. The
                ' third column shows the same Plx_Kennung in every row, so these four lists differ
                ' only in their row count.
                myListItem1.SubItems.Add(myColIndex.ToString("#0"))
                myListItem1.SubItems.Add(Form12_Automatic.Plx_Kennung)
                ListView1.Items.Add(myListItem1)
            End With

        Next

        myAnzahl = Mid(PlanEx_Main.Anlage_Version, 54, 2)

        For myColIndex = 1 To myAnzahl

            With ListView2
                myListItem2 = New ListViewItem(CStr(myColIndex))
                ListView2.Columns(1).TextAlign = HorizontalAlignment.Left
                ListView2.Columns(2).TextAlign = HorizontalAlignment.Center
                myListItem2.SubItems.Add(myColIndex.ToString("#0"))
                myListItem2.SubItems.Add(Form12_Automatic.Plx_Kennung)
                ListView2.Items.Add(myListItem2)
            End With

        Next

        myAnzahl = Mid(PlanEx_Main.Anlage_Version, 57, 2)

        For myColIndex = 1 To myAnzahl

            With ListView3
                myListItem3 = New ListViewItem(CStr(myColIndex))
                ListView3.Columns(1).TextAlign = HorizontalAlignment.Left
                ListView3.Columns(2).TextAlign = HorizontalAlignment.Center
                myListItem3.SubItems.Add(myColIndex.ToString("#0"))
                myListItem3.SubItems.Add(Form12_Automatic.Plx_Kennung)
                ListView3.Items.Add(myListItem3)
            End With

        Next

        myAnzahl = Mid(PlanEx_Main.Anlage_Version, 60, 2)

        For myColIndex = 1 To myAnzahl

            With ListView4
                myListItem4 = New ListViewItem(CStr(myColIndex))
                ListView4.Columns(1).TextAlign = HorizontalAlignment.Left
                ListView4.Columns(2).TextAlign = HorizontalAlignment.Center
                myListItem4.SubItems.Add(myColIndex.ToString("#0"))
                myListItem4.SubItems.Add(Form12_Automatic.Plx_Kennung)
                ListView4.Items.Add(myListItem4)
            End With

        Next

        ' Each _Ind value serves as the number of filled entries in the matching zero-based array.
        ' The guard skips the loop when it is zero, since the limit Ind - 1 would then be -1,
        ' which the Byte loop counter cannot hold.
        If Form12_Automatic.VersKon_Gleise_Ind > 0 Then
            For myColIndex = 0 To Form12_Automatic.VersKon_Gleise_Ind - 1
                With ListView5
                    ' Displayed numbers are one-based: with VersKon_Gleise_Ind = 3, array entries
                    ' 0 to 2 appear as rows 1 to 3.
                    myListItem5 = New ListViewItem(CStr(myColIndex + 1))
                    ListView5.Columns(1).TextAlign = HorizontalAlignment.Left
                    ListView5.Columns(2).TextAlign = HorizontalAlignment.Center
                    myListItem5.SubItems.Add((myColIndex + 1).ToString("#0"))
                    myListItem5.SubItems.Add(Form12_Automatic.VersKon_Gleise(myColIndex))
                    ListView5.Items.Add(myListItem5)
                End With
            Next
        End If

        ' Same pattern as the VersKon_Gleise list above, driven by VersKon_SKM_Ind and its array.
        ' ListView7 and ListView8 repeat it for VersKon_SKS and VersKon_SKR.
        If Form12_Automatic.VersKon_SKM_Ind > 0 Then
            For myColIndex = 0 To Form12_Automatic.VersKon_SKM_Ind - 1
                With ListView6
                    myListItem6 = New ListViewItem(CStr(myColIndex + 1))
                    ListView6.Columns(1).TextAlign = HorizontalAlignment.Left
                    ListView6.Columns(2).TextAlign = HorizontalAlignment.Center
                    myListItem6.SubItems.Add((myColIndex + 1).ToString("#0"))
                    myListItem6.SubItems.Add(Form12_Automatic.VersKon_SKM(myColIndex))
                    ListView6.Items.Add(myListItem6)
                End With
            Next
        End If

        If Form12_Automatic.VersKon_SKS_Ind > 0 Then
            For myColIndex = 0 To Form12_Automatic.VersKon_SKS_Ind - 1
                With ListView7
                    myListItem7 = New ListViewItem(CStr(myColIndex + 1))
                    ListView7.Columns(1).TextAlign = HorizontalAlignment.Left
                    ListView7.Columns(2).TextAlign = HorizontalAlignment.Center
                    myListItem7.SubItems.Add((myColIndex + 1).ToString("#0"))
                    myListItem7.SubItems.Add(Form12_Automatic.VersKon_SKS(myColIndex))
                    ListView7.Items.Add(myListItem7)
                End With
            Next
        End If

        If Form12_Automatic.VersKon_SKR_Ind > 0 Then
            For myColIndex = 0 To Form12_Automatic.VersKon_SKR_Ind - 1
                With ListView8
                    myListItem8 = New ListViewItem(CStr(myColIndex + 1))
                    ListView8.Columns(1).TextAlign = HorizontalAlignment.Left
                    ListView8.Columns(2).TextAlign = HorizontalAlignment.Center
                    myListItem8.SubItems.Add((myColIndex + 1).ToString("#0"))
                    myListItem8.SubItems.Add(Form12_Automatic.VersKon_SKR(myColIndex))
                    ListView8.Items.Add(myListItem8)
                End With
            Next
        End If

    End Sub    ' P02_AnzeigeDurchfuehren

End Class
