Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TelviRix.Resources", GetType(Resources).Assembly)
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
        Friend ReadOnly Property config_clearcache() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("config_clearcache", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property config_showimage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("config_showimage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property config_syncall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("config_syncall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property config_syncimage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("config_syncimage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_offline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_offline", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_sync0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_sync0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_sync1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_sync1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_sync2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_sync2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_sync3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_sync3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_sync4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_sync4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conn_synced() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conn_synced", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_clear_off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_clear_off", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_clear_on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_clear_on", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_off", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_on", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_abt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_abt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_abt_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_abt_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_back() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_back", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_back_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_back_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_fontminus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_fontminus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_fontminus_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_fontminus_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_fontplus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_fontplus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_fontplus_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_fontplus_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_nxt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_nxt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_nxt_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_nxt_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_off", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_off_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_off_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_plus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_plus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_plus_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_plus_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_prv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_prv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_prv_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_prv_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_settings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_settings_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_settings_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_web() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_web", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property controls_web_press() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("controls_web_press", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property filename() As String
            Get
                Return ResourceManager.GetString("filename", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property header() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("header", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icon", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property marketplace() As String
            Get
                Return ResourceManager.GetString("marketplace", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property minCacheHour() As String
            Get
                Return ResourceManager.GetString("minCacheHour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nothumb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nothumb", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RadioOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RadioOff", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RadioOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RadioOn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_asia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_asia", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_asia_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_asia_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_lifestyle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_lifestyle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_lifestyle_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_lifestyle_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_money() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_money", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_money_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_money_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_seasia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_seasia", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_seasia_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_seasia_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_singapore() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_singapore", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_singapore_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_singapore_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_sports() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_sports", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_sports_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_sports_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_techsci() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_techsci", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_techsci_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_techsci_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_topstories() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_topstories", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_topstories_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_topstories_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_world() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_world", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sect_world_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sect_world_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property settingsFilename() As String
            Get
                Return ResourceManager.GetString("settingsFilename", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property settingsPath() As String
            Get
                Return ResourceManager.GetString("settingsPath", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sliderBar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sliderBar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sunheader() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sunheader", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property version() As String
            Get
                Return ResourceManager.GetString("version", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
