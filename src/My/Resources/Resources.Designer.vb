Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("APEXApplication.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property AboutImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AboutImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ApexLogoProgress() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ApexLogoProgress", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ContNo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ContNo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ContYes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ContYes", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M144() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M144", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M144NotConnected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M144NotConnected", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M144NotInShow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M144NotInShow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M156() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M156", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M156NotConnected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M156NotConnected", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M156NotInShow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M156NotInShow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M32NotConnected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M32NotConnected", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M32NotInShow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M32NotInShow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NoMod() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NoMod", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NScrCnt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NScrCnt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NScrNCnt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NScrNCnt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ScrCnt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScrCnt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ScrNCnt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScrNCnt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TPScrCnt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TPScrCnt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TPScrNCnt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TPScrNCnt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
