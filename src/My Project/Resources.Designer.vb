'------------------------------------------------------------------------------
' Strongly typed access to the resources of My Project\Resources.resx
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WeBup.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property fm_logo_m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fm_logo_m", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WeBup_128() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WeBup_128", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WeBup_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WeBup_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property show_pass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("show_pass", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property upload() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("upload", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property remove() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("remove", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property export() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("export", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property import() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("import", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property configure() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("configure", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property back() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("back", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exit_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exit_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settings_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backup_download() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("backup_download", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property download_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("download_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backup_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("backup_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apply() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("apply", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property inverse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("inverse", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cancel_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cancel_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property about() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("about", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property busy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("busy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backup_template_php() As String
            Get
                Return ResourceManager.GetString("backup_template_php", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property schema_sql() As String
            Get
                Return ResourceManager.GetString("schema_sql", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
