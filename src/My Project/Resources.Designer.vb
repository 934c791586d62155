Namespace My.Resources

    ''' <summary>
    ''' The program's resources: the form's background image.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Sage2GS1Xml.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bg14() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bg14"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
