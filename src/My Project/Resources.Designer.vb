Namespace My.Resources

    ''' <summary>
    ''' The images of My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("_2Print.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property PDFlogo48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PDFlogo48"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PDFlogo48email() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PDFlogo48email"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GoogleDriveAngebot() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GoogleDriveAngebot"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GoogleDriveAngebote() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GoogleDriveAngebote"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
