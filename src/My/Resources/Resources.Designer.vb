Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BRIMELIA.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Achtung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Achtung", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Achtung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Achtung1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B65() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B65", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B651() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B651", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BauSym10_0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BauSym10_0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BauSym3_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BauSym3_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bild10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bild10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bild7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bild7", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bild71() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bild71", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bild72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bild72", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bild8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bild8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bild9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bild9", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditGrund() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditGrund", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaStrIna_L() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaStrIna_L", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaStrIna_L1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaStrIna_L1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaStrIna_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaStrIna_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaStrIna_M1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaStrIna_M1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaStrIna_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaStrIna_R", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaStrIna_R1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaStrIna_R1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoKlein() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoKlein", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoKlein1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoKlein1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SL740136_MAAP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SL740136_MAAP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Knoten_Inaktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Knoten_Inaktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Knoten_Inaktiv1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Knoten_Inaktiv1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Knoten_Inaktiv2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Knoten_Inaktiv2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_ParaKnot_Inaktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_ParaKnot_Inaktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_ParaKnot_Inaktiv1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_ParaKnot_Inaktiv1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_StaZiLoesch_Aktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_StaZiLoesch_Aktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_01", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_02", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_021() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_021", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_022() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_022", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_023() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_023", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_024() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_024", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_025() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_025", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_03", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_031() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_031", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_032() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_032", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_033() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_033", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_04", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_041() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_041", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_042() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_042", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_06() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_06", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_061() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_061", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_062() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_062", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_063() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_063", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_09", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_091() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_091", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_092() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_092", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_101", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_11", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_121() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_121", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_122() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_122", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_123() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_123", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_124() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_124", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_151() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_151", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_DetailsAus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_DetailsAus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_DetailsEin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_DetailsEin", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Ende() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Ende", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Ende1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Ende1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Info", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Info1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Info1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Info2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Info2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Info3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Info3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Info4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Info4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Kontakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Kontakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Toolbox_Kontakt1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Toolbox_Kontakt1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Weichen_Inaktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Weichen_Inaktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sym_Zirkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sym_Zirkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymAus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymAus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymAusAktiv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymAusAktiv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymBlockEinst() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymBlockEinst", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymBlockEinst1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymBlockEinst1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymBlockEinst2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymBlockEinst2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymBlockEinst3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymBlockEinst3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymBlockEinst4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymBlockEinst4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymBlockEinst5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymBlockEinst5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Abzw_Diagonal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Abzw_Diagonal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Abzw_Diagonal_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Abzw_Diagonal_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Abzw_Gerade() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Abzw_Gerade", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Abzw_Gerade_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Abzw_Gerade_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Bogen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Bogen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Bogen_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Bogen_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Diag_Diagonal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Diag_Diagonal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Diag_Diagonal_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Diag_Diagonal_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Diag_Diagonal1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Diag_Diagonal1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_DKW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_DKW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_DKW_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_DKW_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Dreiweg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Dreiweg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Dreiweg_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Dreiweg_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_EKW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_EKW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_EKW_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_EKW_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_EKW1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_EKW1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Kreuz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Kreuz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Kreuz_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Kreuz_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Verzweig() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Verzweig", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymDreh_Verzweig_Inakt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymDreh_Verzweig_Inakt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymKopf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymKopf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymPfeil() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymPfeil", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymPfeil1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymPfeil1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymPfeil2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymPfeil2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymPfeil3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymPfeil3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht6", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht7", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymRicht9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymRicht9", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymSig6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymSig6", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymZug() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymZug", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SymZug1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SymZug1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
