' Detects conflicts between the switch routes held in the DiPla_ tables, then numbers the switches
' and single tracks of the layout grid. P62 first clears the grid conflict flags and resets each
' route's conflict lists to the free marker 999. It then walks every point of every route path
' twice: once for routes whose points occupy the same cell, and once for neighbouring
' protection-section transitions taken from PotParaUebergangN/S. Each conflict found flags the
' grid cell, sets KzAnzeigeKonflikte and stores the key StartGleis*26+target in the conflict lists
' of both routes. P63 and P64 are independent scans of the grid, row by row from the top left,
' that assign running switch IDs and track numbers.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class PlanEx_Main

	'=== 60 Fahrstrassenkonflikte erzeugen ====================
	Public Shared Sub P62_ZielKonflikteErmitteln()

		'=== 62 Fahrstrassenkonflikt auf gleiches Ziel testen =====

		'=== 620 für alle Zielgleise Konflikteintrag löschen ====================================================================================

		Dim Alle_Wk1, Alle_Da1 As Byte
		' Clears the per-cell target-conflict flags across the whole grid; below they are only
		' ever set to True, so without this flags from an earlier run would remain.
		For Alle_Wk1 = Glx_Low To Glx_High
			For Alle_Da1 = Gly_Low To Gly_High
				GlAnl_ZielKonflikt(Alle_Wk1, Alle_Da1) = False
			Next Alle_Da1
		Next Alle_Wk1

		' Ends True only if either pass finds at least one conflict.
		KzAnzeigeKonflikte = False

		'=== 621 Schleife alle Ww1 durchlaufen ============================================================================================

		Dim Alle_Wk2, Alle_Gl2, Alle_Gl1 As Byte

		' Resets the lists of routes 0 to DiPla_Index; 999 marks a free slot, which the insert
		' loops below search for. The Weg1, Weg2 and Gem tables have no Gl1 index, so the inner
		' loop writes them eight times with the same value.
		For Alle_Wk2 = 0 To DiPla_Index

			'=== 622 fülle Konflikt-Dimensionsindex auf für Alle_Gl1 = 0 =========================================================================

			For Alle_Gl1 = 0 To 7
				For Alle_Gl2 = 0 To 25
					DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Gl1, Alle_Gl2) = 999
					DiPla_WeiStraKonflikteWeg1(Alle_Wk2, Alle_Gl2) = 999
					DiPla_WeiStraKonflikteWeg2(Alle_Wk2, Alle_Gl2) = 999
					DiPla_GemWeiStraKonflikte(Alle_Wk2, Alle_Gl2) = 999
				Next Alle_Gl2
			Next Alle_Gl1

		Next Alle_Wk2

		'=== 623 für den ersten Weg die in den Konflikt beteiligten Start und Ziele gleis suchen =============================================

		Dim Xk, Yk, Po1 As Byte
		Dim Alle_Pk1, Alle_Pk2 As Byte
		' Alle_Start plus Xym gives the conflict key, a start track times 26 plus a target track;
		' for example start 3 and target 5 give 3*26+5 = 83.
		Dim Alle_Start, Alle_Ziel, Xym As Short

		' The walk position is route Alle_Wk2, target row Alle_Gl1 and path point Alle_Gl2;
		' Prg_Accept_Adr advances it and jumps back to Tst_Untersuchung.
		Alle_Wk2 = 0
		Alle_Gl1 = 0
		Alle_Gl2 = 0

		' An empty first path exits the whole sub, so the protection-section pass is skipped as
		' well.
		If DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) = 255 Then GoTo Prg_Exit

Tst_Untersuchung:
		' Alle_Wk1 and Alle_Da1 are reused here as the grid X and Y of the current path point.
		Alle_Wk1 = DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2)
		Alle_Da1 = DiPla_Weg_Y(Alle_Wk2, Alle_Gl1, Alle_Gl2)

		'=== 624 Gleissymbol testen ===============================================================================================================
		'Nur bei EK (Symbol 4) - BHP (Symbol 5) - Tor (Symbol 6) - EP (Symbol 7) 
		'Links-, Rechts-, Symmetrische und Überkreuzungsweiche können nicht als Ziel ausgewählt werden

		If GlAnl_GleisSymbol(Alle_Wk1, Alle_Da1) < 4 Or GlAnl_GleisSymbol(Alle_Wk1, Alle_Da1) > 11 Then GoTo Prg_Accept_Adr

		' Other routes are taken from the current index upward, including the current route's own
		' other targets, so each pair is examined only from the cells of the lower-indexed route.
		Xk = Alle_Wk2
		Do

			'=== 625 StartGleis ungleich 255 =================================================================================================

			If DiPla_StartGleis(Xk) = 255 Then Exit Do

			Yk = 0
			Do

				'=== 626 Konflikteintrag bzw.Eintrag für Konflikt auf gleiches Ziel ermitteln ========================================================

				'=== 6261 für alle potentiellen Ziele ziele, die mit der aktuellen Weichenstraße in Konflikt stehen

				If DiPla_ZielGleise(Xk, Yk) = 255 Then Exit Do

				' If either route has the ZielGleisPlus flag, no pair is skipped here; otherwise
				' any target equal to the current one, the current entry itself included, is
				' passed over.
				If DiPla_ZielGleisPlus(Alle_Wk2) Or DiPla_ZielGleisPlus(Xk) Then
				ElseIf DiPla_ZielGleise(Xk, Yk) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) Then
					GoTo Naechstes_Ziel
				End If

				'=== 6262 alle Einzelgleise der beiden Wege vergleichen ================================================================
				'Dabei auch prüfen, ob ein Gleis zwar gleich ist, die Belästauung bzw.Anschlussbelegung aber unterschiedlich ist

				Po1 = 0
				Do

					' A conflict needs the same X and Y; any other point just advances Po1.
					If DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) <> DiPla_Weg_X(Xk, Yk, Po1) Then    'Kein Konflikt
						GoTo Str_Uebergang_Markieren
					ElseIf DiPla_Weg_Y(Alle_Wk2, Alle_Gl1, Alle_Gl2) <> DiPla_Weg_Y(Xk, Yk, Po1) Then 'Kein Konflikt
						GoTo Str_Uebergang_Markieren
					ElseIf DiPla_Weg_V(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "A" Or DiPla_Weg_V(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "V" Then
						If DiPla_Weg_V(Xk, Yk, Po1) = "A" Or DiPla_Weg_V(Xk, Yk, Po1) = "V" Then
							GoTo Tst_Fahrrichtung
						ElseIf DiPla_Weg_V(Xk, Yk, Po1) = "P" Then
							GoTo Tst_Fahrrichtung
						End If
						GoTo Str_Uebergang_Markieren
					ElseIf DiPla_Weg_V(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "P" Then
						If DiPla_Weg_V(Xk, Yk, Po1) = "A" Or DiPla_Weg_V(Xk, Yk, Po1) = "V" Then
							GoTo Tst_Fahrrichtung
						ElseIf DiPla_Weg_V(Xk, Yk, Po1) <> "P" Then
							GoTo Str_Uebergang_Markieren
						ElseIf DiPla_Weg_R(Alle_Wk2, Alle_Gl1, Alle_Gl2) = DiPla_Weg_R(Xk, Yk, Po1) And DiPla_Weg_W(Alle_Wk2, Alle_Gl1, Alle_Gl2) = DiPla_Weg_W(Xk, Yk, Po1) Then
							GoTo Str_Uebergang_Markieren
						End If
					Else
						GoTo Str_Uebergang_Markieren
					End If

Tst_Fahrrichtung:

					'=== 6264 Zielkonflikt ist vorhanden =================================================================================
					'Das Zielgleis(Gleissymbol)wird markiert, der Index der 2 konfluierenden Wege gespeichert

					KzAnzeigeKonflikte = True
					GlAnl_ZielKonflikt(Alle_Wk1, Alle_Da1) = True
					' Key of the other route; with ZielGleisPlus its target is always entry 1.
					' Example: StartGleis 4 and target 7 give 4*26+7 = 111.
					Alle_Start = DiPla_StartGleis(Xk) * 26
					If DiPla_ZielGleisPlus(Xk) Then
						Xym = DiPla_ZielGleise(Xk, 1)
					Else
						Xym = DiPla_ZielGleise(Xk, Yk)
					End If
					Alle_Ziel = Alle_Start + Xym

					DiPla_Weg_K(Alle_Wk2, Alle_Gl1, Alle_Gl2) = Alle_Ziel

					' Routes with ZielGleisPlus collect their keys in row 0, all others in the row
					' of the target being walked.
					If DiPla_ZielGleisPlus(Alle_Wk2) Then
						Alle_Pk1 = 0
					Else
						Alle_Pk1 = Alle_Gl1
					End If

					' An equal key already in a slot is kept, otherwise the first 999 slot takes
					' it, so no key is stored twice. If all 26 slots hold other keys, the warning
					' is shown and the mirror entry below is not made.
					For Alle_Pk2 = 0 To 25
						If DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Pk1, Alle_Pk2) = Alle_Ziel Then
							GoTo Str_Gegenweg_Eintragen
						ElseIf DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Pk1, Alle_Pk2) = 999 Then
							DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Pk1, Alle_Pk2) = Alle_Ziel
							GoTo Str_Gegenweg_Eintragen
						End If
					Next Alle_Pk2

					GoTo Str_Konflikt_Meldung

Str_Gegenweg_Eintragen:
					' Mirror entry: the current route's key goes into the other route's point and
					' list, so the conflict is seen from both sides.
					Alle_Start = DiPla_StartGleis(Alle_Wk2) * 26
					If DiPla_ZielGleisPlus(Alle_Wk2) Then
						Xym = DiPla_ZielGleise(Alle_Wk2, 1)
					Else
						Xym = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1)
					End If
					Alle_Ziel = Alle_Start + Xym

					DiPla_Weg_K(Xk, Yk, Po1) = Alle_Ziel

					If DiPla_ZielGleisPlus(Xk) Then
						Alle_Pk1 = 0
					Else
						Alle_Pk1 = Yk
					End If

					' Same insert for the other route; when its 26 slots are full the loop falls
					' through to the warning.
					For Alle_Pk2 = 0 To 25
						If DiPla_WeiStraKonflikte(Xk, Alle_Pk1, Alle_Pk2) = Alle_Ziel Then
							GoTo Str_Uebergang_Markieren
						ElseIf DiPla_WeiStraKonflikte(Xk, Alle_Pk1, Alle_Pk2) = 999 Then
							DiPla_WeiStraKonflikte(Xk, Alle_Pk1, Alle_Pk2) = Alle_Ziel
							GoTo Str_Uebergang_Markieren
						End If
					Next Alle_Pk2

Str_Konflikt_Meldung:
					' Shown for every insert that finds all 26 slots taken, so it may appear
					' several times in one run.
					MessageBox.Show("PlanEx kann maximal 26 Weichenstraßen verwalten, die mit anderen Weichenstraßen im Konflikt stehen. Diese Anzahl ist überschritten. Es ist daher nicht auszuschließen, dass beim Betrieb dieser Anlage nicht alle auftretenden Zielkonflikte ohne Störungen im Fahrbetrieb behandelt werden!", "Warnung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

Str_Uebergang_Markieren:

					'=== 6263 folgenden Übergang markieren (nur sinnvoll wenn der Zielkonflikt zutrifft) ================================

					Do
						' Steps to the next point of the other route, skipping 128 entries; the
						' loop ends past DiPla_DimWeg or at the 255 terminator.
						Po1 = Po1 + 1
					Loop While DiPla_Weg_X(Xk, Yk, Po1) = 128

				Loop While Po1 <= DiPla_DimWeg And DiPla_Weg_X(Xk, Yk, Po1) <> 255

Naechstes_Ziel:
				' Each route has up to eight target rows; a 255 entry ends them earlier.
				Yk = Yk + 1
			Loop While Yk < 8

			' Routes end at the first StartGleis of 255.
			Xk = Xk + 1
		Loop

		'=== 627 Gleis- und Wegadresse erhöhen und wieder an Anfang Spg63 gehen ==============================================

Prg_Accept_Adr:
		' ZielGleisPlus routes: after row 0 reaches 255, row 1 is walked without checking its
		' target entry, and after that the walk continues at Weiter_Gleis_Durchsuchen.
		If DiPla_ZielGleisPlus(Alle_Wk2) = False Then GoTo Prg_Add_Gleis

		'Nächstes Mehrfachziel

		Do
			Alle_Gl2 = Alle_Gl2 + 1
		Loop While Alle_Gl2 < DiPla_DimWeg AndAlso DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) = 128
		If DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) = 255 Then
			If Alle_Gl1 < 1 Then
				Alle_Gl1 = 1
				Alle_Gl2 = 0
				GoTo Tst_Untersuchung
			Else
				GoTo Weiter_Gleis_Durchsuchen
			End If
		Else
			GoTo Tst_Untersuchung
		End If

Prg_Add_Gleis:
		Do
			' Ordinary routes: next non-128 point while inside DiPla_DimWeg, otherwise the next
			' target row.
			Alle_Gl2 = Alle_Gl2 + 1
		Loop While Alle_Gl2 < DiPla_DimWeg AndAlso DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) = 128
		If Alle_Gl2 < DiPla_DimWeg AndAlso DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) <> 255 Then
			GoTo Tst_Untersuchung
		End If

Weiter_Gleis_Durchsuchen:
		Alle_Gl2 = 0
		Alle_Gl1 = Alle_Gl1 + 1
		' Next target row while below 8 and not 255, then the next route while below 101 with a
		' StartGleis other than 255.
		If Alle_Gl1 < 8 And DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) <> 255 Then GoTo Tst_Untersuchung
		Alle_Gl1 = 0
		Alle_Wk2 = Alle_Wk2 + 1
		If Alle_Wk2 < 101 And DiPla_StartGleis(Alle_Wk2) <> 255 Then GoTo Tst_Untersuchung

		'=== 63 Schutzstrecken auf gleiches Ziel testen ================================================================================================

		'Zur Prüfung ist der komplette Weg zu bearbeiten, da sich die Schutzstrecken beim Rückwärtsfahren ganz anders auswirken

		Dim Kz_Konflikt_PotParaUeb As Short
		Dim Offset As Short
		Dim Alle_Oe1 As Byte

		' The second pass restarts the same walk from route 0 and has no ZielGleisPlus case when
		' advancing.
		Alle_Wk2 = 0
		Alle_Gl1 = 0
		Alle_Gl2 = 0

Tst_Wiederholung:
		Alle_Oe1 = 0

		'=== 631 Bahnsteiggleis testen ============================================================================================================
		'Bahnsteiggleise testen, da hier ein jeweils hoher Datenverkehr stattfinden kann und damit
		'der Schutzstreckenübergang selten Aktiv ist.
		'Wichtig, da diese Bahnsteiggleise an anderen Stellen auch als Kabelstrecke verwendet werden können.

		Alle_Wk1 = DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2)
		Alle_Da1 = DiPla_Weg_Y(Alle_Wk2, Alle_Gl1, Alle_Gl2)

		' Only symbols 0 and 3 are skipped, so this pass also examines cells that the first pass
		' ignored.
		If GlAnl_GleisSymbol(Alle_Wk1, Alle_Da1) = 0 Or GlAnl_GleisSymbol(Alle_Wk1, Alle_Da1) = 3 Then GoTo Tst_Neue_Gleisadresse

		' Looks the point up in the N transition list, which ends at an X of 255, when its W is S:
		' Offset becomes +1, and Kz becomes +1 when R is O, else -1.
		For Alle_Oe1 = 0 To 128

			If PotParaUebergangN_X(Alle_Oe1) = 255 Then
				Exit For
			ElseIf Alle_Wk1 = PotParaUebergangN_X(Alle_Oe1) And Alle_Da1 = PotParaUebergangN_Y(Alle_Oe1) And DiPla_Weg_W(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "S" Then

				'=== 632 Untersuchungsgrenzen festlegen =================================================================================================

				Offset = 1

				If DiPla_Weg_R(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "O" Then
					Kz_Konflikt_PotParaUeb = 1
				Else
					Kz_Konflikt_PotParaUeb = -1
				End If

				GoTo Tst_Uebergang

			End If
		Next Alle_Oe1

		' If the N list has no match, the S list is searched for a point whose W is N, with Offset
		' -1; no match in either list moves to the next point.
		For Alle_Oe1 = 0 To 128

			If PotParaUebergangS_X(Alle_Oe1) = 255 Then
				GoTo Tst_Neue_Gleisadresse
			ElseIf Alle_Wk1 = PotParaUebergangS_X(Alle_Oe1) And Alle_Da1 = PotParaUebergangS_Y(Alle_Oe1) And DiPla_Weg_W(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "N" Then

				'=== 633 Untersuchungsgrenzen festlegen =================================================================================================

				Offset = -1

				If DiPla_Weg_R(Alle_Wk2, Alle_Gl1, Alle_Gl2) = "O" Then
					Kz_Konflikt_PotParaUeb = 1
				Else
					Kz_Konflikt_PotParaUeb = -1
				End If

				GoTo Tst_Uebergang

			End If
		Next Alle_Oe1

		GoTo Tst_Neue_Gleisadresse

		'=== 634 Tests durchführen ================================================================================================================

Tst_Uebergang:

		' All other routes are compared here, since the test only looks outward from this route's transition point.
		Xk = 0
		Do

			If DiPla_StartGleis(Xk) = 255 Then Exit Do

			Yk = 0
			Do

				'=== 63411 Alle Übergangspunkte prüfen

				If Yk > 7 Or DiPla_ZielGleise(Xk, Yk) = 255 Then Exit Do

				'=== 6341 Alle Fahrstraßen auf gleiche Ziele prüfen ====================================================================================

				If DiPla_StartGleis(Xk) = DiPla_StartGleis(Alle_Wk2) Then Exit Do

				' Without the flag, a pair sharing a target, or where one route's start is the
				' other's target, is skipped; else it goes straight to the point comparison. With
				' the flag, the same checks use the next target entry (Gl1+1 for the current
				' route, or Yk+1 for the other) and fall through if none match.
				If DiPla_ZielGleisPlus(Alle_Wk2) Or DiPla_ZielGleisPlus(Xk) Then
				ElseIf DiPla_ZielGleise(Xk, Yk) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) Then
					GoTo Naechstes_Ziel_1
				ElseIf DiPla_StartGleis(Xk) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) Then
					GoTo Naechstes_Ziel_1
				ElseIf DiPla_StartGleis(Alle_Wk2) = DiPla_ZielGleise(Xk, Yk) Then
					GoTo Naechstes_Ziel_1
				Else
					GoTo Tst_Anderer_Weg
				End If

				If DiPla_ZielGleisPlus(Alle_Wk2) Then

					If DiPla_ZielGleise(Xk, Yk) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1 + 1) Then
						GoTo Naechstes_Ziel_1
					ElseIf DiPla_StartGleis(Xk) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1 + 1) Then
						GoTo Naechstes_Ziel_1
					ElseIf DiPla_StartGleis(Alle_Wk2) = DiPla_ZielGleise(Xk, Yk) Then
						GoTo Naechstes_Ziel_1
					End If

				Else

					If DiPla_ZielGleise(Xk, Yk + 1) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) Then
						GoTo Naechstes_Ziel_1
					ElseIf DiPla_StartGleis(Xk) = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) Then
						GoTo Naechstes_Ziel_1
					ElseIf DiPla_StartGleis(Alle_Wk2) = DiPla_ZielGleise(Xk, Yk + 1) Then
						GoTo Naechstes_Ziel_1
					End If
				End If

				'=== 6342 Eigene und Fremde Schutzstrecken über Einzelgleise prüfen ===============================================================

Tst_Anderer_Weg:

				Po1 = 0
				Do

					' Each point of the other route is read until DiPla_DimWeg is passed or 255 is
					' reached; 128 points are skipped.
					If Po1 > DiPla_DimWeg Or DiPla_Weg_X(Xk, Yk, Po1) = 255 Then Exit Do

					If DiPla_Weg_X(Xk, Yk, Po1) = 128 Then
						GoTo Naechster_Punkt
					ElseIf Offset > 0 Then

						'=== 63422 Konfliktstörung aufbauen ================================================================================

						If (Alle_Wk1 + Kz_Konflikt_PotParaUeb) = DiPla_Weg_X(Xk, Yk, Po1) And Alle_Da1 = DiPla_Weg_Y(Xk, Yk, Po1) And DiPla_Weg_W(Xk, Yk, Po1) = "S" Then
							GoTo Str_Konflikt_Aufbau
						ElseIf Alle_Wk1 = DiPla_Weg_X(Xk, Yk, Po1) And (Alle_Da1 + Offset) = DiPla_Weg_Y(Xk, Yk, Po1) And DiPla_Weg_W(Xk, Yk, Po1) = "N" Then
							GoTo Str_Konflikt_Aufbau
						End If
					Else
						If (Alle_Wk1 + Kz_Konflikt_PotParaUeb) = DiPla_Weg_X(Xk, Yk, Po1) And Alle_Da1 = DiPla_Weg_Y(Xk, Yk, Po1) And DiPla_Weg_W(Xk, Yk, Po1) = "N" Then
							GoTo Str_Konflikt_Aufbau
						ElseIf Alle_Wk1 = DiPla_Weg_X(Xk, Yk, Po1) And (Alle_Da1 + Offset) = DiPla_Weg_Y(Xk, Yk, Po1) And DiPla_Weg_W(Xk, Yk, Po1) = "S" Then
							GoTo Str_Konflikt_Aufbau
						End If
					End If

					GoTo Naechster_Punkt

					'=== 6343 Zielkonflikt ist vorhanden =================================================================================

Str_Konflikt_Aufbau:
					' Recorded as in the first pass, but no key is written into DiPla_Weg_K.
					KzAnzeigeKonflikte = True
					GlAnl_ZielKonflikt(Alle_Wk1, Alle_Da1) = True
					Alle_Start = DiPla_StartGleis(Xk) * 26
					If DiPla_ZielGleisPlus(Xk) Then
						Xym = DiPla_ZielGleise(Xk, 1)
					Else
						Xym = DiPla_ZielGleise(Xk, Yk)
					End If
					Alle_Ziel = Alle_Start + Xym

					' Routes with the overflow flag collect their keys in row 0, as in the first
					' pass.
					If DiPla_ZielGleisPlus(Alle_Wk2) Then
						Alle_Pk1 = 0
					Else
						Alle_Pk1 = Alle_Gl1
					End If
					For Alle_Pk2 = 0 To 25
						If DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Pk1, Alle_Pk2) = Alle_Ziel Then
							GoTo Str_Konflikt_Gegenweg
						ElseIf DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Pk1, Alle_Pk2) = 999 Then
							DiPla_WeiStraKonflikte(Alle_Wk2, Alle_Pk1, Alle_Pk2) = Alle_Ziel
							GoTo Str_Konflikt_Gegenweg
						End If
					Next Alle_Pk2

					' Reached only when the current route's list is full; the mirror entry is
					' skipped.
					GoTo Str_Konflikt_Meldung_1

Str_Konflikt_Gegenweg:
					Alle_Start = DiPla_StartGleis(Alle_Wk2) * 26
					If DiPla_ZielGleisPlus(Alle_Wk2) Then
						Xym = DiPla_ZielGleise(Alle_Wk2, 1)
					Else
						Xym = DiPla_ZielGleise(Alle_Wk2, Alle_Gl1)
					End If
					Alle_Ziel = Alle_Start + Xym

					If DiPla_ZielGleisPlus(Xk) Then
						Alle_Pk1 = 0
					Else
						Alle_Pk1 = Yk
					End If
					For Alle_Pk2 = 0 To 25
						If DiPla_WeiStraKonflikte(Xk, Alle_Pk1, Alle_Pk2) = Alle_Ziel Then
							GoTo Naechster_Punkt
						ElseIf DiPla_WeiStraKonflikte(Xk, Alle_Pk1, Alle_Pk2) = 999 Then
							DiPla_WeiStraKonflikte(Xk, Alle_Pk1, Alle_Pk2) = Alle_Ziel
							GoTo Naechster_Punkt
						End If
					Next Alle_Pk2

Str_Konflikt_Meldung_1:
					MessageBox.Show("PlanEx kann maximal 26 Weichenstraßen verwalten, die mit anderen Weichenstraßen im Konflikt stehen. Diese Anzahl ist überschritten. Es ist daher nicht auszuschließen, dass beim Betrieb dieser Anlage nicht alle auftretenden Zielkonflikte ohne Störungen im Fahrbetrieb behandelt werden!", "Warnung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

Naechster_Punkt:
					' Only the next point is taken here; unlike the first pass, 128 points are
					' skipped at the top of the loop.
					Po1 = Po1 + 1
				Loop

Naechstes_Ziel_1:
				Yk = Yk + 1
			Loop

			Xk = Xk + 1
		Loop

		'=== 635 für eigene Wege Untersuchungsgelenk weitersetzen und neu starten ==============================================================
Tst_Neue_Gleisadresse:

		Do
			' Advances the second walk in the same order as the first; after the last route,
			' control falls through to Prg_Exit.
			Alle_Gl2 = Alle_Gl2 + 1
		Loop While Alle_Gl2 < DiPla_DimWeg AndAlso DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) = 128
		If Alle_Gl2 < DiPla_DimWeg AndAlso DiPla_Weg_X(Alle_Wk2, Alle_Gl1, Alle_Gl2) <> 255 Then
			GoTo Tst_Wiederholung
		End If

		Alle_Gl2 = 0
		Alle_Gl1 = Alle_Gl1 + 1
		If Alle_Gl1 < 8 And DiPla_ZielGleise(Alle_Wk2, Alle_Gl1) <> 255 Then GoTo Tst_Wiederholung
		Alle_Gl1 = 0
		Alle_Wk2 = Alle_Wk2 + 1
		If Alle_Wk2 < 101 And DiPla_StartGleis(Alle_Wk2) <> 255 Then GoTo Tst_Wiederholung

		'=== 636 Prog_Exit =============================================================================================================================
Prg_Exit:
	End Sub

	'=== Prüfingsroutine Weichennummherierung 2007.12.27 ==============================================================================================

	'diese Routine ordnet den Weichen eine laufende Nummer zu
	'begonnen wird oben links abzuarbeiten.
	'Eine Rückführ-Tabelle wird so erzeugt, dass sich aus der x,y-Gleisadresse
	'die WeichenID ergibt.
	Public Shared Sub P63_WeichenNumerierung()

		Dim Symbol As Byte
		' IDs start at 1 and go row by row (Y outer, X inner), so the numbers run left to right
		' across each row from the top.
		Dim Lfd_WeicheId As Short = 1
		Dim Xa, Ya As Byte

		For Ya = Gly_Low To Gly_High
			For Xa = Glx_Low To Glx_High
				Symbol = GlAnl_GleisSymbol(Xa, Ya)
				Select Case Symbol
					' Symbols 4 to 7 take one ID, 9 reserves two and 10 reserves four. Example:
					' symbols 5, 10 and 6 in a row get 1, 2 and 6. Every other cell gets 0.
					Case 4 To 7
						GlAnl_LfdWeicheId(Xa, Ya) = Lfd_WeicheId
						Lfd_WeicheId = Lfd_WeicheId + 1
					Case 9
						GlAnl_LfdWeicheId(Xa, Ya) = Lfd_WeicheId
						Lfd_WeicheId = Lfd_WeicheId + 2
					Case 10
						GlAnl_LfdWeicheId(Xa, Ya) = Lfd_WeicheId
						Lfd_WeicheId = Lfd_WeicheId + 4
					Case Else
						GlAnl_LfdWeicheId(Xa, Ya) = 0
				End Select
			Next Xa
		Next Ya

	End Sub

	'=== Einzelgleise fortlaufend nummerieren ==========================================================================================================

	'jedes belegte Gleissymbol erhält die nächste freie Gleisnummer,
	'weitergezählt wird um die Anzahl der Einzelgleise dieses Symbols
	Public Shared Sub P64_EinzelGleisNumerierung()

		Dim Teil As Byte
		' Numbers start at 1 and run left to right across each row from the top.
		Dim Lfd_GleisNr As Short = 1
		Dim Symbol, Xa, Ya As Byte

		For Ya = Gly_Low To Gly_High
			For Xa = Glx_Low To Glx_High
				Symbol = GlAnl_GleisSymbol(Xa, Ya)
				' Every cell except 255 and 15 gets a number, symbol 0 included.
				If Symbol <> 255 And Symbol <> 15 Then
					GlAnl_GleisNummer(Xa, Ya) = Lfd_GleisNr
					' Symbols below 12 advance by their GlSym_AnzGlTyp count; for example a count
					' of 2 at number 5 makes the next number 7. Others advance by the count of
					' non-zero GlSym_BahnstGlTeile entries before the first zero, at most 10.
					If Symbol < 12 Then
						Lfd_GleisNr = Lfd_GleisNr + GlSym_AnzGlTyp(Symbol)
					Else
						For Teil = 0 To 9
							If GlSym_BahnstGlTeile(Teil) = 0 Then Exit For
							Lfd_GleisNr = Lfd_GleisNr + 1
						Next Teil
					End If
				End If
			Next Xa
		Next Ya

	End Sub

End Class
