'------------------------------------------------------------------------------
' The strongly typed My.Resources of this project, as the resource designer writes them for
' Resources.resx beside this file.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PCTimer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property config() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("config"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property accelarator() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("accelarator"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rock() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rock"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property information() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("information"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
