' Designer-side half of an export form: it declares the menu, group boxes, buttons, scroll bars,
' picture boxes, text boxes, progress bars, file dialog and tooltip as WithEvents fields, plus a
' large set of form-level working state. That state includes counters with fixed start values,
' fixed-size lookup and flag tables, GUID parts, position and direction vectors, connection and
' contact fields, and a few Shared members visible across all instances. Field initializers run
' when the form is constructed, and then the constructor calls InitializeComponent. Dispose
' releases the designer's component container before handing off to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs even if disposing the component
        ' container throws, so the form's own resources are always released.
        Try
            ' When disposing is False (finalizer path), managed components are left alone. The
            ' components container can also be Nothing if the form never created one, hence the
            ' check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and its child controls here, after the
            ' container has been handled.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls with Handles clauses. Each field is
    ''' Nothing until InitializeComponent assigns it, so none may be used before the constructor has
    ''' run.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents HScrollBar2 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar2 As System.Windows.Forms.VScrollBar
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BeendenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents GrundDatenTemporärÄndernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents HandbuchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgrammInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZalbeLioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EEPShopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LorvivansHomePageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GleisLängenBerechnungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DarkTrainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A new PlanEx_Main is created with each form instance. In VB this initializer runs after the
    ''' base constructor and before InitializeComponent in New.
    ''' </summary>
    Dim P As PlanEx_Main = New PlanEx_Main

    Dim KzFehler As Boolean = False
    Dim Breite As Byte
    Dim Höhe As Byte
    Dim Pixx As Short
    Dim Pixy As Short
    ''' <summary>
    ''' Starts as a three-character string: an underscore followed by two spaces.
    ''' </summary>
    Dim LfdBlockNr As String = "_  "
    Dim WeichenNr As Short = 1
    Dim StrassenNr As Short = 1
    Dim AnzZieleProDie As Byte
    Dim KzWeiStraKonflikt As Boolean
    Dim KzWeiStraKonfliktErstweg As Boolean
    Dim KzWeiStraKonfliktZweitweg As Boolean
    Dim ErstUndZweitKonfliktGleich As Boolean
    ''' <summary>
    ''' VB array bounds are inclusive, so (676) gives 677 elements indexed 0 to 676. ZielKonfliktTab
    ''' below has the same bound.
    ''' </summary>
    Dim AnzZielKonfliktVerwend(676) As Byte
    Dim AnzPrio As Byte = 0
    Dim AnzGemZielKonflikt As Byte
    Dim BlockPfadName As String
    Dim Signr As Integer = 19748000
    Dim AdrHoechsteY_InSKM As Byte
    ''' <summary>
    ''' 255 is the largest value a Byte can hold, so this field starts at its maximum.
    ''' </summary>
    Dim SParmWinkel As Byte = 255

    Dim ZielKonfliktWeg1(25) As Short
    Dim ZielKonfliktWeg2(25) As Short

    Dim FilterTab(10) As String
    ''' <summary>
    ''' FilterTabDim repeats the upper bound of FilterTab. jTabDim does the same for jTab1 and
    ''' jTab2, so a resized array needs its matching Dim value changed too.
    ''' </summary>
    Dim FilterTabDim As Short = 10
    Dim jTab1(10) As String
    Dim jTab2(10) As String
    Dim jTabDim As Short = 10

    Dim AnzBahnstGleise As Byte
    Dim ProBarTeil As Short
    Dim ProBarStep As Short

    Dim GleisKap As Single
    Dim GleisKapGleis As Single
    Dim GleisKapWeicheA As Single
    Dim GleisKapWeicheB As Single
    Dim GleisRicht As Char
    Dim GleisSymbol As Byte
    Dim GleisAusr As Byte
    Dim GleisAusrPlus As Byte
    Dim GleisAusrMinus As Byte
    Dim GleisStep As Single

    Dim PrioTab(10) As Byte
    Dim PrioInd As Byte = 0
    ''' <summary>
    ''' PrioTabDim equals PrioTab's upper bound of 10, giving 11 slots. PrioInd starts at the first
    ''' slot, index 0.
    ''' </summary>
    Dim PrioTabDim As Byte = 10

    Dim KontaktPhase As Byte 'für Testabfrage
    Dim TestStop As Byte

    Dim ZielTab(25) As Boolean
    Dim ZielKonfliktTab(676) As Boolean


    ' SW-Kz für Gleiskreuzung + Magnetartikel 
    Dim KzWeiStraDrehung As Boolean


    ''' <summary>
    ''' Four arrays of four Integers each, 16 values in total, the same layout as the four single
    ''' GUID Integers declared further down.
    ''' </summary>
    Dim GBlock_GUID1_4(3) As Integer
    Dim GBlock_GUID5_8(3) As Integer
    Dim GBlock_GUID9_12(3) As Integer
    Dim GBlock_GUID13_16(3) As Integer

    ''' <summary>
    ''' The BlockTab_ arrays are multi-dimensional with inclusive bounds. For example, (2, 5, 3)
    ''' holds 3 × 6 × 4 = 72 Doubles.
    ''' </summary>
    Dim BlockTab_Kruemmung(2, 2) As Double
    Dim BlockTab_Kruemmung_SK(4) As Double
    Dim BlockTab_HoehenDiff_SK(4) As Double
    Dim BlockTab_AbzwWinkel(2, 5, 3) As Double
    Dim BlockTab_AbzwWinkel_SK(3, 3) As Double

    Dim TabFolgeKorrAnf(23) As String
    Dim TabFolgeKorrEnd(23) As String

    ''' <summary>
    ''' Every SBlock_ array shares the shape (11, 1, 7), that is 12 × 2 × 8 = 192 elements, so one
    ''' index triple addresses the matching entry in all of them. Changing one array's bounds would
    ''' break that alignment.
    ''' </summary>
    Dim SBlock_LfdGlNr(11, 1, 7) As Byte
    Dim SBlock_Adresse(11, 1, 7) As Single
    Dim SBlock_Laenge(11, 1, 7) As Single
    Dim SBlock_GleisTyp(11, 1, 7) As Byte
    Dim SBlock_KzHoehe(11, 1, 7) As Byte
    Dim SBlock_KzWinkel(11, 1, 7) As Byte
    Dim SBlock_Kruemmung(11, 1, 7) As Byte

    Dim SBlock_Ext_Anf(11, 1, 7) As Byte
    Dim SBlock_Ext_End(11, 1, 7) As Byte
    Dim SBlock_Int_Anf(11, 1, 7) As Byte
    Dim SBlock_Int_End(11, 1, 7) As Byte
    Dim SBlock_Int_Abz(11, 1, 7) As Byte
    Dim SBlock_Int_Koa(11, 1, 7) As Byte
    Dim SBlock_Fol_Anf(11, 1, 7) As Byte
    Dim SBlock_Fol_End(11, 1, 7) As Byte
    Dim SBlock_Fol_Abz(11, 1, 7) As Byte
    Dim SBlock_Fol_Koa(11, 1, 7) As Byte

    ''' <summary>
    ''' These four are declared without bounds, so they stay Nothing until a ReDim gives them a
    ''' size. Indexing them before that throws a NullReferenceException.
    ''' </summary>
    Dim X_Low() As Byte
    Dim X_High() As Byte
    Dim Y_Low() As Byte
    Dim Y_High() As Byte

    Dim LfdSigNr(100) As Integer
    ''' <summary>
    ''' Dim_LfdSigNr mirrors LfdSigNr's upper bound of 100, and Dim_LfdSigNrSK does the same for
    ''' LfdSigNrSK.
    ''' </summary>
    Dim Dim_LfdSigNr As Short = 100
    Dim LfdSigNrSK(100) As Integer
    Dim Dim_LfdSigNrSK As Short = 100
    '.Export Bildpara START
    Dim Datei_Kennung As Integer = &H364B4C42
    ''' <summary>
    ''' The two identifier constants differ only in their most significant byte.
    ''' </summary>
    Dim Datei_Kennung_SK As Integer = &H374B4C42

    ''' <summary>
    ''' Rahmen_Breite starts at 400 while the height and both counts start at zero.
    ''' </summary>
    Dim Rahmen_Breite As Integer = 400
    Dim Rahmen_Hoehe As Integer = 0
    Dim Anzahl_Immos As Integer = 0
    Dim Anzahl_Gleise As Integer = 0

    Dim Gleisstil_ID As Integer
    Dim Kz_Oberleit As Integer
    Dim GUID1_4 As Integer
    Dim GUID5_8 As Integer
    Dim GUID9_12 As Integer
    Dim GUID13_16 As Integer


    Dim Kruemmung As Single
    Dim Torsion As Single
    Dim Fuehrungsv As Single
    Dim Laenge As Single
    Dim AnfClsId As Integer
    Dim Pos_X As Single
    Dim Pos_Y As Single
    Dim Pos_Z As Single
    Dim Dir_X As Single
    Dim Dir_Y As Single
    Dim Dir_Z As Single
    Dim Nor_X As Single
    Dim Nor_Y As Single
    Dim Nor_Z As Single
    Dim Bin_X As Single
    Dim Bin_Y As Single
    Dim Bin_Z As Single

    Dim Signatur As Integer
    Dim Gleis_ID As Integer

    Dim VerbAnf_Sig As Integer
    Dim VerbAnf_ID As Integer
    Dim ErstFolge1 As Integer
    Dim VerbEnd_Sig As Integer
    Dim VerbEnd_ID As Integer
    Dim ErstFolge2 As Integer
    Dim VerbAbz_Sig As Integer
    Dim VerbAbz_ID As Integer
    Dim ErstFolge3 As Integer
    Dim VerbKoa_Sig As Integer
    Dim VerbKoa_ID As Integer
    Dim ErstFolge4 As Integer

    ''' <summary>
    ''' The four reference counters are Long and start in separate negative ranges (-1001, -20001,
    ''' -30001, -40001). Values from one kind therefore stay apart from the others until a counter
    ''' crosses into the next range.
    ''' </summary>
    Dim RefNr_Anl As Long = -1001
    Dim RefNr_SKS As Long = -20001
    Dim RefNr_SKR As Long = -30001
    Dim RefNr_SKM As Long = -40001

    ''' <summary>
    ''' Char fields default to Chr(0) and the String fields Kon_Filter and Kon_Route default to
    ''' Nothing rather than an empty string, so code reading them must allow for Nothing.
    ''' </summary>
    Dim Kon_ZielTyp As Char
    Dim Kon_Typ As Char
    Dim Kon_ZielNr As Short
    Dim Kon_ZielAdresse As Short
    Dim Kon_KontaktAdresseTyp As Char
    Dim Kon_KontaktAdresse As Short
    Dim Kon_AdrInGleis As Single
    Dim Kon_Richtung As Byte
    Dim Kon_Funktion As Char
    Dim Kon_AnfangOderEnde As Char
    Dim Kon_Verzoegerung As Short
    Dim Kon_Umkehr As Boolean
    Dim Kon_Filter As String
    Dim Kon_Route As String

    ''' <summary>
    ''' Shared, so all Form10_Export instances use one 84-element table (indices 0 to 83), and its
    ''' contents outlive any single form.
    ''' </summary>
    Friend Shared WeichenTab(83) As String

    ''' <summary>
    ''' These Public Shared fields belong to the class rather than to a form instance. Any code in
    ''' the program can read or change them, and the values persist after the form is closed.
    ''' </summary>
    Public Shared Log_SKR_SchaAut1_X As Byte
    Public Shared Log_SKR_SchaAut1_Y As Byte
    Public Shared Log_SKR_SchaAut2_X As Byte
    Public Shared Log_SKR_SchaAut2_Y As Byte
    Public Shared Log_SKR_AdrSchaAut1 As Short
    Public Shared Log_SKR_AdrSchaAut2 As Short

    ''' <summary>
    ''' By the time InitializeComponent runs, all the field initializers above have already set
    ''' their starting values.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
