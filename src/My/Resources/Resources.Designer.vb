Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BraroRex.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property _68157dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68157dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68157hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68157hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68157schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68157schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68158dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68158dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68158hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68158hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68158schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68158schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68159dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68159dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68159hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68159hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68159schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68159schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68167dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68167dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68167hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68167hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68167schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68167schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68168dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68168dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68168hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68168hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68168schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68168schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68169dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68169dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68169hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68169hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _68169schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("68169schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68152_dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68152_dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68152_hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68152_hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68152_schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68152_schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68153_dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68153_dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68153_hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68153_hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68153_schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68153_schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68158_dunkel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68158_dunkel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68158_hell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68158_hell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property a6_68158_schatten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a6_68158_schatten", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property felgen_02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("felgen_02", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reifen_ha() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reifen_ha", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reifen_ha1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reifen_ha1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reifen_va() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reifen_va", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reifen_va1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reifen_va1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startup_back() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("startup_back", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property welreria_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("welreria_logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
