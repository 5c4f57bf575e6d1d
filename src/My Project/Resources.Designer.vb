Namespace My.Resources

    '''<summary>
    '''  The program's images, read from Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SE5000_Config_System.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property masthead() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("masthead")
            End Get
        End Property

        Friend ReadOnly Property CenterLine() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CenterLine")
            End Get
        End Property

        Friend ReadOnly Property Logo1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Logo1")
            End Get
        End Property

        Friend ReadOnly Property GreenTick() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GreenTick")
            End Get
        End Property

        Friend ReadOnly Property RedCross() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("RedCross")
            End Get
        End Property

        Friend ReadOnly Property ActivationSideImage() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ActivationSideImage")
            End Get
        End Property
    End Module
End Namespace
