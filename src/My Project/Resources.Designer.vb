Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The project's resources (Resources.resx).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarlaRen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property PlugInIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PlugInIcon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property alsavex_24() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("alsavex_24"), Global.System.Drawing.Icon)
            End Get
        End Property

        ''' <summary>The filter box's placeholder text.</summary>
        Friend ReadOnly Property strFilterBox() As String
            Get
                Return ResourceManager.GetString("strFilterBox")
            End Get
        End Property
    End Module
End Namespace
