Namespace My.Resources

    'Stark typisierte Ressourcenklasse für die Ressourcen in Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CysaTec.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ABOUT() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ABOUT"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
