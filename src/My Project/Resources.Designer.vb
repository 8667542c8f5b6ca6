Namespace My.Resources

    'Zugriff auf die Ressourcen aus My Project/Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FPLM_Client.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icoQ() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icoQ"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoDEP() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icoDEP"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoARR() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icoARR"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module

End Namespace
