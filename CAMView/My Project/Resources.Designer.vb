Namespace My.Resources

    ' Strongly typed access to My Project\Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CAMView.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Addition() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Addition"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowDown() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowDown"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowLeft() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowLeft"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowRight() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowRight"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Arrowup() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Arrowup"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BatchImg() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BatchImg"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Big() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Big"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Block() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Block"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Circle_Center_Point() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Circle_Center_Point"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Circle_center_radius() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Circle_center_radius"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Contour() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Contour"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Convert() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Convert"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Corner() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Corner"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cut_to_size() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cut_to_size"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Dehnen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Dehnen"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Element() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Element"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property English() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("English"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Enlarge() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Enlarge"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FileOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FileOpen"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Filter() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Filter"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property German() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("German"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gravur() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gravur"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Import() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Import"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Line() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Line"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Netherland() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Netherland"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Origin() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Origin"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Polykurve() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Polykurve"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Polyline() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Polyline"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rectangle() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Rectangle"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Report() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Report"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Round() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Round"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SplitPic() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SplitPic"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Substraktion() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Substraktion"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Text() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Text"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arc3Pt() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arc3Pt"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property barcode() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("barcode"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property batch() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("batch"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property circle3Pt() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("circle3Pt"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property curve() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("curve"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cutout() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cutout"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_comment() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_comment"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_element() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_element"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_horiz() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_horiz"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_linear() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_linear"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_rad() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_rad"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_vert() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_vert"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mess_wink() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mess_wink"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ok_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ok_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property point_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("point_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property scale() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("scale"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property scaleBack() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("scaleBack"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property select_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("select_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lx128() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("lx128"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
