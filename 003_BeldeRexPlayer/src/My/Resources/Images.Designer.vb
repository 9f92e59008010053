Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class for the program's large images.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module Images

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BeldeRex.Player.Images", GetType(Images).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property mseplgroot() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mseplgroot", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Player() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Player", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
