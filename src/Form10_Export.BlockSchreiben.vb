' Writes one track block file (.bl7) per section of the control-track grid and works out how a
' grid region is split into sections. P54 creates the file, writes the header and walks the
' section cell by cell, calling P55 for each occupied cell. P55 fills the shared track fields for
' each piece of the cell's symbol and hands them to P12_GleisSchreiben, using P56/P57 to adjust
' follow flags and P58 for heights. P62 widens each section column by column until P63's weighted
' piece count passes 500, and P61 and P64 apply the same weights (1, 2, 4, 8 by symbol class) to
' whole regions and to one section. P54 writes the piece count it is given into the header before
' any piece, so that count must already match what P55 will write.
Imports System.IO

Partial Public Class Form10_Export
	Inherits System.Windows.Forms.Form

#Region "Common Sub"

	''' <summary>
	''' Cells are addressed as SteuStr_Symbol(column, row): xl..xh are columns and yl..yh are rows,
	''' while the loop variables x and y hold the row and the column. LfdIdNr starts at 0 for each
	''' file, and P55 raises it by one per written piece, so IDs are numbered within the file.
	''' </summary>
	Private Sub P54_GleisBlock(ByRef SteuBlock_Typ As Char, ByRef SteuBlock_Name As String, ByRef a As Byte, ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte, ByRef LfdBlockNr As String, ByRef AnzStrTeilBlock As Integer) ' Gleis Block schreiben
		Dim LfdIdNr As Integer
		Dim Adr_Breite_imSymbol As Single
		Dim Adr_Hoehe As Integer
		Dim y As Byte
		Dim x As Byte
		Dim FBIN As String
		Dim BlockBinary As FileStream
		Dim BWriter As Object
		Dim gr As Byte
		Dim ht As Byte

		LfdIdNr = 0

		FBIN = PlanEx_Main.Pfad_EEP & "Blocks\Track_objects_Street\" & PlanEx_Main.GlAnl_Name
		System.IO.Directory.CreateDirectory(FBIN)
		' FileMode.Create overwrites an existing file of the same name in the layout's folder.
		BlockBinary = New FileStream(FBIN & "\" & SteuBlock_Name & LfdBlockNr & ".bl7", FileMode.Create)
		Try
		BWriter = New BinaryWriter(BlockBinary)

		' Frame height is a 400 margin plus one 1745.9 step fewer than the row count, stored
		' negative: 3 rows give 400 + 2 * 1745.9 = 3891.8, stored as -3891.8.
		gr = yh - yl + 1
		Rahmen_Hoehe = 400 + ((gr - 1) * 1745.9)
		Rahmen_Hoehe = Rahmen_Hoehe * (-1)

		ht = xh - xl + 1
		' Width uses every column: 2 columns give 400 + 2 * 1745.9 = 3891.8.
		Rahmen_Breite = 400 + (ht * 1745.9)

		' Without BauAuspraegung the frame grows by 400 for the extra piece written after the
		' grid, and the count is raised here because the header is written before the pieces.
		If PlanEx_Main.BauAuspraegung < 1 Then
			Rahmen_Hoehe = Rahmen_Hoehe - 400
			AnzStrTeilBlock += 1
		End If

		' BWriter is typed Object, so each Write binds at run time to the overload for the field's
		' type; those field types fix the header's byte layout.
		BWriter.Write(Datei_Kennung_SK)
		BWriter.Write(Rahmen_Breite)
		BWriter.Write(Rahmen_Hoehe)
		BWriter.Write(Anzahl_Immos)
		BWriter.Write(AnzStrTeilBlock)

		Gleisstil_ID = Convert.ToInt32(PlanEx_Main.TempStrGlId)
		Kz_Oberleit = 0

		For x = yl To yh
			TextBox6.Text = x.ToString("000")
			TextBox6.Refresh()
			Adr_Breite_imSymbol = 200
			' Row base height from the top: with Rahmen_Hoehe -3891.8 and row offset 1 this gives
			' 3891.8 - 200 - 1745.9 = 1945.9, rounded to 1946 as Integer.
			Adr_Hoehe = (Rahmen_Hoehe * (-1)) - 200 - ((x - yl) * 1745.9)

			For y = xl To xh
				TextBox7.Text = y.ToString("000")
				TextBox7.Refresh()

				' 255 marks an empty cell; X still advances past it, so columns stay aligned.
				If Not PlanEx_Main.SteuStr_Symbol(y, x) = 255 Then
					Dim s As Byte = PlanEx_Main.SteuStr_Symbol(y, x)
					Dim r As Byte = PlanEx_Main.SteuStr_Ausrichtung(y, x)
					' Arguments go as column, row, matching P55's x, y.
					P55_GleisParameter(BlockBinary, SteuBlock_Typ, SteuBlock_Name, Adr_Breite_imSymbol, Adr_Hoehe, LfdIdNr, _
						s, r, _
						y, x, xl, xh, yl, yh)
				End If

				Adr_Breite_imSymbol += 1745.9
			Next
		Next

		' Adds one piece of symbol 0 in the first column of the row below the section; r = 9 tells
		' P55 to place it at the version-derived Z height. yh is raised first so this row passes
		' P55's neighbour range test, and as yh is ByRef the raised value also reaches the caller.
		If PlanEx_Main.BauAuspraegung < 1 Then
			y = xl
			yh += 1
			x = yh
			Dim s As Byte = 0
			Dim r As Byte = 9
			Adr_Hoehe = (Rahmen_Hoehe * (-1)) - 200 - ((x - yl) * 1745.9) + 1345.9
			P55_GleisParameter(BlockBinary, SteuBlock_Typ, SteuBlock_Name, 200, Adr_Hoehe, LfdIdNr, _
				s, r, _
				y, x, xl, xh, yl, yh)
		End If

		TextBox6.Text = ""
		TextBox7.Text = ""
		GroupBox9.Refresh()
		BlockBinary.Flush()
		Finally
		' The stream is closed on success and on any exception; a file already created stays on
		' disk with whatever was written.
		BlockBinary.Close()
		End Try
	End Sub

	''' <summary>
	''' Writes each piece of symbol s in orientation r, up to 8 and ending at the first zero in
	''' SBlock_LfdGlNr, by filling the class-level track fields and calling P12_GleisSchreiben once
	''' per piece. x is the cell's column and y its row.
	''' </summary>
	Private Sub P55_GleisParameter(ByRef BlockBinary As FileStream, ByRef SteuBlock_Typ As Char, ByRef SteuBlock_Name As String, ByRef Adr_Breite_imSymbol As Single, ByRef Adr_Hoehe As Integer, ByRef LfdIdNr As Integer, ByRef s As Byte, ByRef r As Byte, ByRef x As Byte, ByRef y As Byte, ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte) 'Schreiben der Track Parameter in die Datei !
		Dim j As Byte
		Dim ElementTyp As Byte
		Dim nx As Byte
		Dim ny As Byte
		Dim ans_s As Byte
		Dim ans_r As Byte
		Dim KorrFolgeAnf As Byte
		Dim KorrFolgeEnd As Byte
		Dim temp_Hoehe As Long
		Dim Pos_Z_TPO As Boolean
		Dim Version As Single
		Dim Versions_Z As Single

		' r = 9 is a marker, not an orientation; it is reset to 0 so the table lookups below use
		' orientation 0.
		If r = 9 Then ' bei Tunnel TPO Version ermitteln um die Positionierung in Z zu erzeugen
			r = 0
			Pos_Z_TPO = True
			' Takes four two-digit numbers from fixed positions of Anlage_Version: the first is
			' kept in Versions_Z, the others give Version = 10*b + 10*c + d, e.g. b = 1, c = 2, d
			' = 3 gives 33.
			Version = Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 31, 2))
			Versions_Z = Version
			Version = Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 42, 2)) * 10
			Version += (Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 45, 2)) * 10)
			Version += Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 48, 2))
			Dim vz As String
			' The block type picks the integer part (M 100, S 200, R 300) and Version fills the
			' three places after the comma, so type M with 33 gives "100,033". Convert.ToSingle
			' reads it with the current culture, so it is 100.033 only where the comma is the
			' decimal separator.
			Select Case SteuBlock_Typ
				Case Chr(77) ' "M"
					vz = "100,   "
				Case Chr(82) ' "R"
					vz = "300,   "
				Case Chr(83) ' "S"
					vz = "200,   "
			End Select
			Mid(vz, 5, 3) = Version.ToString("000")
			Version = Convert.ToSingle(vz)
			' Example: first number 12 plus 100.033 gives 112.033, and Pos_Z later becomes
			' 11203.3.
			Versions_Z += Version
		Else
			Pos_Z_TPO = False
		End If

		For j = 0 To 7
			If SBlock_LfdGlNr(s, r, j) = 0 Then Exit For

			' The track values are class-level fields read by P12_GleisSchreiben, so each one is
			' set before that call.
			GUID1_4 = GBlock_GUID1_4(SBlock_GleisTyp(s, r, j))
			GUID5_8 = GBlock_GUID5_8(SBlock_GleisTyp(s, r, j))
			GUID9_12 = GBlock_GUID9_12(SBlock_GleisTyp(s, r, j))
			GUID13_16 = GBlock_GUID13_16(SBlock_GleisTyp(s, r, j))

			Kruemmung = BlockTab_Kruemmung_SK(SBlock_Kruemmung(s, r, j))
			Torsion = 0
			Fuehrungsv = 0
			Laenge = SBlock_Laenge(s, r, j)
			AnfClsId = GBlock_GUID1_4(SBlock_GleisTyp(s, r, j))
			' Pos_X is the cell's left base plus the piece's offset within the symbol; Pos_Y adds
			' the table height difference for the piece's height code.
			Pos_X = Adr_Breite_imSymbol + SBlock_Adresse(s, r, j)
			Pos_Y = Adr_Hoehe + BlockTab_HoehenDiff_SK(SBlock_KzHoehe(s, r, j))

			' Hoehe abhängig von BauAuspraegung (im Texturenbuch) TPO bei Tracks
			If Pos_Z_TPO Then
				Pos_Z = Versions_Z * 100
			Else
				' For pieces other than the tunnel piece, BauAuspraegung > 0 puts every piece at
				' -5000; otherwise P58 hands out a new, one lower reference number per piece,
				' divided by 10.
				If PlanEx_Main.BauAuspraegung > 0 Then
					Pos_Z = -5000 '-50m (easysky)
				Else
					' Hoehe nach RefNr
					P58_TempHoeheErmitteln(SteuBlock_Typ, x, y, temp_Hoehe)
					Pos_Z = temp_Hoehe / 10
				End If
			End If

			Dir_X = BlockTab_AbzwWinkel_SK(SBlock_KzWinkel(s, r, j), 0)
			Dir_Y = BlockTab_AbzwWinkel_SK(SBlock_KzWinkel(s, r, j), 1)
			Dir_Z = 0
			Nor_X = BlockTab_AbzwWinkel_SK(SBlock_KzWinkel(s, r, j), 2)
			Nor_Y = BlockTab_AbzwWinkel_SK(SBlock_KzWinkel(s, r, j), 3)
			Nor_Z = 0
			Bin_X = 0
			Bin_Y = 0
			Bin_Z = 1
			' Each piece takes the next ID in the file, and its signature is looked up by that ID.
			LfdIdNr += 1
			Gleis_ID = LfdIdNr
			Signatur = LfdSigNrSK(LfdIdNr)
			ErstFolge1 = SBlock_Fol_Anf(s, r, j)
			ErstFolge2 = SBlock_Fol_End(s, r, j)
			ErstFolge3 = SBlock_Fol_Abz(s, r, j)
			ErstFolge4 = SBlock_Fol_Koa(s, r, j)

			' Internal connections are 1-based indexes among this cell's pieces, offset by the
			' cell's first ID: first ID 10 and index 3 give 12.
			If Not SBlock_Int_Anf(s, r, j) = 0 Then 'Interner Anschluß
				VerbAnf_ID = SBlock_Int_Anf(s, r, j) - 1 + PlanEx_Main.SteuStr_LfdGlId_TeilBl(x, y)
				VerbAnf_Sig = LfdSigNrSK(VerbAnf_ID)
			Else 'Externer Anschluß
				' External codes pick the neighbour cell: 2 the next column, 5 the previous
				' column, 7 the next row, anything else the previous row; ElementTyp selects which
				' of the neighbour's pieces is linked through GlNrTab_SK.
				Select Case SBlock_Ext_Anf(s, r, j)
					Case 2
						nx = x + 1
						ny = y
						ElementTyp = 1
					Case 5
						nx = x - 1
						ny = y
						ElementTyp = 4
					Case 7
						nx = x
						ny = y + 1
						ElementTyp = 6
					Case Else
						nx = x
						ny = y - 1
						ElementTyp = 7
				End Select
				' A neighbour that is empty or outside the section gets no link and clears the
				' follow flag; otherwise P56 may set the flag to 1 when the symbol pair is listed.
				If Not PlanEx_Main.SteuStr_Symbol(nx, ny) = 255 And _
				 nx <= xh And nx >= xl And ny <= yh And ny >= yl Then ' keine Folgeprüfung wenn Anschluß außerhalb des Blockes
					Dim ans_GleisTyp As Byte = PlanEx_Main.SteuStr_Symbol(nx, ny)
					Dim ans_Ausrichtung As Byte = PlanEx_Main.SteuStr_Ausrichtung(nx, ny)
					VerbAnf_ID = PlanEx_Main.SteuStr_LfdGlId_TeilBl(nx, ny) + PlanEx_Main.GlNrTab_SK(ans_GleisTyp, ans_Ausrichtung, ElementTyp)
					VerbAnf_Sig = LfdSigNrSK(VerbAnf_ID)
					P56_KorrFolgeAnf(s, r, ans_GleisTyp, ans_Ausrichtung, KorrFolgeAnf)
					If Not KorrFolgeAnf = 0 Then
						ErstFolge1 = KorrFolgeAnf
					End If
				Else
					VerbAnf_ID = 0
					VerbAnf_Sig = 0
					ErstFolge1 = 0
				End If
			End If

			' Same handling as the start connection, except that P57 may set the flag to 2.
			If Not SBlock_Int_End(s, r, j) = 0 Then
				VerbEnd_ID = SBlock_Int_End(s, r, j) - 1 + PlanEx_Main.SteuStr_LfdGlId_TeilBl(x, y)
				VerbEnd_Sig = LfdSigNrSK(VerbEnd_ID)
			Else
				Select Case SBlock_Ext_End(s, r, j)
					Case 2
						nx = x + 1
						ny = y
						ElementTyp = 1
					Case 5
						nx = x - 1
						ny = y
						ElementTyp = 4
					Case 7
						nx = x
						ny = y + 1
						ElementTyp = 6
					Case Else
						nx = x
						ny = y - 1
						ElementTyp = 7
				End Select
				If Not PlanEx_Main.SteuStr_Symbol(nx, ny) = 255 And _
				 nx <= xh And nx >= xl And ny <= yh And ny >= yl Then ' keine Folgeprüfung wenn Anschluß außerhalb des Blockes
					Dim ans_GleisTyp As Byte = PlanEx_Main.SteuStr_Symbol(nx, ny)
					Dim ans_Ausrichtung As Byte = PlanEx_Main.SteuStr_Ausrichtung(nx, ny)
					VerbEnd_ID = PlanEx_Main.SteuStr_LfdGlId_TeilBl(nx, ny) + PlanEx_Main.GlNrTab_SK(ans_GleisTyp, ans_Ausrichtung, ElementTyp)
					VerbEnd_Sig = LfdSigNrSK(VerbEnd_ID)
					P57_KorrFolgeEnd(s, r, ans_GleisTyp, ans_Ausrichtung, KorrFolgeEnd)
					If Not KorrFolgeEnd = 0 Then
						ErstFolge2 = KorrFolgeEnd
					End If
				Else
					VerbEnd_ID = 0
					VerbEnd_Sig = 0
					ErstFolge2 = 0
				End If
			End If

			' Branch and Koa links are only resolved inside the cell; without one, ID, signature
			' and follow flag are all 0.
			If Not SBlock_Int_Abz(s, r, j) = 0 Then
				VerbAbz_ID = SBlock_Int_Abz(s, r, j) - 1 + PlanEx_Main.SteuStr_LfdGlId_TeilBl(x, y)
				VerbAbz_Sig = LfdSigNrSK(VerbAbz_ID)
			Else
				VerbAbz_ID = 0
				VerbAbz_Sig = 0
				ErstFolge3 = 0
			End If

			If Not SBlock_Int_Koa(s, r, j) = 0 Then
				VerbKoa_ID = SBlock_Int_Koa(s, r, j) - 1 + PlanEx_Main.SteuStr_LfdGlId_TeilBl(x, y)
				VerbKoa_Sig = LfdSigNrSK(VerbKoa_ID)
			Else
				VerbKoa_ID = 0
				VerbKoa_Sig = 0
				ErstFolge4 = 0
			End If

			'******* nach dieser Beschreibung kann der Track geschrieben werden
			P12_GleisSchreiben(BlockBinary)
		Next

	End Sub

#End Region

#Region "Verbindung prüfen"
	''' <summary>
	''' Builds keys of a two-digit symbol plus a one-digit orientation, e.g. s = 7, r = 2 gives
	''' "072", and looks through the 24 rows of TabFolgeKorrAnf for rows starting with this cell's
	''' key. In such a row, up to 11 neighbour keys sit at characters 5, 9, 13 and so on; the first
	''' match sets 1, otherwise the result stays 0.
	''' </summary>
	Private Sub P56_KorrFolgeAnf(ByRef s As Byte, ByRef r As Byte, ByRef ans_s As Byte, ByRef ans_r As Byte, ByRef KorrFolgeAnf As Byte) '(anschluß an Ziel von Anfahrt)
		Dim TabTextX As String
		Dim AnSTabTextX As String
		Dim BlockVerb As String
		Dim j As Byte
		Dim k As Byte

		TabTextX = "   "
		Mid(TabTextX, 1, 2) = s.ToString("00")
		Mid(TabTextX, 3, 1) = r.ToString("0")
		AnSTabTextX = "   "
		Mid(AnSTabTextX, 1, 2) = ans_s.ToString("00")
		Mid(AnSTabTextX, 3, 1) = ans_r.ToString("0")

		KorrFolgeAnf = 0
		For j = 0 To 23
			BlockVerb = Mid(TabFolgeKorrAnf(j), 1, 3)
			If TabTextX = Mid(TabFolgeKorrAnf(j), 1, 3) Then
				For k = 0 To 10
					BlockVerb = Mid(TabFolgeKorrAnf(j), 5 + (k * 4), 3)
					If AnSTabTextX = Mid(TabFolgeKorrAnf(j), 5 + (k * 4), 3) Then
						KorrFolgeAnf = 1
						Exit Sub
					End If
				Next
			End If
		Next

	End Sub

	''' <summary>
	''' Same search over TabFolgeKorrEnd with up to 8 neighbour keys per row; a match sets 2.
	''' </summary>
	Private Sub P57_KorrFolgeEnd(ByRef s As Byte, ByRef r As Byte, ByRef ans_s As Byte, ByRef ans_r As Byte, ByRef KorrFolgeEnd As Byte) '(anschlußn an Ziel von Ende)
		Dim TabTextX As String
		Dim AnSTabTextX As String
		Dim BlockVerb As String
		Dim j As Byte
		Dim k As Byte

		TabTextX = "   "
		Mid(TabTextX, 1, 2) = s.ToString("00")
		Mid(TabTextX, 3, 1) = r.ToString("0")
		AnSTabTextX = "   "
		Mid(AnSTabTextX, 1, 2) = ans_s.ToString("00")
		Mid(AnSTabTextX, 3, 1) = ans_r.ToString("0")

		KorrFolgeEnd = 0
		For j = 0 To 23
			BlockVerb = Mid(TabFolgeKorrEnd(j), 1, 3)
			If TabTextX = Mid(TabFolgeKorrEnd(j), 1, 3) Then
				For k = 0 To 7
					BlockVerb = Mid(TabFolgeKorrEnd(j), 5 + (k * 4), 3)
					If AnSTabTextX = Mid(TabFolgeKorrEnd(j), 5 + (k * 4), 3) Then
						KorrFolgeEnd = 2
						Exit Sub
					End If
				Next
			End If
		Next

	End Sub

	''' <summary>
	''' Returns the current reference counter of the block type and lowers it by one, so successive
	''' calls for one type get descending values; for any other type Hoehe keeps the value it had.
	''' </summary>
	Private Sub P58_TempHoeheErmitteln(ByRef SteuBlock_Typ As Char, ByRef x As Byte, ByRef y As Byte, ByRef Hoehe As Long)
		Dim temp_y As Short
		Select Case SteuBlock_Typ
			Case Chr(83) ' "S"
				Hoehe = RefNr_SKS
				temp_y = ((RefNr_SKS * -1) - 20000)
				RefNr_SKS -= 1
			Case Chr(82) ' "R"
				Hoehe = RefNr_SKR
				temp_y = (RefNr_SKR * -1) - 30000
				RefNr_SKR -= 1
			Case Chr(77) ' "M"
				Hoehe = RefNr_SKM
				temp_y = (RefNr_SKM * -1) - 40000
				RefNr_SKM -= 1
		End Select
	End Sub

#End Region

#Region "Block Aufteilung"

	''' <summary>
	''' Weighted piece count of the Setze, Loese and Main regions, indexed (X, Y): symbols 0 to 5
	''' count 1, 6 counts 2, 7 to 10 count 4, 11 counts 8, and 255 or other values add nothing.
	''' </summary>
	Private Sub P61_AnzStrassenElemente()
		Dim SetzeX As Byte
		Dim SetzeY As Byte
		Dim LoeseX As Byte
		Dim LoeseY As Byte
		Dim MainX As Byte
		Dim MainY As Byte

		PlanEx_Main.AnzSK_Setze = 0
		For SetzeX = PlanEx_Main.SteuStr_SetzeX_Low To PlanEx_Main.SteuStr_SetzeX_High
			For SetzeY = PlanEx_Main.SteuStr_SetzeY_Low To PlanEx_Main.SteuStr_SetzeY_High
				Select Case PlanEx_Main.SteuStr_Symbol(SetzeX, SetzeY)
					Case 0, 1, 2, 3, 4, 5 ''normale Gleissymbole
						PlanEx_Main.AnzSK_Setze += 1
					Case 6 ''2xKreuzung
						PlanEx_Main.AnzSK_Setze += 2
					Case 7, 8, 9, 10 ''3x Weichen
						PlanEx_Main.AnzSK_Setze += 4
					Case 11 ''Kreuzungsweichen
						PlanEx_Main.AnzSK_Setze += 8
				End Select
			Next
		Next

		PlanEx_Main.AnzSK_Loese = 0
		For LoeseX = PlanEx_Main.SteuStr_LoeseX_Low To PlanEx_Main.SteuStr_LoeseX_High
			For LoeseY = PlanEx_Main.SteuStr_LoeseY_Low To PlanEx_Main.SteuStr_LoeseY_High
				Select Case PlanEx_Main.SteuStr_Symbol(LoeseX, LoeseY)
					Case 0, 1, 2, 3, 4, 5 ''normale Gleissymbole
						PlanEx_Main.AnzSK_Loese += 1
					Case 6 ''2xKreuzung
						PlanEx_Main.AnzSK_Loese += 2
					Case 7, 8, 9, 10 ''3x Weichen
						PlanEx_Main.AnzSK_Loese += 4
					Case 11 ''Kreuzungsweichen
						PlanEx_Main.AnzSK_Loese += 8
				End Select
			Next
		Next

		PlanEx_Main.AnzSK_Main = 0
		For MainX = PlanEx_Main.SteuStr_MainX_Low To PlanEx_Main.SteuStr_MainX_High
			For MainY = PlanEx_Main.SteuStr_MainY_Low To PlanEx_Main.SteuStr_MainY_High
				Select Case PlanEx_Main.SteuStr_Symbol(MainX, MainY)
					Case 0, 1, 2, 3, 4, 5 ''normale Gleissymbole
						PlanEx_Main.AnzSK_Main += 1
					Case 6 ''2xKreuzung
						PlanEx_Main.AnzSK_Main += 2
					Case 7, 8, 9, 10 ''3x Weichen
						PlanEx_Main.AnzSK_Main += 4
					Case 11 ''Kreuzungsweichen
						PlanEx_Main.AnzSK_Main += 8
				End Select

			Next
		Next
	End Sub

	''' <summary>
	''' Splits columns Blx_Low..Blx_High into sections spanning all rows Bly_Low..Bly_High, filling
	''' X_Low, X_High, Y_Low and Y_High per section and counting them in AnzBloecke. The arrays are
	''' resized only from the fifth section on, so they must already hold four entries.
	''' </summary>
	Private Sub P62_BlockAufteilungFestlegen(ByRef AnzBloecke As Byte, ByRef Blx_Low As Byte, ByRef Blx_High As Byte, ByRef Bly_Low As Byte, ByRef Bly_High As Byte)
		Dim z As Byte
		Dim zwx As Byte
		Dim ZuGross As Boolean
		Dim Blockbreite As Byte
		Dim Bl_Low As Byte

		Blockbreite = Blx_High - Blx_Low + 1

		AnzBloecke = 0
		Bl_Low = Blx_Low
		zwx = Blx_Low

		Do
			AnzBloecke += 1
			If AnzBloecke > 4 Then
				ReDim Preserve X_Low(AnzBloecke - 1)
				ReDim Preserve X_High(AnzBloecke - 1)
				ReDim Preserve Y_Low(AnzBloecke - 1)
				ReDim Preserve Y_High(AnzBloecke - 1)
			End If

			Y_Low(AnzBloecke - 1) = Bly_Low
			Y_High(AnzBloecke - 1) = Bly_High
			X_Low(AnzBloecke - 1) = Bl_Low

			' Widens the current section one column at a time; when P63 reports too many pieces,
			' the section ends at the previous column and the next one starts at the column that
			' failed. Example: if columns 0 to 5 weigh 480 and column 6 brings the total to 520,
			' section 1 is 0 to 5 and section 2 starts at 6.
			Do
				' Past the last column the current section keeps its last accepted column as
				' X_High and the routine ends.
				If zwx > Blx_High Then Exit Sub
				X_High(AnzBloecke - 1) = zwx
				z = AnzBloecke - 1
				P63_BlockGroessenCheck(z, ZuGross)
				If Not ZuGross Then
					zwx += 1
				Else
					Exit Do
				End If
			Loop

			Bl_Low = zwx
			X_High(AnzBloecke - 1) = zwx - 1
		Loop
	End Sub

	''' <summary>
	''' Sums the same weights over section Block's rectangle; up to 500 fits, so exactly 500 is not
	''' too large.
	''' </summary>
	Private Sub P63_BlockGroessenCheck(ByRef Block As Byte, ByRef KzZuGross As Boolean)
		Dim x As Byte
		Dim y As Byte
		Dim SetzSymbol As Byte
		Dim AnzStrinBl As Short

		KzZuGross = False
		AnzStrinBl = 0

		For y = Y_Low(Block) To Y_High(Block)
			For x = X_Low(Block) To X_High(Block)
				SetzSymbol = PlanEx_Main.SteuStr_Symbol(x, y)

				If Not SetzSymbol = 255 Then
					Select Case SetzSymbol
						Case 0, 1, 2, 3, 4, 5 ''normale Gleissymbole
							AnzStrinBl += 1
						Case 6 ''2xKreuzung
							AnzStrinBl += 2
						Case 7, 8, 9, 10 ''3x Weichen
							AnzStrinBl += 4
						Case 11 ''Kreuzungsweichen
							AnzStrinBl += 8
					End Select
				End If
			Next
		Next

		If AnzStrinBl > 500 Then
			KzZuGross = True
		Else
		End If

	End Sub

	''' <summary>
	''' Weighted piece count for one section with the same weights, indexed (column, row) where x
	''' holds the row and y the column.
	''' </summary>
	Private Sub P64_AnzStrImTeilBlock(ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte, ByRef AnzStrTeilBlock As Integer)
		Dim x As Byte
		Dim y As Byte
		Dim AnzStr As Byte

		AnzStrTeilBlock = 0
		For x = yl To yh
			For y = xl To xh
				AnzStr = PlanEx_Main.SteuStr_Symbol(y, x)
				If Not AnzStr = 255 Then
					Select Case AnzStr
						Case 0, 1, 2, 3, 4, 5 ''normale Gleissymbole
							AnzStrTeilBlock += 1
						Case 6 ''2xKreuzung
							AnzStrTeilBlock += 2
						Case 7, 8, 9, 10 ''3x Weichen
							AnzStrTeilBlock += 4
						Case 11 ''Kreuzungsweichen
							AnzStrTeilBlock += 8
					End Select
				End If
			Next
		Next
	End Sub
#End Region
End Class
