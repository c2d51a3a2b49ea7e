Namespace My.Resources

    ''' <summary>
    ''' The project's resources: VCardConverter1 is the image of the Import and Export Now buttons,
    ''' a blank placeholder.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("VCardConverterProp.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property VCardConverter1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("VCardConverter1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
