' Builds contact records and appends them to a growable list of parallel arrays held in P. Callers
' fill the form-level Kon_* fields, directly or through P73_StandardKontaktEinfuegen, and
' P71_KontaktEinfuegen copies them into the P.Tak_* arrays. The other routines work out where a
' contact lies (track number, address within the track, direction) from the P.GlAnl_* grid tables
' and the per-start-track state in P.StaZi_*. They share form-level values such as GleisSymbol,
' GleisAusr, GleisRicht, GleisStep and GleisKap, so the order of calls matters.
Option Strict Off
Option Explicit On
Partial Public Class Form10_Export
	Inherits System.Windows.Forms.Form
	
	
	'Gleisanlage_10x10
	
	
	'Kontaktliste
	
	Private Sub P71_KontaktEinfuegen()
		
		' Writes one record at P.Tak_Index and then advances the index. When the index reaches the
		' dimension, all fifteen arrays grow together by 10 so they keep the same length. Growing
		' only some of them would make a write at the new index fail. Example: with Tak_Dimension
		' 10 and Tak_Index 10, every array gets upper bound 20 before slot 10 is filled.
		If P.Tak_Index >= P.Tak_Dimension Then
			P.Tak_Dimension = P.Tak_Dimension + 10
			ReDim Preserve P.Tak_ZielTyp(P.Tak_Dimension)
			ReDim Preserve P.Tak_Typ(P.Tak_Dimension)
			ReDim Preserve P.Tak_ZielNr(P.Tak_Dimension)
			ReDim Preserve P.Tak_ZielAdresse(P.Tak_Dimension)
			ReDim Preserve P.Tak_EEPKontaktZiel(P.Tak_Dimension)
			ReDim Preserve P.Tak_KontaktAdresseTyp(P.Tak_Dimension)
			ReDim Preserve P.Tak_KontaktAdresse(P.Tak_Dimension)
			ReDim Preserve P.Tak_AdrInGleis(P.Tak_Dimension)
			
			ReDim Preserve P.Tak_Richtung(P.Tak_Dimension)
			ReDim Preserve P.Tak_Funktion(P.Tak_Dimension)
			ReDim Preserve P.Tak_AnfangOderEnde(P.Tak_Dimension)
			ReDim Preserve P.Tak_Verzoegerung(P.Tak_Dimension)
			ReDim Preserve P.Tak_Umkehr(P.Tak_Dimension)
			ReDim Preserve P.Tak_Filter(P.Tak_Dimension)
			ReDim Preserve P.Tak_Route(P.Tak_Dimension)
		End If
		P.Tak_ZielTyp(P.Tak_Index) = Kon_ZielTyp
		P.Tak_Typ(P.Tak_Index) = Kon_Typ
		P.Tak_ZielNr(P.Tak_Index) = Kon_ZielNr
		P.Tak_ZielAdresse(P.Tak_Index) = Kon_ZielAdresse
		P.Tak_EEPKontaktZiel(P.Tak_Index) = 0
		P.Tak_KontaktAdresseTyp(P.Tak_Index) = Kon_KontaktAdresseTyp
		P.Tak_KontaktAdresse(P.Tak_Index) = Kon_KontaktAdresse
		P.Tak_AdrInGleis(P.Tak_Index) = Kon_AdrInGleis
		P.Tak_Richtung(P.Tak_Index) = Kon_Richtung
		P.Tak_Funktion(P.Tak_Index) = Kon_Funktion
		P.Tak_AnfangOderEnde(P.Tak_Index) = Kon_AnfangOderEnde
		P.Tak_Verzoegerung(P.Tak_Index) = Kon_Verzoegerung
		P.Tak_Umkehr(P.Tak_Index) = Kon_Umkehr
		P.Tak_Filter(P.Tak_Index) = Kon_Filter
		P.Tak_Route(P.Tak_Index) = Kon_Route
		P.Tak_Index = P.Tak_Index + 1
	End Sub
	
	
	
	
	
	
	''' <summary>
	''' Looks up the track number in the steering table for circuit type StKreis (S, R or M) at the
	''' coordinates stored for function Funkt. xZiel and xInd select the stored coordinate pair.
	''' Every matched case sets AdrInGleis to 2. An unlisted combination, such as "E" with "R",
	''' leaves both outputs as passed in.
	''' </summary>
	Private Sub P72_NaechsteKontaktAdr(ByRef StKreis As Char, ByRef Funkt As Char, ByRef xInd As Byte, ByRef xZiel As Short, ByRef GleisNr As Short, ByRef AdrInGleis As Single)
		'Die Nr und AdrInGleis des Gleises, auf dem der folgende Kontakt liegt, wird ermittelt
		Select Case StKreis
			'Fall Blockstrecke
			Case "S"
				Select Case Funkt
					Case "P"
						GleisNr = P.SteuStr_StrNr_SKS(P.Log_SKS_StrNrKontPrio_X, P.Log_SKS_StrNrKontPrio_Y)
						AdrInGleis = 2
					Case "Z"
						GleisNr = P.SteuStr_StrNr_SKS(P.Log_SKS_StrNrKontZiel_X(xZiel), P.Log_SKS_StrNrKontZiel_Y(xZiel))
						AdrInGleis = 2
					Case "K"
						GleisNr = P.SteuStr_StrNr_SKS(P.Log_SKS_StrNrKontZielKonflikt_X(xZiel), P.Log_SKS_StrNrKontZielKonflikt_Y(xZiel))
						AdrInGleis = 2
					Case "E"
						GleisNr = P.SteuStr_StrNr_SKS(P.Log_SKS_StrSchlEnde_X, P.Log_SKS_StrSchlEnde_Y)
						AdrInGleis = 2
						
				End Select
				
				'Fall Rangierstrecke
			Case "R"
				Select Case Funkt
					Case "P"
						GleisNr = P.SteuStr_StrNr_SKR(P.Log_SKR_StrNrKontPrio_X, P.Log_SKR_StrNrKontPrio_Y)
						AdrInGleis = 2
					Case "Z"
						GleisNr = P.SteuStr_StrNr_SKR(P.Log_SKR_StrNrKontZiel_X(xZiel), P.Log_SKR_StrNrKontZiel_Y(xZiel))
						AdrInGleis = 2
					Case "K"
						GleisNr = P.SteuStr_StrNr_SKR(P.Log_SKR_StrNrKontZielKonflikt_X(xZiel), P.Log_SKR_StrNrKontZielKonflikt_Y(xZiel))
						AdrInGleis = 2
				End Select
				
				'Fall Modulstrecke
			Case "M"
				Select Case Funkt
					Case "D"
						GleisNr = P.SteuStr_StrNr_SKM(P.Log_SKM_StrNrKontakt_X(xInd, xZiel), P.Log_SKM_StrNrKontakt_Y(xInd, xZiel))
						AdrInGleis = 2
					Case "P"
						GleisNr = P.SteuStr_StrNr_SKM(P.Log_SKM_StrNrPrioAktiv_X, P.Log_SKM_StrNrPrioAktiv_Y)
						AdrInGleis = 2
					Case "Z"
						GleisNr = P.SteuStr_StrNr_SKM(P.Log_SKM_StrNrKontaktWeg2_X(xInd), P.Log_SKM_StrNrKontaktWeg2_Y(xInd))
						AdrInGleis = 2
					Case "S"
						GleisNr = P.SteuStr_StrNr_SKM(P.Log_SKM_StrNrSignal_X(xInd, xZiel), P.Log_SKM_StrNrSignal_Y(xInd, xZiel))
						AdrInGleis = 2
					Case "X"
						GleisNr = P.SteuStr_StrNr_SKM(P.Log_SKM_StrNrSignalWeg2_X(xInd), P.Log_SKM_StrNrSignalWeg2_Y(xInd))
						AdrInGleis = 2
				End Select
		End Select
	End Sub
	
	
	
	''' <summary>
	''' Sets the contact-address fields to defaults and appends the record. Kon_ZielTyp, Kon_Typ,
	''' Kon_ZielNr and Kon_ZielAdresse are not touched, so the caller must set them first. Otherwise
	''' the previous record's values are copied again.
	''' </summary>
	Private Sub P73_StandardKontaktEinfuegen(ByRef KTyp As Char, ByRef GleisNr As Short, ByRef AdrInGleis As Single, ByRef Funkt As Char)
		'Kontakt wird in die Kontaktliste eingetragen
		Kon_KontaktAdresseTyp = KTyp
		Kon_KontaktAdresse = GleisNr
		Kon_AdrInGleis = AdrInGleis
		Kon_Richtung = 0
		Kon_Funktion = Funkt
		Kon_AnfangOderEnde = "A"
		Kon_Verzoegerung = 0
		Kon_Umkehr = False
		Kon_Filter = ""
		Kon_Route = ""
		
		P71_KontaktEinfuegen()
	End Sub
	
	
	
	''' <summary>
	''' Returns the next contact position on the start track of entry d. StaZi_KontaktAdr holds the
	''' next address, with 0 meaning not yet chosen. StaZi_KontStep and StaZi_KontRicht keep the
	''' step and direction between calls.
	''' </summary>
	Private Sub P74_NaechsteKontaktAdrStartGleis(ByRef d As Byte, ByRef GleisNr As Short, ByRef AdrInGleis As Single, ByRef Richtung As Byte)
		Dim GLNr As Short
		Dim xzw, yzw As Byte
		Dim kzw As Char
		Dim ii, Symb As Byte
		GLNr = P.GlAnl_GleisNummer(P.StaZi_Gleis_X(P.DiPla_StartGleis(d)), P.StaZi_Gleis_Y(P.DiPla_StartGleis(d)))
		xzw = P.StaZi_Gleis_X(P.DiPla_StartGleis(d))
		yzw = P.StaZi_Gleis_Y(P.DiPla_StartGleis(d))
		GleisSymbol = P.GlAnl_GleisSymbol(xzw, yzw)
		GleisAusr = P.GlAnl_Ausrichtung(xzw, yzw)
		' On the first call for symbols up to 11, the westmost track of its row counts as pointing
		' east. Together with the orientation, this gives either address 1 counting up (direction
		' 0) or GleisKap-1 counting down (direction 1).
		If GleisSymbol <= 11 Then
			If P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = 0 Then
				If P.GlAnl_EndGleiseWest(yzw) = xzw Then
					GleisRicht = "O"
				Else
					GleisRicht = "W"
				End If
				Select Case GleisSymbol
					Case 0, 2
						If GleisRicht = "O" Then
							If GleisAusr = 0 Or GleisAusr = 1 Then
								P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = 1
								GleisStep = 1
								Richtung = 0
							Else
								P85_GleisendenFestlegen(GleisSymbol, "A")
								P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = GleisKap - 1
								GleisStep = -1
								Richtung = 1
							End If
						Else
							If GleisAusr = 0 Or GleisAusr = 1 Then
								P85_GleisendenFestlegen(GleisSymbol, "A")
								P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = GleisKap - 1
								GleisStep = -1
								Richtung = 1
							Else
								P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = 1
								GleisStep = 1
								Richtung = 0
							End If
						End If
					Case 3
						P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = 1
						GleisStep = 1
						Richtung = 0
				End Select
			Else
				GleisStep = P.StaZi_KontStep(P.DiPla_StartGleis(d))
				Richtung = P.StaZi_KontRicht(P.DiPla_StartGleis(d))
			End If
		Else
			' For higher symbols the side comes from DiPla_Weg_R(d,0,0), inverted when RichtUmkehr
			' is set. The address is recomputed on every call.
			If P.DiPla_RichtUmkehr(d) = True Then
				If P.DiPla_Weg_R(d, 0, 0) = "W" Then
					kzw = "O"
				Else
					kzw = "W"
				End If
			Else
				kzw = P.DiPla_Weg_R(d, 0, 0)
			End If
			If kzw = "W" Then 'Fall Richtung Weichen
				GleisStep = -1
				Richtung = 1
				' ii counts the leading nonzero entries of GlSym_BahnstGlTeile (at most 10). The
				' track number moves to the last counted part, and the address is one below that
				' part's entry. Example: entries 4, 4, 6, 0 give ii = 3, GLNr + 2 and address 5.
				ii = 0
				
				Do 
					If P.GlSym_BahnstGlTeile(ii) = 0 Then Exit Do
					ii = ii + 1
				Loop While ii <= 9
				
				GLNr = GLNr + (ii - 1)
				P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = P.GlSym_BahnstGlTeile(ii - 1) - 1
			Else 'Fall Richtung offenes Ende oder Puffer
				P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = 1
				GleisStep = 1
				Richtung = 0
			End If
		End If
		' Returns the current address, then advances the stored one by the step and holds it
		' between 1 and GleisKap. Example: GleisKap 4, counting up from 1, gives 1, 2, 3, 4, 4.
		GleisNr = GLNr
		AdrInGleis = P.StaZi_KontaktAdr(P.DiPla_StartGleis(d))
		P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) + GleisStep
		If GleisStep < 0 Then
			If P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) < 1 Then
				P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = 1
			End If
		Else
			P85_GleisendenFestlegen(GleisSymbol, "A")
			If P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) > GleisKap Then
				P.StaZi_KontaktAdr(P.DiPla_StartGleis(d)) = GleisKap
			End If
		End If
		P.StaZi_KontStep(P.DiPla_StartGleis(d)) = GleisStep
		P.StaZi_KontRicht(P.DiPla_StartGleis(d)) = Richtung
	End Sub
	
	
	
	''' <summary>
	''' Shifts the current contact onto neighbouring track numbers, going up for "O" and down
	''' otherwise, for as long as the next track has symbol 0. Example: from track 12 eastward, with
	''' tracks 13 and 14 of symbol 0 and track 15 of another symbol, the contact ends on track 14.
	''' </summary>
	Private Sub P75_KontaktVersatz(ByRef R As Char, ByRef Richtung As Byte)
		Dim x, y, Symb, AusR As Byte
		Dim gleisnr As Short
		gleisnr = Kon_KontaktAdresse
		Do 
			If R = "O" Then
				gleisnr = gleisnr + 1
			Else
				gleisnr = gleisnr - 1
			End If
			For x = P.Glx_Low To P.Glx_High
				For y = P.Gly_Low To P.Gly_High
					If P.GlAnl_GleisNummer(x, y) = gleisnr Then
						GoTo Pos1
					End If
				Next 
			Next 
Pos1: 
			' Ends the walk when a coordinate exceeds 100, or when the cell's symbol is 255 or
			' anything other than 0.
			If x > 100 Or y > 100 Then Exit Do
			Symb = P.GlAnl_GleisSymbol(x, y)
			AusR = P.GlAnl_Ausrichtung(x, y)
			If Symb = 255 Then Exit Do
			If Symb <> 0 Then Exit Do
			Kon_KontaktAdresse = gleisnr
			' Chooses address GleisKap-1 with direction 1, or address 1 with direction 0, from R
			' and the orientation.
			If R = "O" Then
				If AusR = 0 Or AusR = 1 Then
					P85_GleisendenFestlegen(Symb, "A")
					Kon_AdrInGleis = GleisKap - 1
					Richtung = 1
				Else
					Kon_AdrInGleis = 1
					Richtung = 0
				End If
			Else
				If AusR = 0 Or AusR = 1 Then
					Kon_AdrInGleis = 1
					Richtung = 0
				Else
					P85_GleisendenFestlegen(Symb, "A")
					Kon_AdrInGleis = GleisKap - 1
					Richtung = 1
				End If
			End If
		Loop 
	End Sub
	
	
	
	''' <summary>
	''' Derives the direction and start/end marker for a target contact at x, y. It reads GleisAusr,
	''' and for symbol 3 also GleisAusrPlus or GleisAusrMinus, so the caller must set these first.
	''' It overwrites GleisRicht.
	''' </summary>
	Private Sub P76_AdrGleisZiele(ByRef x As Byte, ByRef y As Byte, ByRef Symbol As Byte, ByRef Richtung As Byte, ByRef KzAnfEnde As Char, ByRef KzKopf As Char, ByRef KopfgleisVersatz As Short)
		Dim b, c, d, e, f, g As Byte
		KzKopf = "N"
		KopfgleisVersatz = 0
		' Symbol 3 takes its side from its own orientation and reports an offset of +1 or -1.
		' Other symbols take their side from the row's westmost track. Symbols other than 0, 2 and
		' 3 leave Richtung and KzAnfEnde unchanged.
		If Symbol <= 11 Then
			If Symbol = 3 Then
				If GleisAusr = 0 Or GleisAusr = 1 Then
					GleisRicht = "W"
				Else
					GleisRicht = "O"
				End If
			Else
				If P.GlAnl_EndGleiseWest(y) = x Then
					GleisRicht = "O"
				Else
					GleisRicht = "W"
				End If
			End If
			Select Case GleisRicht
				Case "O"c
					Select Case Symbol
						Case 0, 2
							Select Case GleisAusr
								Case 0, 1
									Richtung = 1
									KzAnfEnde = "A"
								Case 2, 3
									Richtung = 0
									KzAnfEnde = "E"
							End Select
						Case 3
							KopfgleisVersatz = +1
							Select Case GleisAusrPlus
								Case 0, 1
									Richtung = 0
									KzAnfEnde = "E"
								Case 2, 3
									Richtung = 1
									KzAnfEnde = "A"
							End Select
					End Select
				Case "W"c
					Select Case Symbol
						Case 0, 2
							Select Case GleisAusr
								Case 0, 1
									Richtung = 0
									KzAnfEnde = "E"
								Case 2, 3
									Richtung = 1
									KzAnfEnde = "A"
							End Select
						Case 3
							KopfgleisVersatz = -1
							Select Case GleisAusrMinus
								Case 0, 1
									Richtung = 1
									KzAnfEnde = "A"
								Case 2, 3
									Richtung = 0
									KzAnfEnde = "E"
							End Select
					End Select
			End Select
		Else
			' A symbol-3 cell directly west gives KzKopf "O", and one directly east gives "W".
			' With neither, the result is direction 1 with marker "A".
			If P.GlAnl_GleisSymbol(x - 1, y) = 3 Then
				KzKopf = "O"
				Richtung = 0
				KzAnfEnde = "E"
			ElseIf P.GlAnl_GleisSymbol(x + 1, y) = 3 Then 
				KzKopf = "W"
				Richtung = 1
				KzAnfEnde = "A"
			Else
				Richtung = 1
				KzAnfEnde = "A"
			End If
		End If
	End Sub
	
	
	
	''' <summary>
	''' Follows the same tree as P76_AdrGleisZiele. For symbols 0 and 2, the direction stays the
	''' same and the markers "A" and "E" swap. For symbol 3 and head-track neighbours, the direction
	''' reverses and the marker stays. A head track with no symbol-3 neighbour gets "B" and leaves
	''' the outputs unchanged.
	''' </summary>
	Private Sub P77_AdrGleisZielKonflikte(ByRef x As Byte, ByRef y As Byte, ByRef Symbol As Byte, ByRef Richtung As Byte, ByRef KzAnfEnde As Char, ByRef KzKopf As Char, ByRef KopfgleisVersatz As Short)
		Dim b, c, d, e, f, g As Byte
		KzKopf = "N"
		KopfgleisVersatz = 0
		If Symbol <= 11 Then 'Mittelgleis
			If Symbol = 3 Then
				If GleisAusr = 0 Or GleisAusr = 1 Then
					GleisRicht = "W"
				Else
					GleisRicht = "O"
				End If
			Else
				If P.GlAnl_EndGleiseWest(y) = x Then
					GleisRicht = "O"
				Else
					GleisRicht = "W"
				End If
			End If
			Select Case GleisRicht
				Case "O"c
					Select Case Symbol
						Case 0, 2
							Select Case GleisAusr
								Case 0, 1
									Richtung = 1
									KzAnfEnde = "E"
								Case 2, 3
									Richtung = 0
									KzAnfEnde = "A"
							End Select
						Case 3
							KopfgleisVersatz = +1
							Select Case GleisAusrPlus
								Case 0, 1
									Richtung = 1
									KzAnfEnde = "E"
								Case 2, 3
									Richtung = 0
									KzAnfEnde = "A"
							End Select
					End Select
				Case "W"c
					Select Case Symbol
						Case 0, 2
							Select Case GleisAusr
								Case 0, 1
									Richtung = 0
									KzAnfEnde = "A"
								Case 2, 3
									Richtung = 1
									KzAnfEnde = "E"
							End Select
						Case 3
							KopfgleisVersatz = -1
							Select Case GleisAusrMinus
								Case 0, 1
									Richtung = 0
									KzAnfEnde = "A"
								Case 2, 3
									Richtung = 1
									KzAnfEnde = "E"
							End Select
					End Select
			End Select
		Else 'Kopfgleis
			If P.GlAnl_GleisSymbol(x - 1, y) = 3 Then 'Fall Link Kopfgleis
				KzKopf = "O"
				Richtung = 1
				KzAnfEnde = "E"
			ElseIf P.GlAnl_GleisSymbol(x + 1, y) = 3 Then 'Fall rechts Kopfgleis
				KzKopf = "W"
				Richtung = 0
				KzAnfEnde = "A"
			Else 'Bestimmtes Kopfgleis
				KzKopf = "B"
			End If
		End If
	End Sub
	
	
End Class
