Namespace My.Resources

    ''' <summary>
    ''' The menu images of Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("SceneMax.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property NewFile_16x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NewFile_16x"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenFile_16x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenFile_16x"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveStatusBar1_16x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveStatusBar1_16x"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Exit_16x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Exit_16x"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HelpApplication_16x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HelpApplication_16x"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
