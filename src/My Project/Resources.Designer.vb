Namespace My.Resources
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Profilowanie_Grid.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Save_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Log_Out_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Log_Out_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NowaWersjaPlaska_270x25() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NowaWersjaPlaska_270x25"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
