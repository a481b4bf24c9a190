' Shared program-wide state for a track-plan editor. It holds form-open flags, symbol images per
' zoom step, 101 by 101 grids of track cells, scheduling tables, control-street grids, coordinates
' for logging, and one reset routine. Every member is Shared, so all forms and routines read and
' write a single copy, and a value one form sets is what the next form sees. The only method first
' runs P57_GleisTabellenGrundstellen and then P55_DienstPlanLoeschen. After that it copies the
' current length, width and track count into the given edit form and repaints the group box that
' holds them.
Partial Public Class PlanEx_Main

    ''' <summary>
    ''' KzWunschForm is a Byte rather than a Boolean, so it starts at 0. The four Boolean form flags
    ''' below start at False.
    ''' </summary>
    Public Shared KzWunschForm As Byte
    Public Shared KzEditForm As Boolean = False
    Public Shared KzDienstForm As Boolean = False
    Public Shared KzExportForm As Boolean = False
    Public Shared KzAutoForm As Boolean = False

    Public Shared Pgm_Version As String = "BRIMELIA-V1.2.001/03.04.2009"
    Public Shared Anlage_Version As String = "MTS000-V1.0.000/TT.MM.JJJJ/ME/TT.MM.JJJJ/HH.MM.SS/nn/nn/nn/nn"


    'Anzahl der abzuarbeitenden Blöcke in SuchPfad
    Public Shared AnzBl As Byte
    ''' <summary>
    ''' These counters are Bytes, so each one can only hold 0 to 255. Adding past 255 raises an
    ''' OverflowException when overflow checks are on.
    ''' </summary>
    Public Shared AnzBl_SKS As Byte
    Public Shared AnzBl_SKR As Byte
    Public Shared AnzBl_Main As Byte
    Public Shared KzVeraendert As Boolean
    Public Shared KzAnzeigeKonflikte As Boolean

    ''' <summary>
    ''' The last dimension of GlSym_Bild has five slots, 0 to 4, one for each zoom step listed above
    ''' it. Any ZoomStufe value used to index that dimension must stay in 0..4.
    ''' </summary>
    Public Shared ZoomStufe As Byte
    Public Shared ZoomStufeNeu As Byte
    Public Shared Sym_ZoomPlus_Aktiv As Image
    Public Shared Sym_ZoomPlus_Deakt As Image
    Public Shared Sym_ZoomMinus_Aktiv As Image
    Public Shared Sym_ZoomMinus_Deakt As Image

    ''' <summary>
    ''' 255 is the largest Byte value. It lies outside every index range declared in this class,
    ''' including 0..254 for the control-street grids, so it can never equal a real coordinate or
    ''' table index. Many fields below start at 255 for the same reason.
    ''' </summary>
    Public Shared Symbol_Auswahl As Byte = 255
    Public Shared Symbol_Ausrichtung As Byte = 0
    Public Shared Sym_Loesch_Aktiv As Image
    Public Shared Sym_Loesch_Deakt As Image
    Public Shared Sym_StaZiLoesch_Aktiv As Image
    Public Shared Sym_StaZiLoesch_Deakt As Image
    Public Shared Sym_StaZiOk_Aktiv As Image
    Public Shared Sym_StaZiOk_Deakt As Image
    Public Shared Sym_Ausricht_Aktiv As Image
    Public Shared Sym_Ausricht_Deakt As Image


    Public Shared Sym_Zug_Aktiv As Image
    Public Shared Sym_Zug_Deakt As Image

    Public Shared Sym_Funkt_Export As Image
    Public Shared Sym_Funkt_Automatik As Image


    Public Shared RB1 As Boolean = True
    Public Shared RB2 As Boolean = False
    Public Shared RB3 As Boolean = True
    Public Shared RB4 As Boolean = False
    ''' <summary>
    ''' These stop and mode flags start False. Being Shared, a flag raised by one form stays raised
    ''' until some code resets it.
    ''' </summary>
    Public Shared KzLoeschen As Boolean = False
    Public Shared KzEckpunkte As Boolean = False
    Public Shared KzBauStop As Boolean = False
    Public Shared KzSaveStop As Boolean = False
    Public Shared KzGeneralStop As Boolean = False


    Public Shared GrundFarbe As System.Drawing.Color
    Public Shared GrundFarbeNr As Byte
    Public Shared KonstRaster As Boolean
    Public Shared RasterFarbe As System.Drawing.Color
    ''' <summary>
    ''' Dynamic arrays stay Nothing until a ReDim or an assignment allocates them. The counts
    ''' GleisStileAnz and SignaleAnz are kept separately and are not tied to the arrays' Length.
    ''' </summary>
    Public Shared GleisStile() As String
    Public Shared GleisStileId() As String
    Public Shared GleisStileAnz As Short
    Public Shared Signale() As String
    Public Shared SignaleAnz As Short

    ''' <summary>
    ''' Short limits these pixel sizes and differences to -32768..32767.
    ''' </summary>
    Public Shared BildBreite As Short
    Public Shared BildHöhe As Short
    Public Shared DiffBreite As Short
    Public Shared DiffHöhe As Short

    '-----------------------------------------------------------------------------
    '   Grunddaten der Dimensionierung
    '-----------------------------------------------------------------------------

    Public Shared GrPlanTab As Short = 5100    'Feldspeicherverbrauch in Byte
    ''' <summary>
    ''' 51 squared is 2601. The fixed grids below are declared 0 To 100, that is 101 cells per side,
    ''' and are not sized from this value, so changing it alone resizes nothing.
    ''' </summary>
    Public Shared GrPlanQua As Short = 51      'Breite = Höhe des Gleisplanes

    '-----------------------------------------------------------------------------
    '   Grunddaten des Gleisplanes
    '-----------------------------------------------------------------------------

    Public Shared GlSym_Temp(0 To 4) As Image

    ''' <summary>
    ''' These four unsized Byte arrays are Nothing until allocated. Each element holds 0..255, which
    ''' covers the 0..100 grid coordinates and the 0..15 symbol range used by the image tables.
    ''' </summary>
    Public Shared GlTab_X() As Byte
    Public Shared GlTab_Y() As Byte
    Public Shared GlTab_Symbol() As Byte
    Public Shared GlTab_Ausrichtung() As Byte


    Public Shared DrSym_KippHori As Image
    Public Shared DrSym_KippVert As Image

    Public Shared GlAnl_EEPAnlage As String
    Public Shared GlAnl_Name As String
    Public Shared GlAnl_Stil As String
    Public Shared GlAnl_StilId As String
    Public Shared GlAnl_Oberleitung As Boolean
    ''' <summary>
    ''' Track height is a Short and the angle is a Byte, so a negative angle cannot be stored here.
    ''' </summary>
    Public Shared GlAnl_GlHoehe As Short
    Public Shared GlAnl_Winkel As Byte
    ''' <summary>
    ''' Lengths and widths use Decimal, so sums such as GlAnl_LaengeAkt gain no binary rounding
    ''' error. Bahnst length alone is a whole number of metres in a Short.
    ''' </summary>
    Public Shared GlAnl_LaengeObj As Decimal
    Public Shared GlAnl_LaengeBahnst As Short     'meter
    Public Shared GlAnl_LaengeMax As Decimal
    ''' <summary>
    ''' Each warning flag is paired with a warning threshold of its own. Both sit next to the
    ''' maximum for the same measure, length or width.
    ''' </summary>
    Public Shared GlAnl_LaengeWarnKz As Boolean
    Public Shared GlAnl_LaengeWarnung As Decimal
    Public Shared GlAnl_BreiteMax As Decimal
    Public Shared GlAnl_BreiteWarnKz As Boolean
    Public Shared GlAnl_BreiteWarnung As Decimal

    Public Shared GlAnl_AnzBahnst_XAchse As Byte
    Public Shared GlAnl_PfadName As String
    ''' <summary>
    ''' In VB.NET a comma list followed by one As clause gives every name that type, so all four
    ''' bounds here are Byte and start at 0.
    ''' </summary>
    Public Shared BloZielx_Low, BloZielx_High, BloZiely_Low, BloZiely_High As Byte

    ''' <summary>
    ''' Path strings are Nothing until assigned. Concatenating Nothing in VB yields the other
    ''' operand, but calling a method on Nothing throws.
    ''' </summary>
    Public Shared Pfad_PlanEx As String         'Pfadname für Planungslayout und Dateien
    Public Shared Pfad_EEP As String            'Pfad für EEP-Anlagen
    Public Shared Pfad_PDF As String            'Pfad für Doku-Ausdruck im PDF-Format
    Public Shared Pfad_DarkTr As String
    Public Shared Pfad_Shop As String
    Public Shared Pfad_FM As String             'Pfad für Fahrwegrechner

    Public Shared EigColor As String
    Public Shared BSAufl As Char

    '-----------------------------------------------------------------------------
    '   Gleis-Symbole und Anlagengestaltung
    '-----------------------------------------------------------------------------

    'Muster für Blätter / Symbole in 5 Zoomstufen (0 = original, dann 100, 80, 60, 40 % )

    Public Shared GlSym_Bild(0 To 3, 0 To 15, 0 To 4) As Image

    'Grundsymbol für Leermuster, Textblock, Magnet-Raster, Zielauswahl +
    'Konfliktanzeige für Ziele, Anzeige Weichenstellung, Kopfblöcke,
    'Gleisstart

    Public Shared GlSym_Grund(0 To 3) As Image
    ''' <summary>
    ''' GlSym_Grund, GlSym_Block, GlSym_Bild and GlSym_WeiStra all have a first dimension of 0 To 3.
    ''' An index valid for one of them is valid for the others.
    ''' </summary>
    Public Shared GlSym_Block(0 To 3) As Image
    ''' <summary>
    ''' Sixteen entries, 0 to 15. This matches the second dimension of GlSym_Bild and the first
    ''' dimension of ValiTab, GlNrTab, GlNrTab_SK and every GBlock table.
    ''' </summary>
    Public Shared GlSym_AnzGlTyp(0 To 15) As Byte

    ''' <summary>
    ''' Ten Decimal slots, 0 to 9. Index 10 or higher raises IndexOutOfRangeException.
    ''' </summary>
    Public Shared GlSym_BahnstGlTeile(0 To 9) As Decimal

    '-----------------------------------------------------------------------------
    '   Grunddaten der Symbole für die Anlagengestaltung
    '-----------------------------------------------------------------------------

    Public Shared GlSym_WeiStra(0 To 3, 0 To 23) As Image
    Public Shared GlSym_OstWest As Char = "W"
    Public Shared GlSym_LinksRechts As Char = "L"
    ''' <summary>
    ''' Twelve steering images, 0 to 11. This is the same range as the first dimension of
    ''' DrSym_Bild.
    ''' </summary>
    Public Shared GlSym_Steu(0 To 11) As Image


    Public Shared AnzStrassen_SKM As Short
    Public Shared AnzStrassen_SKS As Short

    ''' <summary>
    ''' These running totals are what P00_GrundstGleisanlage prints. The Decimal ones use three
    ''' decimals and the Short uses a plain integer.
    ''' </summary>
    Public Shared GlAnl_AnzGleiseAkt As Short
    Public Shared GlAnl_LaengeAkt As Decimal
    Public Shared GlAnl_BreiteAkt As Decimal

    ''' <summary>
    ''' 101 entries each, matching the 0..100 grid side length.
    ''' </summary>
    Public Shared GlAnl_EndGleiseOst(0 To 100) As Byte
    Public Shared GlAnl_EndGleiseWest(0 To 100) As Byte

    '-----------------------------------------------------------------------------
    'Kopfdarstellung, Steuerung und Protokoll
    '-----------------------------------------------------------------------------

    Public Shared KoSym_Bild(0 To 7, 0 To 1) As Image
    ''' <summary>
    ''' The flag array spans 0..7, the first dimension of KoSym_Bild. Each slot there also has two
    ''' images, index 0 and index 1.
    ''' </summary>
    Public Shared KoSym_KzAktiviert(0 To 7) As Boolean

    Public Shared DrSym_Bild(0 To 11, 0 To 3) As Image
    ''' <summary>
    ''' Unlike KoSym, these flags span 0..3, which is DrSym_Bild's second dimension, not its first
    ''' (0..11).
    ''' </summary>
    Public Shared DrSym_KzAktiviert(0 To 3) As Boolean

    Public Shared StaZi_VerlVon_X As Byte
    Public Shared StaZi_VerlVon_Y As Byte

    '-----------------------------------------------------------------------------
    '   Daten für die Diensplanung 
    '-----------------------------------------------------------------------------

    Public Shared DiPla_Index As Byte
    ''' <summary>
    ''' Byte indexes. DiPla_ZielGleise allows only 0..7 in its second dimension, so a
    ''' DiPla_IndexZielGl above 7 is out of range there.
    ''' </summary>
    Public Shared DiPla_IndexZielGl As Byte
    Public Shared DiPla_StartZiel_OK As Boolean

    '-----------------------------------------------------------------------------
    '   Gleisplan-Dimensionierung
    '-----------------------------------------------------------------------------

    '   aktuelle Dimension des Gleisbildes

    Public Shared GlAnl_GleisSymbol(0 To 100, 0 To 100) As Byte
    ''' <summary>
    ''' Each grid holds 101 × 101 = 10,201 cells. The 255 start value of Posx_Alt or the Block
    ''' bounds would raise IndexOutOfRangeException if used here directly.
    ''' </summary>
    Public Shared GlAnl_Ausrichtung(0 To 100, 0 To 100) As Byte
    Public Shared GlAnl_Markiert(0 To 100, 0 To 100) As Byte
    Public Shared GlAnl_FehlerNr(0 To 100, 0 To 100) As Byte
    Public Shared GlAnl_StartZiel(0 To 100, 0 To 100) As Byte

    ' Gleisnummerierung (fortlaufend)

    Public Shared GlAnl_LfdGlId_TeilBl(0 To 100, 0 To 100) As Short
    ''' <summary>
    ''' These numbering grids use Short rather than Byte, so numbers above 255 fit.
    ''' </summary>
    Public Shared GlAnl_GleisNummer(0 To 100, 0 To 100) As Short
    Public Shared GlAnl_LfdWeicheId(0 To 100, 0 To 100) As Short

    '-----------------------------------------------------------------------------
    '   Sichern von Ziel-/Start-Kombination
    '-----------------------------------------------------------------------------

    Public Shared GlAnl_Ziel(0 To 100, 0 To 100) As Boolean
    ''' <summary>
    ''' GlAnl_Start is a Byte grid, while GlAnl_Ziel and GlAnl_ZielKonflikt are Boolean grids. A
    ''' start cell can therefore carry a value beyond yes or no.
    ''' </summary>
    Public Shared GlAnl_Start(0 To 100, 0 To 100) As Byte
    Public Shared GlAnl_ZielKonflikt(0 To 100, 0 To 100) As Boolean

    Public Shared WeichenAnzeigeAktiv As Image
    Public Shared WeichenAnzeigeInaktiv As Image
    Public Shared WeichenAnzeigeLoeschen As Image

    Public Shared ZielKonfliktAnzeigeAktiv As Image
    Public Shared ZielKonfliktAnzeigeInaktiv As Image
    Public Shared ZielKonfliktAnzeigeAnzLoe As Image

    Public Shared Block_Funkt As Byte
    Public Shared Block_Ueberschneidung As Boolean
    Public Shared Block_ZielBerLoeschen As Boolean

    ''' <summary>
    ''' Nine images: three states, each with an L, M and R variant.
    ''' </summary>
    Public Shared FahrStrAkt_L As Image
    Public Shared FahrStrAkt_M As Image
    Public Shared FahrStrAkt_R As Image
    Public Shared FahrStrIna_L As Image
    Public Shared FahrStrIna_M As Image
    Public Shared FahrStrIna_R As Image
    Public Shared FahrStrAus_L As Image
    Public Shared FahrStrAus_M As Image
    Public Shared FahrStrAus_R As Image

    ''' <summary>
    ''' These grid bounds all start at 0, so before any update they span only the single cell (0,
    ''' 0).
    ''' </summary>
    Public Shared Glx_Low As Byte = 0
    Public Shared Glx_High As Byte = 0
    Public Shared Gly_Low As Byte = 0
    Public Shared Gly_High As Byte = 0

    ''' <summary>
    ''' Posx_Alt and Posy_Alt start at 255, outside 0..100. Any real position therefore differs from
    ''' the stored old one on the first comparison.
    ''' </summary>
    Public Shared Posx As Byte = 0
    Public Shared Posy As Byte = 0
    Public Shared Posx_Alt As Byte = 255
    Public Shared Posy_Alt As Byte = 255
    ''' <summary>
    ''' All four block bounds start at 255, so a Low/High pair reads as unset until code assigns
    ''' both.
    ''' </summary>
    Public Shared Blockx_Low As Byte = 255
    Public Shared Blockx_High As Byte = 255
    Public Shared Blocky_Low As Byte = 255
    Public Shared Blocky_High As Byte = 255

    Public Shared BloZix As Byte = 255
    Public Shared BloZiy As Byte = 255
    ''' <summary>
    ''' Per-entry tables hold 26 slots (0..25). StaZi_Gleis_K holds 677 slots, and 676 is 26 × 26.
    ''' </summary>
    Public Shared StaZi_Gleis_X(0 To 25) As Byte
    Public Shared StaZi_Gleis_Y(0 To 25) As Byte
    Public Shared StaZi_Gleis_S(0 To 25) As Byte
    Public Shared StaZi_Gleis_K(0 To 676) As Byte
    ''' <summary>
    ''' Contact address and step are Single, so fractional values are kept. The direction is a Byte.
    ''' </summary>
    Public Shared StaZi_KontaktAdr(0 To 25) As Single
    Public Shared StaZi_KontStep(0 To 25) As Single
    Public Shared StaZi_KontRicht(0 To 25) As Byte
    ''' <summary>
    ''' 129 slots, 0 to 128, for each N and S coordinate array.
    ''' </summary>
    Public Shared PotParaUebergangN_X(0 To 128) As Byte
    Public Shared PotParaUebergangN_Y(0 To 128) As Byte
    Public Shared PotParaUebergangS_X(0 To 128) As Byte
    Public Shared PotParaUebergangS_Y(0 To 128) As Byte

    '-----------------------------------------------------------------------------
    '   Sichern von WeichenStraßen
    '-----------------------------------------------------------------------------

    '-- Für Dienstplanung, bis Verzoegerung incl.

    Public Shared DiPla_StartGleis(0 To 100) As Byte
    ''' <summary>
    ''' Each of the 101 start entries has eight target slots, 0 to 7.
    ''' </summary>
    Public Shared DiPla_ZielGleise(0 To 100, 0 To 7) As Byte
    Public Shared DiPla_AnzAltZielGleise(0 To 100) As Byte
    ''' <summary>
    ''' 101 × 8 × 26 = 21,008 Shorts, about 42 KB, allocated when the class is first used.
    ''' </summary>
    Public Shared DiPla_WeiStraKonflikte(0 To 100, 0 To 7, 0 To 25) As Short
    Public Shared DiPla_KzWeiStraKonfAlle(0 To 100, 0 To 7) As Boolean
    Public Shared DiPla_KzWeiStraKonfErstweg(0 To 100) As Boolean
    Public Shared DiPla_KzWeiStraKonfZweitweg(0 To 100) As Boolean

    Public Shared DiPla_AnzGemAltZielKonflikte(0 To 100) As Short
    Public Shared DiPla_GemWeiStraKonflikte(0 To 100, 0 To 25) As Short
    Public Shared DiPla_WeiStraKonflikteWeg1(0 To 100, 0 To 25) As Short
    Public Shared DiPla_WeiStraKonflikteWeg2(0 To 100, 0 To 25) As Short
    ''' <summary>
    ''' Each path array holds 101 × 8 × 11 = 8,888 elements. The last dimension, 0 To 10, has the
    ''' same upper bound as DiPla_DimWeg.
    ''' </summary>
    Public Shared DiPla_Weg_X(0 To 100, 0 To 7, 0 To 10) As Byte
    Public Shared DiPla_Weg_Y(0 To 100, 0 To 7, 0 To 10) As Byte
    Public Shared DiPla_Weg_N(0 To 100, 0 To 7, 0 To 10) As Boolean
    Public Shared DiPla_Weg_M(0 To 100, 0 To 7, 0 To 10) As Boolean
    Public Shared DiPla_Weg_S(0 To 100, 0 To 7, 0 To 10) As Boolean
    Public Shared DiPla_Weg_V(0 To 100, 0 To 7, 0 To 10) As Char
    Public Shared DiPla_Weg_W(0 To 100, 0 To 7, 0 To 10) As Char
    Public Shared DiPla_Weg_R(0 To 100, 0 To 7, 0 To 10) As Char
    Public Shared DiPla_Weg_K(0 To 100, 0 To 7, 0 To 10) As Short
    Public Shared DiPla_ZielGleisPlus(0 To 100) As Boolean
    Public Shared DiPla_ZweitWeg(0 To 100) As Boolean
    ''' <summary>
    ''' DiPla_Filter's second dimension, 0 To 10, has the same upper bound as DiPla_DimFilter. Its
    ''' elements are Nothing until assigned.
    ''' </summary>
    Public Shared DiPla_Filter(0 To 100, 0 To 10) As String
    Public Shared DiPla_RichtUmkehr(0 To 100) As Boolean
    Public Shared DiPla_Verzoegerung(0 To 100) As Short
    Public Shared DiPla_Prioritaet(0 To 100) As Boolean
    Public Shared DiPla_StandFilter(0 To 100) As Boolean
    Public Shared DiPla_RoutenFilter(0 To 100) As Boolean
    ''' <summary>
    ''' The arrays above are declared with literal bounds. Changing DiPla_DimWeg or DiPla_DimFilter
    ''' alone does not resize them.
    ''' </summary>
    Public Shared DiPla_DimWeg As Byte = 10
    Public Shared DiPla_DimFilter As Byte = 10

    ''' <summary>
    ''' The conflict count is a Short, but the target count is a Byte capped at 255.
    ''' </summary>
    Public Shared AnzZielKonflikte As Short = 0
    Public Shared AnzZiele As Byte = 0
    ''' <summary>
    ''' ParmWinkel starts at the 255 marker rather than a real angle.
    ''' </summary>
    Public Shared ParmWinkel As Byte = 255
    ''' <summary>
    ''' Seven flags, 0 to 6, the same span as the third dimension of ValiTab and GlNrTab.
    ''' </summary>
    Public Shared KontMerker(0 To 6) As Boolean

    ''' <summary>
    ''' 16 × 4 × 7 = 448 Bytes each. GlNrTab_SK widens the last dimension to 0..8, giving 576.
    ''' </summary>
    Public Shared ValiTab(0 To 15, 0 To 3, 0 To 6) As Byte
    Public Shared GlNrTab(0 To 15, 0 To 3, 0 To 6) As Byte
    Public Shared GlNrTab_SK(0 To 15, 0 To 3, 0 To 8) As Byte

    '-----------------------------------------------------------------------------
    '   Grunddaten des Steuerstraßenplans (EEP)
    '-----------------------------------------------------------------------------

    Public Shared SteuStr_MainX_Low As Byte
    ''' <summary>
    ''' Each steering section, Main, Setze and Loese, is bounded by an X and a Y Low/High pair of
    ''' Bytes.
    ''' </summary>
    Public Shared SteuStr_MainX_High As Byte
    Public Shared SteuStr_MainY_Low As Byte
    Public Shared SteuStr_MainY_High As Byte
    Public Shared SteuStr_SetzeX_Low As Byte
    Public Shared SteuStr_SetzeX_High As Byte
    Public Shared SteuStr_SetzeY_Low As Byte
    Public Shared SteuStr_SetzeY_High As Byte
    Public Shared SteuStr_LoeseX_Low As Byte
    Public Shared SteuStr_LoeseX_High As Byte
    Public Shared SteuStr_LoeseY_Low As Byte
    Public Shared SteuStr_LoeseY_High As Byte

    ''' <summary>
    ''' These grids run 0..254 in the first dimension, 255 rows. An X coordinate of 255, the marker
    ''' used elsewhere, is one past the end. Each array has 255 × 101 = 25,755 elements, about 51 KB
    ''' for the Short ones.
    ''' </summary>
    Public Shared SteuStr_Symbol(0 To 254, 0 To 100) As Byte
    Public Shared SteuStr_Ausrichtung(0 To 254, 0 To 100) As Byte
    Public Shared SteuStr_LfdGlId_TeilBl(0 To 254, 0 To 100) As Short
    Public Shared SteuStr_StrNr_SKS(0 To 254, 0 To 100) As Short
    Public Shared SteuStr_StrNr_SKR(0 To 254, 0 To 100) As Short
    Public Shared SteuStr_StrNr_SKM(0 To 254, 0 To 100) As Short
    Public Shared SteuStr_WchNr_SKS(0 To 254, 0 To 100) As Short
    Public Shared SteuStr_WchNr_SKR(0 To 254, 0 To 100) As Short
    Public Shared SteuStr_WchNr_SKM(0 To 254, 0 To 100) As Short

    ' Anzahl der Steuersymbole

    Public Shared AnzSK_Setze As Integer
    ''' <summary>
    ''' These counts are Integer, unlike the Byte and Short counters elsewhere.
    ''' </summary>
    Public Shared AnzSK_Loese As Integer
    Public Shared AnzSK_Main As Integer


    ''' <summary>
    ''' Char arrays that stay Nothing until allocated.
    ''' </summary>
    Public Shared WeichenGrundSt_SKM() As Char
    Public Shared WeichenGrundSt_SKS() As Char

    ''' <summary>
    ''' The SKS, SKR and SKM logging tables follow one pattern: 26 slots for target entries and 677
    ''' for conflict entries, with X and Y kept in separate Byte arrays.
    ''' </summary>
    Public Shared Log_SKS_WchNrZiel_X(0 To 25) As Byte
    Public Shared Log_SKS_WchNrZiel_Y(0 To 25) As Byte
    Public Shared Log_SKS_WchNrZielKonflikt_X(0 To 676) As Byte
    Public Shared Log_SKS_WchNrZielKonflikt_Y(0 To 676) As Byte
    Public Shared Log_SKS_StrNrKontZiel_X(0 To 25) As Byte
    Public Shared Log_SKS_StrNrKontZiel_Y(0 To 25) As Byte
    Public Shared Log_SKS_StrNrKontZielKonflikt_X(0 To 676) As Byte
    Public Shared Log_SKS_StrNrKontZielKonflikt_Y(0 To 676) As Byte

    Public Shared Log_SKR_WchNrZiel_X(0 To 25) As Byte
    Public Shared Log_SKR_WchNrZiel_Y(0 To 25) As Byte
    Public Shared Log_SKR_WchNrZielKonflikt_X(0 To 676) As Byte
    Public Shared Log_SKR_WchNrZielKonflikt_Y(0 To 676) As Byte
    Public Shared Log_SKR_WchNrWaitZiel_X(0 To 25) As Byte
    Public Shared Log_SKR_WchNrWaitZiel_Y(0 To 25) As Byte
    Public Shared Log_SKR_WchNrWaitZielKonflikt_X(0 To 676) As Byte
    Public Shared Log_SKR_WchNrWaitZielKonflikt_Y(0 To 676) As Byte
    Public Shared Log_SKR_StrNrKontZiel_X(0 To 25) As Byte
    Public Shared Log_SKR_StrNrKontZiel_Y(0 To 25) As Byte
    Public Shared Log_SKR_StrNrKontZielKonflikt_X(0 To 676) As Byte
    Public Shared Log_SKR_StrNrKontZielKonflikt_Y(0 To 676) As Byte

    Public Shared Log_SKM_StrNrKontaktWeg2_X(0 To 25) As Byte
    Public Shared Log_SKM_StrNrKontaktWeg2_Y(0 To 25) As Byte
    ''' <summary>
    ''' Signal positions hold eight slots, 0 to 7, per entry, the same width as the target-track
    ''' tables.
    ''' </summary>
    Public Shared Log_SKM_StrNrSignal_X(0 To 25, 0 To 7) As Byte
    Public Shared Log_SKM_StrNrSignal_Y(0 To 25, 0 To 7) As Byte
    Public Shared Log_SKM_StrNrSignalWeg2_X(0 To 25) As Byte
    Public Shared Log_SKM_StrNrSignalWeg2_Y(0 To 25) As Byte

    '-----------------------------------------------------------------------------
    'Definition der Variablen zur Bestimmung der Sensor-Kontakte
    '-----------------------------------------------------------------------------

    ' Gleise in Blöcken

    Public Shared GBlock_LfdGlNr(0 To 15, 0 To 3, 0 To 7) As Byte
    ''' <summary>
    ''' Every GBlock table is 16 × 4 × 8 = 512 elements. Address and length are Single, and all the
    ''' others are Byte.
    ''' </summary>
    Public Shared GBlock_Adresse(0 To 15, 0 To 3, 0 To 7) As Single
    Public Shared GBlock_Laenge(0 To 15, 0 To 3, 0 To 7) As Single
    Public Shared GBlock_GleisTyp(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_KzHoehe(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_KzWinkel(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Kruemmung(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Ext_Anf(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Ext_End(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Int_Anf(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Int_End(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Int_Abz(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Int_Koa(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Fol_Anf(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Fol_End(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Fol_Abz(0 To 15, 0 To 3, 0 To 7) As Byte
    Public Shared GBlock_Fol_Koa(0 To 15, 0 To 3, 0 To 7) As Byte

    ''' <summary>
    ''' A 3 × 5 table of Double values.
    ''' </summary>
    Public Shared BlockTab_HoehenDiff(0 To 2, 0 To 4) As Double

    ''' <summary>
    ''' Four parallel arrays of 11 slots each. DiWid_Dimen = 10 equals their upper bound, and
    ''' DiWid_Index starts at 0.
    ''' </summary>
    Public Shared DiWid_DiPlaZeiQ(0 To 10) As Byte
    Public Shared DiWid_DiPlaFilQ(0 To 10) As String
    Public Shared DiWid_DiPlaZeiZ(0 To 10) As Byte
    Public Shared DiWid_DiPlaFilZ(0 To 10) As String
    Public Shared DiWid_Index As Short = 0
    Public Shared DiWid_Dimen As Short = 10

    ''' <summary>
    ''' The Tak tables each span 0..10. Tak_Index starts at 0 by default.
    ''' </summary>
    Public Shared Tak_ZielTyp(0 To 10) As Char
    Public Shared Tak_Typ(0 To 10) As Char
    Public Shared Tak_ZielNr(0 To 10) As Short
    Public Shared Tak_ZielAdresse(0 To 10) As Short
    Public Shared Tak_EEPKontaktZiel(0 To 10) As Short
    Public Shared Tak_KontaktAdresseTyp(0 To 10) As Char
    Public Shared Tak_KontaktAdresse(0 To 10) As Short
    Public Shared Tak_AdrInGleis(0 To 10) As Single
    Public Shared Tak_Richtung(0 To 10) As Byte
    Public Shared Tak_Funktion(0 To 10) As Char
    Public Shared Tak_AnfangOderEnde(0 To 10) As Char
    Public Shared Tak_Verzoegerung(0 To 10) As Short
    Public Shared Tak_Umkehr(0 To 10) As Boolean
    Public Shared Tak_Filter(0 To 10) As String
    Public Shared Tak_Route(0 To 10) As String
    ''' <summary>
    ''' Tak_Dimension is 10, equal to the declared upper bound of the Tak arrays. The arrays do not
    ''' grow if it changes.
    ''' </summary>
    Public Shared Tak_Dimension As Short = 10
    Public Shared Tak_Index As Short

    ''' <summary>
    ''' ZugTab has 11 slots, and ZugDim = 10 is its upper bound. The strings are Nothing until
    ''' assigned.
    ''' </summary>
    Public Shared ZugTab(0 To 10) As String
    Public Shared ZugDim As Short = 10
    Public Shared ZugInd As Short

    ''' <summary>
    ''' Each signal kind has a name and indexes with V or A in their names. The names start as
    ''' Nothing and the indexes as 0.
    ''' </summary>
    Public Shared SigNameV_E As String
    Public Shared SigNameV_A As String
    Public Shared SigNameV_KoE As String
    Public Shared SigNameV_KoA As String
    Public Shared SigNameV_Unsi As String
    Public Shared SigIndV_E As Short
    Public Shared SigIndV_A As Short
    Public Shared SigIndV_KoE As Short
    Public Shared SigIndV_KoA As Short
    Public Shared SigIndV_Unsi As Short
    Public Shared SigIndA_E As Short
    Public Shared SigIndA_A As Short
    Public Shared SigIndA_KoE As Short
    Public Shared SigIndA_KoA As Short
    Public Shared SigIndA_Unsi As Short
    Public Shared SigName_E As String
    Public Shared SigName_A As String
    Public Shared SigName_KoE As String
    Public Shared SigName_KoA As String
    Public Shared SigName_Unsi As String

    ''' <summary>
    ''' Default settings. Vor_MaxLaenge and Vor_MaxBreite are Bytes, while the plan's own maxima in
    ''' GlAnl_ are Decimals.
    ''' </summary>
    Public Shared WendeVerzAuswahl As Short
    Public Shared Vor_GleisId As Short
    Public Shared Vor_GleisId_X As Short
    Public Shared Vor_GlHoehe As Short
    Public Shared Vor_Winkel As Byte
    Public Shared Vor_Oberleitg As Boolean
    Public Shared Vor_LgBahnst As Short
    Public Shared Vor_WendeVerz As Short
    Public Shared Vor_MaxLaenge As Byte
    Public Shared Vor_MaxBreite As Byte
    Public Shared Vor_Bauausprae As Byte
    ''' <summary>
    ''' One auto-release flag for each of the SKS, SKR and SKM control sections. All start False.
    ''' </summary>
    Public Shared SAutoAbloes_SKS As Boolean
    Public Shared SAutoAbloes_SKR As Boolean
    Public Shared SAutoAbloes_SKM As Boolean
    ''' <summary>
    ''' DezTrenn is a single Char. P00_GrundstGleisanlage's ToString calls take their separator from
    ''' the current culture.
    ''' </summary>
    Public Shared DezTrenn As Char

    Public Shared BauAuspraegung As Byte
    Public Shared TempGleisId As String
    Public Shared TempStrGlId As String
    Public Shared TempStartGleisSymbol As Byte
    Public Shared TempNachbarKopfGleis As Boolean
    Public Shared AnzSKDetails As Char
    Public Shared SteuStrId As String
    Public Shared KzPrio As Boolean

    ''' <summary>
    ''' Scalar SKS and SKR log positions. The Byte coordinates start at 0, which is a valid grid
    ''' cell rather than the 255 marker.
    ''' </summary>
    Public Shared Log_SKS_SigNrStart As Short
    Public Shared Log_SKS_WchNrStart_X As Byte
    Public Shared Log_SKS_WchNrStart_Y As Byte
    Public Shared Log_SKS_WchNrPrio_X As Byte
    Public Shared Log_SKS_WchNrPrio_Y As Byte
    Public Shared Log_SKS_StrNrKontPrio_X As Byte
    Public Shared Log_SKS_StrNrKontPrio_Y As Byte
    Public Shared Log_SKS_StrSchlStart_X As Byte
    Public Shared Log_SKS_StrSchlStart_Y As Byte
    Public Shared Log_SKS_StrSchlEnde_X As Byte
    Public Shared Log_SKS_StrSchlEnde_Y As Byte
    Public Shared Log_SKS_SigStopKreis_X As Byte
    Public Shared Log_SKS_SigStopKreis_Y As Byte
    Public Shared Log_SKS_SigSteu1_X As Byte
    Public Shared Log_SKS_SigSteu1_Y As Byte
    Public Shared Log_SKS_SigSteu2_X As Byte
    Public Shared Log_SKS_SigSteu2_Y As Byte
    Public Shared Log_SKS_SigSteu3_X As Byte
    Public Shared Log_SKS_SigSteu3_Y As Byte
    Public Shared Log_SKS_SchaAut1_X As Byte
    Public Shared Log_SKS_SchaAut1_Y As Byte
    Public Shared Log_SKS_SchaAut2_X As Byte
    Public Shared Log_SKS_SchaAut2_Y As Byte
    Public Shared Log_SKS_AdrSchaAut1 As Short
    Public Shared Log_SKS_AdrSchaAut2 As Short
    Public Shared Log_SKR_SigNrStart As Short
    Public Shared Log_SKR_WchNrPrio_X As Byte
    Public Shared Log_SKR_WchNrPrio_Y As Byte
    Public Shared Log_SKR_StrNrKontPrio_X As Byte
    Public Shared Log_SKR_StrNrKontPrio_Y As Byte
    Public Shared Log_SKR_SigStopKreis_X As Byte
    Public Shared Log_SKR_SigStopKreis_Y As Byte
    Public Shared Log_SKR_SigSteu1_X As Byte
    Public Shared Log_SKR_SigSteu1_Y As Byte
    Public Shared Log_SKR_SigSteu2_X As Byte
    Public Shared Log_SKR_SigSteu2_Y As Byte
    Public Shared Log_SKR_SigSteu3_X As Byte
    Public Shared Log_SKR_SigSteu3_Y As Byte
    Public Shared Log_SKR_SchaAut1_X As Byte
    Public Shared Log_SKR_SchaAut1_Y As Byte
    Public Shared Log_SKR_SchaAut2_X As Byte
    Public Shared Log_SKR_SchaAut2_Y As Byte
    Public Shared Log_SKR_AdrSchaAut1 As Short
    Public Shared Log_SKR_AdrSchaAut2 As Short
    Public Shared Log_SKM_SigNrStart As Short
    ''' <summary>
    ''' The SKM tables are declared with rank but no size. A later ReDim must keep the declared
    ''' rank, for example two bounds for (,) and three for (,,).
    ''' </summary>
    Public Shared Log_SKM_WchNrAnmeld_X() As Byte
    Public Shared Log_SKM_WchNrAnmeld_Y() As Byte
    Public Shared Log_SKM_WchNrPrioUmg_X() As Byte
    Public Shared Log_SKM_WchNrPrioUmg_Y() As Byte
    Public Shared Log_SKM_WchNrZiel_X(,) As Byte
    Public Shared Log_SKM_WchNrZiel_Y(,) As Byte
    Public Shared Log_SKM_WchNrFolgeZiel_X() As Byte
    Public Shared Log_SKM_WchNrFolgeZiel_Y() As Byte
    Public Shared Log_SKM_WchNrWeiStra_X(,,) As Byte
    Public Shared Log_SKM_WchNrWeiStra_Y(,,) As Byte
    Public Shared Log_SKM_WchNrWeiStraWeg2_X(,) As Byte
    Public Shared Log_SKM_WchNrWeiStraWeg2_Y(,) As Byte
    Public Shared Log_SKM_WchNrGemWeiStraKonflikte_X(,) As Byte
    Public Shared Log_SKM_WchNrGemWeiStraKonflikte_Y(,) As Byte
    Public Shared Log_SKM_WchNrWait_X(,) As Byte
    Public Shared Log_SKM_WchNrWait_Y(,) As Byte
    Public Shared Log_SKM_WchNrWaitWeg2_X(,) As Byte
    Public Shared Log_SKM_WchNrWaitWeg2_Y(,) As Byte
    Public Shared Log_SKM_WchNrPrioErfuellt_X() As Byte
    Public Shared Log_SKM_WchNrPrioErfuellt_Y() As Byte
    Public Shared Log_SKM_WchNrPrioAktiv_X As Byte
    Public Shared Log_SKM_WchNrPrioAktiv_Y As Byte
    Public Shared Log_SKM_StrNrKontakt_X(,) As Byte
    Public Shared Log_SKM_StrNrKontakt_Y(,) As Byte
    Public Shared Log_SKM_StrNrPrioAktiv_X As Byte
    Public Shared Log_SKM_StrNrPrioAktiv_Y As Byte
    Public Shared Log_SKM_SigStopKreis_X As Byte
    Public Shared Log_SKM_SigStopKreis_Y As Byte
    Public Shared Log_SKM_SigSteu1_X As Byte
    Public Shared Log_SKM_SigSteu1_Y As Byte
    Public Shared Log_SKM_SigSteu2_X As Byte
    Public Shared Log_SKM_SigSteu2_Y As Byte
    Public Shared Log_SKM_SigSteu3_X As Byte
    Public Shared Log_SKM_SigSteu3_Y As Byte
    Public Shared Log_SKM_SchaAut1_X As Byte
    Public Shared Log_SKM_SchaAut1_Y As Byte
    Public Shared Log_SKM_SchaAut2_X As Byte
    Public Shared Log_SKM_SchaAut2_Y As Byte
    Public Shared Log_SKM_AdrSchaAut1 As Short
    Public Shared Log_SKM_AdrSchaAut2 As Short

    ''' <summary>
    ''' ByRef lets this routine replace the caller's form variable, but it only reads and updates
    ''' controls on that form.
    ''' </summary>
    Public Shared Sub P00_GrundstGleisanlage(ByRef MyForm As Form1_EditMain)

        ' Both reset calls run before the text boxes are filled, so the boxes show the values held
        ' after the calls return.
        P57_GleisTabellenGrundstellen()
        P55_DienstPlanLoeschen()
        '   Laenge und Breite
        MyForm.TextBox3.Text = GlAnl_LaengeAkt.ToString("###0.000")
        ' "###0.000" forces three decimals. For example 12.5 becomes "12.500" and 0 becomes
        ' "0.000", with the current culture's decimal separator, so it may read "12,500". "####0"
        ' prints a Short such as 7 as "7".
        MyForm.TextBox4.Text = GlAnl_BreiteAkt.ToString("###0.000")
        MyForm.TextBox6.Text = GlAnl_AnzGleiseAkt.ToString("####0")
        ' Control.Refresh invalidates the group box and its children and repaints them at once, so
        ' the new values appear before the routine returns.
        MyForm.GroupBox5.Refresh()

    End Sub

End Class
