Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MK_GPXTool.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AboutImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AboutImage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALTHOLD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALTHOLD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BAT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BAT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property btn_donateCC_LG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btn_donateCC_LG", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CAREFREE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CAREFREE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Earth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Earth", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EMGLAND() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EMGLAND", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_ALTHOLD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_ALTHOLD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_CAREFREE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_CAREFREE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_EMGLAND() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_EMGLAND", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_FAILSAVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_FAILSAVE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_FLY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_FLY", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_FREEFLY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_FREEFLY", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_LOWBATT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_LOWBATT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_MANCTRL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_MANCTRL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_POSHOLD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_POSHOLD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ENG_RETHOME() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG_RETHOME", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FAILSAVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FAILSAVE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FF_h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FF_h", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FF_n() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FF_n", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FF_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FF_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Flags() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Flags", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FLY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FLY", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FREEFLY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FREEFLY", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Graph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Graph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property GridView() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GridView", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Hexa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hexa", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LOWBATT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOWBATT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MANCTRL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MANCTRL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Octo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Octo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OSD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OSD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Pause_h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pause_h", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Pause_n() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pause_n", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Pause_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pause_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Play_h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Play_h", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Play_n() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Play_n", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Play_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Play_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PlayerIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PlayerIcon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property POSHOLD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POSHOLD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Properties() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Properties", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Q4_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Q4_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Q4x() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Q4x", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RETHOME() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RETHOME", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RR_h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RR_h", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RR_n() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RR_n", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RR_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RR_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SAT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SAT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Stop_h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stop_h", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Stop_n() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stop_n", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Stop_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stop_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property StopSgn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StopSgn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property vDOWN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vDOWN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property vUP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vUP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property WATT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WATT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Y6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Y6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
