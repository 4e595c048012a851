Namespace My.Resources

    ''' <summary>
    ''' Typed access to the images in My\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("T1DocWriter.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property editfile32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("editfile32"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
