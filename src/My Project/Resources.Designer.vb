Namespace My.Resources

    ''' <summary>
    ''' The images in My Project/Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private ReadOnly mResourceManager As New Global.System.Resources.ResourceManager("CabineTRACK.Talvonia.LabelPrinter.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property navigate_down As Bitmap
            Get
                Return CType(mResourceManager.GetObject("navigate_down"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _112_LeftArrowLong_Blue_32x32_72 As Bitmap
            Get
                Return CType(mResourceManager.GetObject("_112_LeftArrowLong_Blue_32x32_72"), Bitmap)
            End Get
        End Property

    End Module

End Namespace
