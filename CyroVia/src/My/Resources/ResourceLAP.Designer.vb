Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The LAP's images and icons (ResourceLAP.resx), typed as the code reads them.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module ResourceLAP

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CyroVia.ResourceLAP", GetType(ResourceLAP).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property DCI() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DCI", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnlettreOff() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnlettreOff", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnlettreOn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnlettreOn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Generique() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Generique", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Nuit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Nuit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Referent() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Referent", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _10h() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_10h", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _18h() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_18h", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _8h() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_8h", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property after() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("after", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property allergie() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("allergie", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property before() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("before", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property board() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("board", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property chronique() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("chronique", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property dci_on() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dci_on", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property etat() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("etat", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property jourc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("jourc", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property month() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("month", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property night() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("night", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property patho() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("patho", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property redo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("redo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property remove() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("remove", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property restaurant() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("restaurant", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sun() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sun", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property texte() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("texte", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property week() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("week", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wire() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wire", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property year() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("year", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
