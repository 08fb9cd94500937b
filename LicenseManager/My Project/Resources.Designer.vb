Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LicenseManager.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property anutelmain() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("anutelmain"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property confgepra() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("confgepra"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
