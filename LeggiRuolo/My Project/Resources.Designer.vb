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
                    resourceMan = New Global.System.Resources.ResourceManager("LeggiRuolo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property LeggiRuoloIcona() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("LeggiRuoloIcona"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property anutelmain() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("anutelmain"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property csv() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("csv"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Database_1_64x64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Database_1_64x64"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property docs2_1st_important_64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("docs2_1st_important_64"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property erase1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("erase1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ErrorCircle_64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ErrorCircle_64"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property file_export_128x128() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("file_export_128x128"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileimport_64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fileimport_64"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gedat() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gedat"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImportTarsu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ImportTarsu"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property leggiRuolo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("leggiRuolo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("loading"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MisanorIcona() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MisanorIcona"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pdf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pdf"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prodottianutel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prodottianutel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Search_64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Search_64"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Software_update_64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Software_update_64"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sync() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sync"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tarsu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Tarsu"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property user_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("user_32"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
