'------------------------------------------------------------------------------
' Strongly typed access to the images in Resources.resx.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NFC_Master_BT_NFC_Writer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _Error() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_Error"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Good() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Good"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AutoWriteWriting() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AutoWriteWriting"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AutoWritePaused() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AutoWritePaused"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
