Namespace My.Resources

    'Bilder des Programms (Logo im Login, Schaltflächen im Hauptfenster).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WelnoTec.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Welnotec_Logobild() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Welnotec_Logobild"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property History() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("History"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property hardware2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("hardware2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Kunden2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Kunden2"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
