'------------------------------------------------------------------------------
' Strongly typed access to the images of My Project/Resources.resx.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("_4000SD_3100.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property IK_trax_logo_liggende_rgb_white() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IK_trax_logo_liggende_rgb_white"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PAUSE() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PAUSE"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PLAY() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PLAY"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
