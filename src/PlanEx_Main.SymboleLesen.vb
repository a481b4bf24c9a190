' Loads every bitmap the plan display uses from the Symbole folder below Pfad_PlanEx into shared
' image fields, all in one pass through P01_Lesen_Symbole. For the four symbol sizes 12, 17, 35
' and 51 pixels, it first fills each slot of GlSym_Bild and GlSym_WeiStra with a separately loaded
' base image. It then cuts square tiles out of horizontal strip bitmaps and draws them onto those
' slots. Contact, rotation, control, toolbar and route-list images are loaded whole, and a small
' offset table is filled. Finally, columns 1 to 3 of the rotation images are passed through
' P03_SymbolDrehen by way of the scratch image GlSym_Temp(4).
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class PlanEx_Main


#Region "Lesen und Darstellen der Symbole"

	''' <summary>
	''' The fill order matters: every tile loop draws into an image that is already in its slot via
	''' Graphics.FromImage, so the base-image loads must come first. A missing or unreadable file
	''' makes Image.FromFile throw, which leaves the remaining fields unfilled.
	''' </summary>
	Public Shared Sub P01_Lesen_Symbole(ByRef MyForm As Form3_Main)

		Dim MyGraphics As System.Drawing.Graphics
		' Width and height are always set to the same value, so every tile is square.
		Dim AktBreite As Short
		Dim AktHoehe As Short
		Dim AktGroesse As Byte
		' Image.FromFile returns an Image; assigning it to this Bitmap variable relies on the
		' implicit narrowing that Option Strict Off allows.
		Dim MyBitmap As System.Drawing.Bitmap
		Dim TempGraphics As System.Drawing.Graphics
		Dim AktStart_X As Short = 0
		' Holds the size index 0 to 3 of the block currently being filled; it is set by hand
		' before each block.
		Dim AkzZaehler As Short
		Dim Zaehler As Short = 0
		Dim Streifen_X As Short = 0
		' Stays 0 throughout, so every tile is taken from the top edge of its strip.
		Dim AktStart_Y As Short = 0

		'Grundsymbole
		GlSym_Grund(0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm12_Grund.bmp")
		' Index 0 to 3 of these arrays stands for the sizes 12, 17, 35 and 51. GlSym_Bild,
		' GlSym_WeiStra and GlSym_Temp use the same mapping for their first index.
		GlSym_Grund(1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm17_Grund.bmp")
		GlSym_Grund(2) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm35_Grund.bmp")
		GlSym_Grund(3) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm51_Grund.bmp")

		GlSym_Block(0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock12_Grund.bmp")
		GlSym_Block(1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock17_Grund.bmp")
		GlSym_Block(2) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock35_Grund.bmp")
		GlSym_Block(3) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock51_Grund.bmp")

		'Initialisieren der Symbole mit den Grundsymbolen 
		For AktStart_X = 0 To 15
			' Each slot gets its own FromFile call, so each holds a distinct Image object. If one
			' shared instance were assigned, each later tile drawn into it would overwrite the
			' others. The third index 0 to 4 matches the Norm, Mark, Block, Fehler and Warn strips
			' read below.
			For Zaehler = 0 To 4
				GlSym_Bild(0, AktStart_X, Zaehler) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm12_Grund.bmp")
			Next Zaehler
			For Zaehler = 0 To 4
				GlSym_Bild(1, AktStart_X, Zaehler) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm17_Grund.bmp")
			Next Zaehler
			For Zaehler = 0 To 4
				GlSym_Bild(2, AktStart_X, Zaehler) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm35_Grund.bmp")
			Next Zaehler
			For Zaehler = 0 To 4
				GlSym_Bild(3, AktStart_X, Zaehler) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm51_Grund.bmp")
			Next Zaehler
		Next AktStart_X

		For AktStart_X = 0 To 23
			' Each size gets 24 slots here, which are filled later from the Fahr strip of that
			' size.
			GlSym_WeiStra(0, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm12_Grund.bmp")
			GlSym_WeiStra(1, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm17_Grund.bmp")
			GlSym_WeiStra(2, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm35_Grund.bmp")
			GlSym_WeiStra(3, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm51_Grund.bmp")
		Next AktStart_X

		'Lesen Symbole
5:      AkzZaehler = 0

		' Tile i of a strip starts at x = i * AktBreite, so these values fix both the tile size
		' and the step between tiles.
		AktBreite = 12
		AktHoehe = 12
		'------------------------------------- Symbole größe 12

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm12.bmp")

		For AktStart_X = 0 To 15
			' Graphics.FromImage throws for images with an indexed pixel format, so the base BMP
			' files must be stored in a non-indexed format.
			TempGraphics = Graphics.FromImage(GlSym_Bild(0, AktStart_X, 0))

			' Example: at size 12, tile 15 starts at 15 * 12 = 180 and covers x 180 to 191, so the
			' strip must be at least 192 pixels wide.
			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			' This DrawImage overload copies the source rectangle unscaled to the slot's top-left
			' corner. Any part of the slot beyond the tile keeps its base-image pixels.
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		' Image.FromFile holds the file open for the lifetime of the image. Disposing the strip
		' releases that file; the slots keep their copied pixels.
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymMark12.bmp")

		For AktStart_X = 0 To 15
			' AkzZaehler is 0 here, so this addresses the same size row as the literal 0 in the
			' previous loop.
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 1))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock12.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 2))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFehler12.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 3))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymWarn12.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 4))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFahr12.bmp")

		For AktStart_X = 0 To 23
			' The Fahr strip holds 24 tiles instead of 16, and they go to GlSym_WeiStra rather
			' than GlSym_Bild.
			TempGraphics = Graphics.FromImage(GlSym_WeiStra(AkzZaehler, AktStart_X))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		'------------------------------------------
		AkzZaehler = 1
		'-------------------------------------- Symbole größe 17

		AktBreite = 17
		' From here on, every index written with AkzZaehler = 1 belongs to the 17-pixel set.
		AktHoehe = 17

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm17.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 0))

			' Example: at size 17, tile 15 starts at 255, so each 16-tile strip of this size must
			' be at least 272 pixels wide, and the Fahr strip at least 408.
			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymMark17.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 1))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock17.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 2))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFehler17.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 3))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymWarn17.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 4))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFahr17.bmp")

		For AktStart_X = 0 To 23
			TempGraphics = Graphics.FromImage(GlSym_WeiStra(AkzZaehler, AktStart_X))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		'---------------------------------------------
		AkzZaehler = 2
		'---------------------------------------------- Symbole größe 35

		AktBreite = 35
		AktHoehe = 35

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm35.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 0))

			' Example: at size 35, tile 15 starts at 525, so these strips need at least 560 pixels
			' of width.
			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymMark35.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 1))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock35.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 2))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFehler35.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 3))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymWarn35.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 4))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFahr35.bmp")

		For AktStart_X = 0 To 23
			TempGraphics = Graphics.FromImage(GlSym_WeiStra(AkzZaehler, AktStart_X))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		'-------------------------------------------------------------
		AkzZaehler = 3

		'--------------------------------------------------------" Symbole größe 51

		AktBreite = 51
		AktHoehe = 51

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm51.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 0))

			' Example: at size 51, tile 15 starts at 765, so the 16-tile strips need at least 816
			' pixels.
			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymMark51.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 1))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymBlock51.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 2))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFehler51.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 3))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymWarn51.bmp")

		For AktStart_X = 0 To 15
			TempGraphics = Graphics.FromImage(GlSym_Bild(AkzZaehler, AktStart_X, 4))

			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymFahr51.bmp")

		For AktStart_X = 0 To 23
			TempGraphics = Graphics.FromImage(GlSym_WeiStra(AkzZaehler, AktStart_X))

			' At 51 pixels, the last Fahr tile starts at 23 * 51 = 1173, so this strip must be at
			' least 1224 pixels wide.
			Streifen_X = AktStart_X * (AktBreite)


			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()
		Next AktStart_X
		MyBitmap.Dispose()
		' --------------------------------------------------------Kontaktsymbole 


		KoSym_Bild(0, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Diag_Links_Oben.bmp")
		' The second index selects the KopNorm set (0) or the KopMark set (1). The first index 0
		' to 7 keeps the same direction order in both sets, as given by the file names.
		KoSym_Bild(1, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Diag_Rechts_Oben.bmp")
		KoSym_Bild(2, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Diag_Links_Unten.bmp")
		KoSym_Bild(3, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Diag_Rechts_Unten.bmp")
		KoSym_Bild(4, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Links.bmp")
		KoSym_Bild(5, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Oben.bmp")
		KoSym_Bild(6, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Rechts.bmp")
		KoSym_Bild(7, 0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopNorm_Unten.bmp")

		KoSym_Bild(0, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Diag_Links_Oben.bmp")
		KoSym_Bild(1, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Diag_Rechts_Oben.bmp")
		KoSym_Bild(2, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Diag_Links_Unten.bmp")
		KoSym_Bild(3, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Diag_Rechts_Unten.bmp")
		KoSym_Bild(4, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Links.bmp")
		KoSym_Bild(5, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Oben.bmp")
		KoSym_Bild(6, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Rechts.bmp")
		KoSym_Bild(7, 1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "KopMark_Unten.bmp")

		'DrehSymbole
		For AktStart_X = 0 To 3
			' All four columns load their own copy of the same file. This lets the loop at the end
			' change columns 1 to 3 independently while column 0 stays as loaded. Rows 0 and 11
			' read the same SymDreh_Grund file.
			DrSym_Bild(0, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Grund.bmp")
			DrSym_Bild(1, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Bogen.bmp")
			DrSym_Bild(2, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Diag_Diagonal.bmp")
			DrSym_Bild(3, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Ende.bmp")
			DrSym_Bild(4, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Abzw_Gerade.bmp")
			DrSym_Bild(5, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Abzw_Diagonal.bmp")
			DrSym_Bild(6, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Dreiweg.bmp")
			DrSym_Bild(7, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Verzweig.bmp")
			DrSym_Bild(8, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Kreuz.bmp")
			DrSym_Bild(9, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_EKW.bmp")
			DrSym_Bild(10, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_DKW.bmp")
			DrSym_Bild(11, AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Grund.bmp")
		Next AktStart_X

		' These two are single images without columns and are not touched by the loop at the end.
		DrSym_KippHori = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Kippen_Hori.bmp")
		DrSym_KippVert = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Kippen_Vert.bmp")
		' -----------------------------------------------

		For AktStart_X = 0 To 11
			' Twelve separate 12-pixel base images, for the same reason as the GlSym_Bild slots:
			' each tile needs its own target object.
			GlSym_Steu(AktStart_X) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm12_Grund.bmp")
		Next AktStart_X

		AktBreite = 12
		AktHoehe = 12

		MyBitmap = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymSteu12.bmp")

		For AktStart_X = 0 To 11
			TempGraphics = Graphics.FromImage(GlSym_Steu(AktStart_X))

			' Example: tile 11 starts at 132, so SymSteu12 must be at least 144 pixels wide.
			Streifen_X = AktStart_X * (AktBreite)

			Dim Quadrat As Rectangle = New Rectangle(Streifen_X, AktStart_Y, AktBreite, AktHoehe)
			TempGraphics.DrawImage(MyBitmap, 0, 0, Quadrat, GraphicsUnit.Pixel)
			TempGraphics.Dispose()

		Next AktStart_X
		MyBitmap.Dispose()

		'Die Temporären Symbole laden
		'für Drehsymbole
		GlSym_Temp(0) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm12_Grund.bmp")
		' Slots 0 to 3 hold one base image per size and slot 4 holds the rotation base. The loop
		' at the end uses slot 4 as its working surface.
		GlSym_Temp(1) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm17_Grund.bmp")
		GlSym_Temp(2) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm35_Grund.bmp")
		GlSym_Temp(3) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm51_Grund.bmp")
		GlSym_Temp(4) = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymDreh_Grund.bmp")

		' The images from here on are used whole, with no tiling. They mostly come in pairs of an
		' active and an inactive form.
		Sym_ZoomPlus_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Zoom_Plus_Aktiv.bmp")
		Sym_ZoomMinus_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Zoom_Minus_Aktiv.bmp")
		Sym_ZoomPlus_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Zoom_Plus_Deakt.bmp")
		Sym_ZoomMinus_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Zoom_Minus_Deakt.bmp")

		Sym_Loesch_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymMark_Loesch.bmp")
		Sym_Loesch_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymNorm_Loesch.bmp")

		Sym_StaZiLoesch_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_StaZiLoesch_Aktiv.bmp")
		Sym_StaZiLoesch_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_StaZiLoesch_Deakt.bmp")

		Sym_StaZiOk_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_StaZiOk_Aktiv.bmp")
		Sym_StaZiOk_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_StaZiOk_Deakt.bmp")

		Sym_Ausricht_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymAusAktiv.bmp")
		Sym_Ausricht_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymAusDeakt.bmp")

		Sym_Zug_Aktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymZugAktiv.bmp")
		Sym_Zug_Deakt = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "SymZugDeakt.bmp")

		Sym_Funkt_Export = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Toolbox_06.bmp")
		Sym_Funkt_Automatik = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Toolbox_11.bmp")

		' Fahrstrassen Checklist
		FahrStrIna_L = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrIna_L.bmp")
		' Each state (Ina, Akt, Aus) has a left, middle and right piece, loaded as three separate
		' images.
		FahrStrIna_M = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrIna_M.bmp")
		FahrStrIna_R = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrIna_R.bmp")

		FahrStrAkt_L = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrAkt_L.bmp")
		FahrStrAkt_M = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrAkt_M.bmp")
		FahrStrAkt_R = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrAkt_R.bmp")

		FahrStrAus_L = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrAus_L.bmp")
		FahrStrAus_M = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrAus_M.bmp")
		FahrStrAus_R = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "FaStrAus_R.bmp")

		ZielKonfliktAnzeigeAktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Knoten_Aktiv.bmp")
		ZielKonfliktAnzeigeInaktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Knoten_Inaktiv.bmp")
		ZielKonfliktAnzeigeAnzLoe = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Knoten_AnzLoe.bmp")

		WeichenAnzeigeAktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Weichen_Aktiv.bmp")
		WeichenAnzeigeInaktiv = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Weichen_Inaktiv.bmp")
		WeichenAnzeigeLoeschen = System.Drawing.Image.FromFile(Pfad_PlanEx & "Symbole\" & "Sym_Weichen_AnzLoe.bmp")

		' In each row, column 0 is 0, columns 1 and 3 are negatives of each other, and columns 2
		' and 4 are -225 and 225. Only columns 1 and 3 differ between the three rows.
		BlockTab_HoehenDiff(0, 0) = 0
		BlockTab_HoehenDiff(0, 1) = -155.9236
		BlockTab_HoehenDiff(0, 2) = -225
		BlockTab_HoehenDiff(0, 3) = 155.9236
		BlockTab_HoehenDiff(0, 4) = 225

		BlockTab_HoehenDiff(1, 0) = 0
		BlockTab_HoehenDiff(1, 1) = -118.4095
		BlockTab_HoehenDiff(1, 2) = -225
		BlockTab_HoehenDiff(1, 3) = 118.4095
		BlockTab_HoehenDiff(1, 4) = 225

		BlockTab_HoehenDiff(2, 0) = 0
		BlockTab_HoehenDiff(2, 1) = -140.0396
		BlockTab_HoehenDiff(2, 2) = -225
		BlockTab_HoehenDiff(2, 3) = 140.0396
		BlockTab_HoehenDiff(2, 4) = 225

		'Drehsymbole drehen
		For AktStart_X = 1 To 10
			' Here the Byte AktGroesse serves as the rotation column 1 to 3, not as a size index.
			' Column 0 and rows 0 and 11 are left as loaded.
			For AktGroesse = 1 To 3
				' The symbol is first copied onto the scratch image GlSym_Temp(4), which matches
				' the third argument 4 passed to P03_SymbolDrehen along with the column number.
				TempGraphics = Graphics.FromImage(GlSym_Temp(4))
				TempGraphics.DrawImage(DrSym_Bild(AktStart_X, AktGroesse), 0, 0)
				TempGraphics.Dispose()
				P03_SymbolDrehen(0, AktGroesse, 4)
				' The result is read from GlSym_Temp(4) after the call and drawn over the original
				' image in the same slot. Each column's image therefore ends up holding what
				' P03_SymbolDrehen left there for that column number.
				MyGraphics = Graphics.FromImage(DrSym_Bild(AktStart_X, AktGroesse))
				MyGraphics.DrawImage(GlSym_Temp(4), 0, 0)
				MyGraphics.Dispose()
			Next AktGroesse
		Next AktStart_X

	End Sub

#End Region


End Class
