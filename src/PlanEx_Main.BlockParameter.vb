' Loads block parameters from text files into shared arrays, writes the in-memory duty plan to the
' layout file, resets the route table for one plan entry, and looks up a track style by id. P65
' reads two fixed-column files: the angle-specific file fills the address and length tables, and
' Blockparm_WALL fills the per-slot track attributes. P66 appends key=value lines to
' GlAnl_PfadName and stops each list at its sentinel (255, 999 or eight blanks). P67 writes those
' same sentinels, so a reset route ends at its first step in P66.
Partial Public Class PlanEx_Main

  ''' <summary>
  ''' Lines beginning with "-" are skipped; every other line must fit the fixed column layout, or
  ''' CByte or Convert throws. A "=" line copies all eight slots of an earlier track, so that
  ''' track's lines must come first in the file.
  ''' </summary>
  Public Shared Sub P65_BlockParameterLesen()

    Dim BlArt, BlSpu, BlSpa, BlF2 As Byte
    Dim f As System.IO.StreamReader
    Dim Parm As Char
    Dim PfadName As String
    Dim PId As Double
    Dim RecTyp As Byte
    Dim sBuffer As String
    Dim SpaNr As Byte
    Dim SpaWert As Single
    Dim WinkelSkm As Short
    Dim Zuweis As String
    '
    '--- Anhand Anlage-Winkel ermitteln, aus welcher Parameterdatei ein Record zu lesen ist
    Parm = GlAnl_Winkel.ToString
    Zuweis = "_W "
    Mid$(Zuweis, 3, 1) = Parm
    PfadName = Pfad_PlanEx & "Einstellungen\" & "Blockparm" & Zuweis & ".txt"
    ' ParmWinkel is updated only after this whole file has been read without an exception.
    f = System.IO.File.OpenText(PfadName)
    Try
    '
    While f.Peek <> -1                     'solange End-of-File nicht erreicht ist
      sBuffer = f.ReadLine()
      If Mid$(sBuffer, 1, 1) <> "-" Then     'Kommentar-Zeile überlesen
        BlArt = CByte(Mid$(sBuffer, 1, 2))   'Block-Art
        BlSpu = CByte(Mid$(sBuffer, 4, 1))   'Block-Spur unten
        ' Format "AA?T=S": the block type is in columns 1–2 and the lower track in column 4. The
        ' source track S is copied slot by slot into track T.
        If Mid$(sBuffer, 5, 1) = "=" Then
          BlF2 = CByte(Mid$(sBuffer, 6, 1))  'Block-Spur unten
          For SpaNr = 0 To 7
            GBlock_Adresse(BlArt, BlSpu, SpaNr) = GBlock_Adresse(BlArt, BlF2, SpaNr)
            GBlock_Laenge(BlArt, BlSpu, SpaNr) = GBlock_Laenge(BlArt, BlF2, SpaNr)
          Next
        Else
          ' Column 6 holds a 1-based slot digit, 1 to 8. The digit 0 gives -1, which does not fit
          ' in a Byte and throws. Addresses and lengths are 9-character fields in columns 8–16 and
          ' 18–26, parsed with the current culture's decimal separator.
          SpaNr = CByte(Mid$(sBuffer, 6, 1)) - 1
          SpaWert = Convert.ToSingle(Mid$(sBuffer, 8, 9))
          GBlock_Adresse(BlArt, BlSpu, SpaNr) = SpaWert
          SpaWert = Convert.ToSingle(Mid$(sBuffer, 18, 9))
          GBlock_Laenge(BlArt, BlSpu, SpaNr) = SpaWert
        End If
      End If
    End While
    '
    ParmWinkel = GlAnl_Winkel
    Finally
      f.Close()
    End Try
    '
    PfadName = Pfad_PlanEx & "Einstellungen\" & "Blockparm_WALL" & ".txt"
    ' This file has its own column layout: block type in columns 1–2, track in column 5, and "="
    ' in column 6 with the source track in column 7.
    f = System.IO.File.OpenText(PfadName)
    Try
    '
    While f.Peek <> -1                     'solange End-of-File nicht erreicht ist
      sBuffer = f.ReadLine()
      If Mid$(sBuffer, 1, 1) <> "-" Then     'Kommentar-Zeile überlesen
        BlArt = CByte(Mid$(sBuffer, 1, 2))   'Block-Art
        BlSpu = CByte(Mid$(sBuffer, 5, 1))   'Block-Spur unten
        If Mid$(sBuffer, 6, 1) = "=" Then
          BlF2 = CByte(Mid$(sBuffer, 7, 1))  'Block-Spur unten
          For SpaNr = 0 To 7
            GBlock_LfdGlNr(BlArt, BlSpu, SpaNr) = GBlock_LfdGlNr(BlArt, BlF2, SpaNr)
            GBlock_GleisTyp(BlArt, BlSpu, SpaNr) = GBlock_GleisTyp(BlArt, BlF2, SpaNr)
            GBlock_KzHoehe(BlArt, BlSpu, SpaNr) = GBlock_KzHoehe(BlArt, BlF2, SpaNr)
            GBlock_KzWinkel(BlArt, BlSpu, SpaNr) = GBlock_KzWinkel(BlArt, BlF2, SpaNr)
            GBlock_Kruemmung(BlArt, BlSpu, SpaNr) = GBlock_Kruemmung(BlArt, BlF2, SpaNr)
            GBlock_Ext_Anf(BlArt, BlSpu, SpaNr) = GBlock_Ext_Anf(BlArt, BlF2, SpaNr)
            GBlock_Ext_End(BlArt, BlSpu, SpaNr) = GBlock_Ext_End(BlArt, BlF2, SpaNr)
            GBlock_Int_Anf(BlArt, BlSpu, SpaNr) = GBlock_Int_Anf(BlArt, BlF2, SpaNr)
            GBlock_Int_End(BlArt, BlSpu, SpaNr) = GBlock_Int_End(BlArt, BlF2, SpaNr)
            GBlock_Int_Abz(BlArt, BlSpu, SpaNr) = GBlock_Int_Abz(BlArt, BlF2, SpaNr)
            GBlock_Int_Koa(BlArt, BlSpu, SpaNr) = GBlock_Int_Koa(BlArt, BlF2, SpaNr)
            GBlock_Fol_Anf(BlArt, BlSpu, SpaNr) = GBlock_Fol_Anf(BlArt, BlF2, SpaNr)
            GBlock_Fol_End(BlArt, BlSpu, SpaNr) = GBlock_Fol_End(BlArt, BlF2, SpaNr)
            GBlock_Fol_Abz(BlArt, BlSpu, SpaNr) = GBlock_Fol_Abz(BlArt, BlF2, SpaNr)
            GBlock_Fol_Koa(BlArt, BlSpu, SpaNr) = GBlock_Fol_Koa(BlArt, BlF2, SpaNr)
          Next
        Else
          ' The slot digit in column 10 is used twice: minus one as the array index, and unchanged
          ' as GBlock_LfdGlNr. A line with slot "3" therefore stores 3 at index 2.
          SpaNr = CByte(Mid$(sBuffer, 10, 1)) - 1
          GBlock_LfdGlNr(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 10, 1))
          ' Each attribute is a single digit at a fixed column.
          GBlock_GleisTyp(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 15, 1))
          GBlock_KzHoehe(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 19, 1))
          GBlock_KzWinkel(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 23, 1))
          GBlock_Kruemmung(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 27, 1))
          GBlock_Ext_Anf(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 32, 1))
          GBlock_Ext_End(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 36, 1))
          GBlock_Int_Anf(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 41, 1))
          GBlock_Int_End(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 45, 1))
          GBlock_Int_Abz(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 49, 1))
          GBlock_Int_Koa(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 53, 1))
          GBlock_Fol_Anf(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 58, 1))
          GBlock_Fol_End(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 62, 1))
          GBlock_Fol_Abz(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 66, 1))
          GBlock_Fol_Koa(BlArt, BlSpu, SpaNr) = CByte(Mid$(sBuffer, 70, 1))
        End If
      End If
    End While
    '
    Finally
      f.Close()
    End Try
    '
    '
  End Sub

  ''' <summary>
  ''' The file is opened in Append mode, so this output follows whatever was already written to
  ''' GlAnl_PfadName. The string templates below are reused for every line; Mid$ overwrites only the
  ''' "nnn"/"x" placeholders at fixed positions.
  ''' </summary>
  Public Shared Sub P66_DienstPlanErgaenzen()

    Dim fs As New System.IO.FileStream(GlAnl_PfadName.ToString, System.IO.FileMode.Append)
    ' Declared as Object, so the WriteLine calls are late-bound.
    Dim s As Object = New System.IO.StreamWriter(fs)
    Dim t1 As String             'Zwischen-String temporär
    Dim tGleis, tZiel, tZug As String
    Dim IdxFilt As Byte
    Dim IdxDij As Byte
    Dim IdxSta As Byte
    Dim IdxZwe As Short
    Dim IdxZiel As Byte
    Dim IdxWeg As Byte
    Dim IdxFolg As Byte
    '
    Dim TextStaWeich As String = "StartGleis"
    '
    t1 = "StaZiGleis=X=nnn,Y=nnn"
    ' Writes at most 26 coordinate pairs and stops at the first X of 255. In
    ' "StaZiGleis=X=nnn,Y=nnn", X occupies columns 14–16 and Y columns 20–22.
    For IdxSta = 0 To 25
      If StaZi_Gleis_X(IdxSta) = 255 Then Exit For
      Mid$(t1, 14, 3) = StaZi_Gleis_X(IdxSta).ToString("000")
      Mid$(t1, 20, 3) = StaZi_Gleis_Y(IdxSta).ToString("000")
      s.WriteLine(t1)
    Next IdxSta
    If KzExportForm Then
      t1 = "AnzStrassenSKM=" & AnzStrassen_SKM.ToString("0000")
      s.WriteLine(t1)
      '
      For IdxZwe = 0 To AnzStrassen_SKM
        If WeichenGrundSt_SKM(IdxZwe) = "A" Then
          t1 = "WchenGrdStMFuer=" & IdxZwe.ToString("0000")
          s.WriteLine(t1)
        End If
      Next
      t1 = "AnzStrassenSKS=" & AnzStrassen_SKS.ToString("0000")
      s.WriteLine(t1)
      '
      For IdxZwe = 0 To AnzStrassen_SKS
        If WeichenGrundSt_SKS(IdxZwe) = "A" Then
          t1 = "WchenGrdStSFuer=" & IdxZwe.ToString("0000")
          s.WriteLine(t1)
        End If
      Next
    End If
    '
    t1 = "DienstPlanNextIndex=" & DiPla_Index.ToString("000")
    s.WriteLine(t1)
    tGleis = "DienstPlan=Index=nnn,"
    tZiel = "ZielGleisIndex=nnn,"
    tZug = "WegIndex=nnn,X=nnn,Y=nnn,N=n,M=n,S=n,V=x,W=x,R=x,K=nnn"
    ' This guard is needed because, with an index of 0, DiPla_Index - 1 would be -1 and CByte
    ' would throw.
    If DiPla_Index <> 0 Then
      For IdxDij = 0 To CByte(DiPla_Index - 1)
        If DiPla_StartGleis(IdxDij) = 255 Then Exit For
        Mid$(tGleis, 18, 3) = IdxDij.ToString("000")
        t1 = tGleis & "StartGleis=" & DiPla_StartGleis(IdxDij).ToString("000")
        s.WriteLine(t1)
        t1 = tGleis & "ZielGleisPlus=" & DiPla_ZielGleisPlus(IdxDij)
        s.WriteLine(t1)
        t1 = tGleis & "ZweitWeg=" & DiPla_ZweitWeg(IdxDij)
        s.WriteLine(t1)
        t1 = tGleis & "RichtUmkehr=" & DiPla_RichtUmkehr(IdxDij)
        s.WriteLine(t1)
        t1 = tGleis & "Verzoegerung=" & DiPla_Verzoegerung(IdxDij).ToString("0000")
        s.WriteLine(t1)
        t1 = tGleis & "Prioritaet=" & DiPla_Prioritaet(IdxDij)
        s.WriteLine(t1)
        t1 = tGleis & "StandardFilter=" & DiPla_StandFilter(IdxDij)
        s.WriteLine(t1)
        t1 = tGleis & "RoutenFilter=" & DiPla_RoutenFilter(IdxDij)
        s.WriteLine(t1)
        ' Up to eight destinations are written per plan entry. The first destination of 255 ends
        ' the list.
        For IdxZiel = 0 To 7
          If DiPla_ZielGleise(IdxDij, IdxZiel) = 255 Then Exit For
          Mid$(tZiel, 16, 3) = IdxZiel.ToString("000")
          t1 = tGleis & tZiel & "ZielGleis=" & DiPla_ZielGleise(IdxDij, IdxZiel).ToString("000")
          s.WriteLine(t1)
          For IdxWeg = 0 To 25
            ' 999 marks an empty conflict slot; all 26 slots are scanned rather than stopping at
            ' the first empty one.
            If DiPla_WeiStraKonflikte(IdxDij, IdxZiel, IdxWeg) <> 999 Then
              t1 = tGleis & tZiel & "KonflikteZiel=" & DiPla_WeiStraKonflikte(IdxDij, IdxZiel, IdxWeg).ToString("000")
              s.WriteLine(t1)
            End If
          Next
          ' A step is written before its X is tested. The terminating step with X = 255 is
          ' therefore saved too, and it marks the route's end in the file.
          For IdxFolg = 0 To CByte(DiPla_DimWeg - 1)
            Mid$(tZug, 10, 3) = IdxFolg.ToString("000")
            Mid$(tZug, 16, 3) = DiPla_Weg_X(IdxDij, IdxZiel, IdxFolg).ToString("000")
            Mid$(tZug, 22, 3) = DiPla_Weg_Y(IdxDij, IdxZiel, IdxFolg).ToString("000")
            If Not DiPla_Weg_N(IdxDij, IdxZiel, IdxFolg) Then Mid$(tZug, 28, 1) = "0" Else Mid$(tZug, 28, 1) = "1"
            If Not DiPla_Weg_M(IdxDij, IdxZiel, IdxFolg) Then Mid$(tZug, 32, 1) = "0" Else Mid$(tZug, 32, 1) = "1"
            If Not DiPla_Weg_S(IdxDij, IdxZiel, IdxFolg) Then Mid$(tZug, 36, 1) = "0" Else Mid$(tZug, 36, 1) = "1"
            Mid$(tZug, 40, 1) = DiPla_Weg_V(IdxDij, IdxZiel, IdxFolg)
            Mid$(tZug, 44, 1) = DiPla_Weg_W(IdxDij, IdxZiel, IdxFolg)
            Mid$(tZug, 48, 1) = DiPla_Weg_R(IdxDij, IdxZiel, IdxFolg)
            Mid$(tZug, 52, 3) = DiPla_Weg_K(IdxDij, IdxZiel, IdxFolg).ToString("000")
            t1 = tGleis & tZiel & tZug
            s.WriteLine(t1)
            If DiPla_Weg_X(IdxDij, IdxZiel, IdxFolg) = 255 Then Exit For
          Next
        Next IdxZiel
        ' A filter of eight spaces ends the list. The bound DiPla_DimFilter is inclusive.
        For IdxFilt = 0 To DiPla_DimFilter
          If DiPla_Filter(IdxDij, IdxFilt) = "        " Then Exit For
          t1 = tGleis & "Filter=" & DiPla_Filter(IdxDij, IdxFilt)
          s.WriteLine(t1)
        Next IdxFilt
      Next IdxDij
    End If
    ' Closing the writer flushes the buffered lines. The confirmation message appears only if no
    ' write threw first.
    s.Close()
    MessageBox.Show("Gleis-Anlage wurde gespeichert", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
  End Sub

  ''' <summary>
  ''' The parameter selects the first array dimension, the plan entry. All eight routes are reset,
  ''' each for steps 0 through DiPla_DimWeg inclusive. That is one step more than P66 writes.
  ''' </summary>
  Public Shared Sub P67_WegeTabelleGrundstellen(ByRef IdxZiel As Byte)

    Dim IdxFolg As Byte
    Dim IdxWeg As Byte

    For IdxWeg = 0 To 7
      For IdxFolg = 0 To DiPla_DimWeg
        ' 255 in X is the end-of-route marker that P66 checks. The "X" characters and 999 fill the
        ' remaining fields with defaults.
        DiPla_Weg_X(IdxZiel, IdxWeg, IdxFolg) = 255
        DiPla_Weg_Y(IdxZiel, IdxWeg, IdxFolg) = 255
        DiPla_Weg_N(IdxZiel, IdxWeg, IdxFolg) = False
        DiPla_Weg_M(IdxZiel, IdxWeg, IdxFolg) = False
        DiPla_Weg_S(IdxZiel, IdxWeg, IdxFolg) = False
        DiPla_Weg_V(IdxZiel, IdxWeg, IdxFolg) = "X"c
        DiPla_Weg_W(IdxZiel, IdxWeg, IdxFolg) = "X"c
        DiPla_Weg_R(IdxZiel, IdxWeg, IdxFolg) = "X"c
        DiPla_Weg_K(IdxZiel, IdxWeg, IdxFolg) = 999
      Next
    Next
  End Sub

  ''' <summary>
  ''' s must be a four-digit, zero-padded id. An id of 7 matches only "0007", not "7". On a match, b
  ''' gets the style name and i gets its index.
  ''' </summary>
  Public Shared Sub P68_GleisStilBezErmitteln(ByRef s As String, ByRef b As String, ByRef i As Short)

    Dim IdxGSt As Short
    Dim TestGSt As String
    Dim TestGStI As Short

    For IdxGSt = 0 To GleisStileAnz
      TestGStI = CShort(GleisStileId(IdxGSt))
      TestGSt = TestGStI.ToString("0000")
      If TestGSt = s Then
        b = GleisStile(IdxGSt)
        i = IdxGSt
        Exit Sub
      End If
    Next
    ' When no id matches, including an empty s, the result falls back to style 0 rather than
    ' signalling an error.
    b = GleisStile(0)
    i = 0
  End Sub

End Class
