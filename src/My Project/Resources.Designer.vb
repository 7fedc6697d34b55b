'------------------------------------------------------------------------------
' Strongly typed access to My Project\Resources.resx (embedded as GarlaRen.Resources),
' in the form Visual Basic's resource generator writes it.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarlaRen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property alsavex_24() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("alsavex_24", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property LogoSMKopf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoSMKopf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PersonSelect() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PersonSelect", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PlugInIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PlugInIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Companies (t_schlm_hersteller); callers append their own where/order by.</summary>
        Friend ReadOnly Property sqlSMFirmenliste() As String
            Get
                Return ResourceManager.GetString("sqlSMFirmenliste", resourceCulture)
            End Get
        End Property

        ''' <summary>Doors locked by key @schlnr of system @anlid (column tuer_id).</summary>
        Friend ReadOnly Property sqlSMKeySperrtRaum() As String
            Get
                Return ResourceManager.GetString("sqlSMKeySperrtRaum", resourceCulture)
            End Get
        End Property

        ''' <summary>Locking systems (id, name, lieg_id).</summary>
        Friend ReadOnly Property sqlSMSAundLiegId() As String
            Get
                Return ResourceManager.GetString("sqlSMSAundLiegId", resourceCulture)
            End Get
        End Property

        ''' <summary>Lookup values of type @type (short, long, short_long); callers may append an order by.</summary>
        Friend ReadOnly Property sqlWiLookup() As String
            Get
                Return ResourceManager.GetString("sqlWiLookup", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder text of an empty filter box.</summary>
        Friend ReadOnly Property strFilterBox() As String
            Get
                Return ResourceManager.GetString("strFilterBox", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
