Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BeldeRex.Player.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Afspelen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Afspelen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cdaudio() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cdaudio", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property eject() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eject", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property herladen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("herladen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BeldeRex() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BeldeRex", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property minbutton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minbutton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property minipl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minipl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property renvobex() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("renvobex", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msepl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msepl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mseplnieuwsmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mseplnieuwsmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mute() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Mute", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MuteUit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MuteUit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Nieuw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Nieuw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Omhoog() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Omhoog", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Omlaag() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Omlaag", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property openknop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("openknop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property opslaan() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("opslaan", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("P1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("P2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pauze() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pauze", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property playersuitemse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("playersuitemse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Playlist() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Playlist", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property plusbutton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("plusbutton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SluitX1Klein() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SluitX1Klein", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stopicoon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stopicoon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property taalselect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("taalselect", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property verwijder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("verwijder", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Volgende() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Volgende", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Vorige() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vorige", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property willekeurig() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("willekeurig", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
