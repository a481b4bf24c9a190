Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class PlanEx_Main
	
	'Variable zur Steuerung des Vorschlagsdialoges
	
	'Pfade
	
	'Dienstplan: Sind Daten vorhanden?
	
	' wenn während dem Editieren Syntaxfehler im FrontStufen-bereich
	' entstehen, wird hier eine Kennung gesetzt.
	
	'Subprocedure Grundfarben übernehmen
	Public Shared Sub P43_GrundfarbenUebernehmen()
		
		'Grundfarbe aller vier Symbole ändern
		Dim MyBitMap As System.Drawing.Graphics
		Dim MyBrush As New SolidBrush(GrundFarbe)
		' The rectangle sizes 12, 17, 35 and 51 match the four symbol images in GlSym_Grund in
		' this order.
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(0))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 0, 12, 12))
		
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 0, 17, 17))
		
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(2))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 0, 35, 35))
		
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(3))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 0, 51, 51))
		
		'jetzt ggf noch den Raster konstant halten
		If KonstRaster = True Then
			If GrundFarbeNr = 5 Or GrundFarbeNr = 1 Then 'hellgrau oder rot
				'Dunkelgrau
				RasterFarbe = Color.FromArgb(255, 128, 128, 128)
			Else 'alle anderen hellgrau
				'Hellgrau
				RasterFarbe = Color.FromArgb(255, 188, 188, 188)
			End If
		Else
			'die Bordereinfärbung des gleisnhintergrundes
			'entspricht der Grundfarbe
			RasterFarbe = GrundFarbe
		End If
		
		'Symbolbereich Grund-Element 0
		'Vom Raster überspringen und neu einfärben
		MyBrush.Color = RasterFarbe
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(0))
		
		' The grid is redrawn only at the bottom row and the right column. This must follow the
		' background fill above, or the fill would paint over it.
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 11, 2, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(10, 11, 2, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(11, 0, 1, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(11, 10, 1, 1))
		
		'Symbolbereich Grund-Element 1
		'Vom Raster überspringen und neu einfärben
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 16, 2, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(15, 16, 2, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(16, 0, 1, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(16, 15, 1, 1))
		
		'Symbolbereich Grund-Element 2
		'Vom Raster überspringen und neu einfärben
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(2))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 34, 4, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(31, 34, 4, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(34, 0, 1, 4))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(34, 31, 1, 4))
		
		'Symbolbereich Grund-Element 3
		'Vom Raster überspringen und neu einfärben
		MyBitMap.Dispose()
		MyBitMap = System.Drawing.Graphics.FromImage(GlSym_Grund(3))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(0, 50, 8, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(43, 50, 8, 1))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(50, 0, 1, 8))
		MyBitMap.FillRectangle(MyBrush, New Rectangle(50, 43, 1, 8))
		MyBitMap.Dispose()
		MyBrush.Dispose()
		
	End Sub
	
	'Subprocedure Parameter lesen und speichern
	Public Shared Sub P44_ParameterLesen(ByRef MyForm As Form3_Main)
		Dim ParmSatz As String
		Dim Parameter As String
		Dim ParmInhalt As String
		Dim FileNameParam As String
		Dim MyStreamReader As System.IO.StreamReader
		
		' A Nothing string compares equal to "", so both checks catch an unset path. Pfad_PlanEx
		' is joined directly to the file name and needs a trailing backslash.
		If Pfad_PlanEx = vbNullString Or Pfad_PlanEx = "" Then
			FileNameParam = "C:\Programme\PlanEx\Einstellungen\Parameter.txt"
		Else
			FileNameParam = Pfad_PlanEx & "Einstellungen\Parameter.txt"
		End If
		
		'Init der Pfade und Variablenwerte, die in den Einstellungen
		'abgerufen werden können.
		Pfad_PDF = ""
		' These are reset so that keys missing from the file stay Nothing instead of keeping
		' values from an earlier read.
		SigNameV_E = Nothing
		SigNameV_A = Nothing
		SigNameV_KoE = Nothing
		SigNameV_KoA = Nothing
		SigNameV_Unsi = Nothing
		
		' File.OpenText throws if the settings file is missing.
		MyStreamReader = File.OpenText(FileNameParam)
		Try
		
		Do While MyStreamReader.Peek() > -1
			ParmSatz = MyStreamReader.ReadLine()
			
			'Parmsatz aus der Parameterdatei: "Parameter=Param Wert"
			'wird in Parameter und ParamWert separiert
			Call P45_ParmSeparieren(ParmSatz, Parameter, ParmInhalt)
			
			Select Case Parameter
				Case "PathPlanEx" 'Pfad plan-ex
					' A path that is already set is not overwritten by the file.
					If Pfad_PlanEx = vbNullString Or Pfad_PlanEx = "" Then
						Pfad_PlanEx = ParmInhalt
					End If
				Case "PathEEP" 'Pfad haupt.ini / simu.ini wird hier nicht benötigt
				Case "PathReader" 'Pfad Acrord32.exe
					' Pfad_PDF stays "" when the file holds exactly this default reader path.
					If ParmInhalt <> "C:\Programme\Adobe\Reader 8.0\Reader\AcroRd32.exe" Then
						Pfad_PDF = ParmInhalt 'nur setzen wenn nicht der Standardpfad vorliegt
					End If
				Case "PathDarkTr" 'Pfad darktrains.oui
					Pfad_DarkTr = ParmInhalt
				Case "PathShop" 'Pfad shop-datei für Grundstücks-Import
					Pfad_Shop = ParmInhalt
				Case "PathFM" 'Pfad Fahrstraßen-Melder für F65-Import
					Pfad_FM = ParmInhalt
				Case "PlanColor"
					' CByte and CShort throw on text that is not a number or is out of range, for
					' example PlanColor=300.
					GrundFarbeNr = CByte(ParmInhalt)
				Case "EigColor" 'Lok-Farbkarte der TF-Eigner (lib dir)
					EigColor = ParmInhalt
				Case "KonstRast"
					' Only an upper-case "J" switches this on; any other value turns it off.
					If ParmInhalt = "J" Then
						KonstRaster = True
					Else
						KonstRaster = False
					End If
				Case "ZoomStufe"
					ZoomStufe = CByte(ParmInhalt)
				Case "BSAufl" 'Bs-Auflösung lesen
					BSAufl = CChar(ParmInhalt)
				Case "TempGlId"
					TempGleisId = ParmInhalt
				Case "TempStrId"
					TempStrGlId = ParmInhalt
				Case "SteuStrId"
					SteuStrId = ParmInhalt
				Case "SigNameE"
					SigNameV_E = ParmInhalt
				Case "SigNameA"
					SigNameV_A = ParmInhalt
				Case "SigNameKoE"
					SigNameV_KoE = ParmInhalt
				Case "SigNameKoA"
					SigNameV_KoA = ParmInhalt
				Case "SigNameUns"
					SigNameV_Unsi = ParmInhalt
					'Anfangsvorgabe Wendeverzögerung als Laufvariable
				Case "WendeVerz"
					Vor_WendeVerz = CShort(ParmInhalt)
					' The selection starts from the same value as the default.
					WendeVerzAuswahl = CShort(ParmInhalt)
				Case "GlStilId"
					Vor_GleisId = CShort(ParmInhalt)
				Case "GlHoehe"
					Vor_GlHoehe = CShort(ParmInhalt)
				Case "Winkel"
					Vor_Winkel = CByte(ParmInhalt)
				Case "Oberleitg" 'Vorschlagswert Oberleitung
					If ParmInhalt = "J" Then
						Vor_Oberleitg = True
					Else
						Vor_Oberleitg = False
					End If
				Case "LgBahnst"
					Vor_LgBahnst = CShort(ParmInhalt)
				Case "MaxLaenge"
					' Going through CShort first still throws for values above 255.
					Vor_MaxLaenge = CByte(CShort(ParmInhalt))
				Case "MaxBreite"
					Vor_MaxBreite = CByte(CShort(ParmInhalt))
				Case "BauAusPrae"
					Vor_Bauausprae = CByte(ParmInhalt)
				Case Else
					'andere Parameter werden hier nicht verarbeitet
			End Select
		Loop 
		
		Finally
			MyStreamReader.Close()
		End Try
	End Sub
	
	'Subprocedure Parameter Separieren in Param und Inhalt
	Public Shared Sub P45_ParmSeparieren(ByRef Parmsatz As String, ByRef Parameter As String, ByRef ParmInhalt As String)
		Dim Param1 As String
		Dim I As Short
		Dim J As Short
		Dim postm As Short
		Dim postp As Short
		Dim posts As Short
		
		Param1 = "                    "
		postm = 1
		' The name runs up to the first "=" or the first double space and is padded into 20
		' blanks; the last character of the line is never taken into the name. Example:
		' "ZoomStufe=2" gives Parameter "ZoomStufe" and ParmInhalt "2".
		For I = 1 To Len(Parmsatz) - 1
			If Mid(Parmsatz, I, 1) = "=" Or Mid(Parmsatz, I, 2) = "  " Then
				Exit For
			End If
			Mid(Param1, postm, 1) = Mid(Parmsatz, I, 1)
			postm = postm + 1
		Next I
		Parameter = RTrim(Param1)
		
		posts = postm
		' The value search starts where the name stopped, so a name ended by a double space still
		' finds a later "=".
		For J = posts To Len(Parmsatz) - 1
			If Mid(Parmsatz, J, 1) = "=" Then
				Param1 = "                                                                                                                                                                                             " 'Länge des Parameterinhalts
				postp = 1
				For I = J + 1 To Len(Parmsatz)
					' A single space stays part of the value; two spaces in a row end it.
					If Mid(Parmsatz, I, 2) = "  " Then
						Exit For
					End If
					Mid(Param1, postp, 1) = Mid(Parmsatz, I, 1)
					postp = postp + 1
				Next I
				Exit For
			End If
		Next J
		' Without any "=" Param1 still holds the name, so ParmInhalt gets the same text as
		' Parameter. An empty line gives two empty strings and falls to Case Else in P44.
		ParmInhalt = RTrim(Param1)
		
	End Sub
	
	'Subprocedure Anzahl Gleise einer Anlage bei Dateilesen berechnen
	Public Shared Sub P46_AnzGleiseErmitteln()
		Dim X As Byte
		Dim Y As Byte
		Dim SymId As Byte
		
		GlAnl_AnzGleiseAkt = 0
		For X = Glx_Low To Glx_High
			For Y = Gly_Low To Gly_High
				SymId = GlAnl_GleisSymbol(X, Y)
				' 255 marks an empty cell. Every other symbol adds its track count from
				' GlSym_AnzGlTyp.
				If SymId <> 255 Then
					GlAnl_AnzGleiseAkt = GlAnl_AnzGleiseAkt + GlSym_AnzGlTyp(SymId)
				End If
			Next Y
		Next X
	End Sub
	
	'Subprocedure Setzen Pfad des FileSpeicherns
	Public Shared Sub P50_SaveFileDialog1(ByRef MyForm As Form1_EditMain)
		Dim PostString As String
		Dim pos2 As Short
		Dim pos1 As Short
		Dim pos3 As Short
		
		pos3 = 1
		
		'Neue Gleisanlage/ oder Name geändert:
		GlAnl_PfadName = MyForm.SaveFileDialog1.FileName
		
		'Anlagename = Teil des Pfadnamens nach der Pfadstufe Anlagen\
		'bis zum Punkt der Dateiendung
		For pos1 = 1 To Len(GlAnl_PfadName) - 1
			' Only the first "Anlagen\" counts, matched case-sensitively. The name runs to the
			' first "." after it. Example: "D:\Daten\Anlagen\Nord.txt" gives "Nord".
			If Mid(GlAnl_PfadName, pos1, 8) = "Anlagen\" Then
				PostString = "                                                  "
				For pos2 = pos1 + 8 To Len(GlAnl_PfadName) - 1
					If Mid(GlAnl_PfadName, pos2, 1) = "." Then
						Exit For
					End If
					Mid(PostString, pos3, 1) = Mid(GlAnl_PfadName, pos2, 1)
					pos3 = pos3 + 1
				Next pos2
				Exit For 'Treffer erkannt -> Schleife beendet
			End If
		Next pos1
		
		' After a completed For the counter stands one past its end value, so this detects that no
		' "Anlagen\" was found. GlAnl_PfadName is already replaced at that point, but GlAnl_Name
		' keeps its old value.
		If pos1 > Len(GlAnl_PfadName) - 1 Then
			MessageBox.Show("Ungültiger Pfad! Die letzte Stufe muss -Anlagen- heißen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		
		GlAnl_Name = RTrim(PostString)
		
		MyForm.GroupBox4.Text = GlAnl_Name
		MyForm.GroupBox4.Refresh()
	End Sub
	
	'Subprocedure Schreiben der Anlagendatei, wenn Gleise nicht auf
	'Frontstufe 0 stehen -> Grundstücksanlage
	Public Shared Sub P51_AnlagenDateiSchreiben(ByRef MyForm As Form1_EditMain)
		
		'Bei Bildung einer Grundstücks-Übersichtsanlage aus einer planex 2 mit
		'Originalanlagen oder planex 1 sollen die Gleise auf Stufe 0 gestellt werden
		P09_KopierSymboleGrundst(MyForm) 'Suchen aller Gleise (auch abhängige) auf Stufe 0
		' Copying and rotating run before validation, so validation checks the layout with the
		' tracks on level 0.
		P14_DrehSymboleGrundst(MyForm) 'Drehen nach bek. Muster
		
		'Validieren nach allen für Anlagen gültigen Regeln
		P52_AnlagenValidierung(MyForm)
		
		'Wenn Abbruchkennung vorliegt, wird Dateischreiben nicht ausgeführt
		If KzSaveStop = True Then
			' KzSaveStop is read here right after P52, so validation is where it gets set; when it
			' is True the edit area and the message are skipped.
			Exit Sub
		End If
		
		'EditBereich füllen
		P56_EditTeileAusgeben()
		P12_EditBereichFuellen(MyForm)
		
		'Hinweismeldung an Anwender
		If DiPla_Index = 0 Then
			MessageBox.Show("Gleis-Anlage wurde gespeichert", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
		Else
			MessageBox.Show("Gleis-Anlage wurde gespeichert - der Dienstplan zu dieser Anlage wurde gelöscht!", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
		End If
		
		
		' The flag is cleared only after the message, because the message text depends on it.
		DiPla_Index = 0 'incl. der Kennung ob DiPla-Index vorliegt
		
	End Sub
End Class
