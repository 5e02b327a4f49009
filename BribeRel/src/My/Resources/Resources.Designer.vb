Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The strongly-typed images of the translation dialog's tool bar.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BribeRel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenFolder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenFolder", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BtnPlus14() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BtnPlus14", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btndelete2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btndelete2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImportXML() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ImportXML", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Search() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Search", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Restart() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Restart", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property export_save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("export_save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
