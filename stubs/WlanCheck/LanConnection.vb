' Small working replacement for the WlanCheck control: reads this machine's network state.

Namespace WlanCheck
    Public Class LanConnection
        Inherits UserControl

        Private WithEvents TimerScan As New System.Windows.Forms.Timer With {.Interval = 5000}
        Private Connected As Boolean

        ''' <summary>True when a network interface other than loopback is up with a gateway.</summary>
        Public ReadOnly Property InternetConnection As Boolean
            Get
                If Not NetworkInterface.GetIsNetworkAvailable() Then Return False
                For Each Carte As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If Carte.OperationalStatus = OperationalStatus.Up AndAlso
                       Carte.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso
                       Carte.GetIPProperties().GatewayAddresses.Count > 0 Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property

        ''' <summary>True starts the periodic check of the network state, False stops it.</summary>
        Public Property Scan As Boolean
            Get
                Return TimerScan.Enabled
            End Get
            Set(value As Boolean)
                TimerScan.Enabled = value
                If value Then Connected = InternetConnection
                Invalidate()
            End Set
        End Property

        Private Sub TimerScan_Tick(sender As Object, e As EventArgs) Handles TimerScan.Tick
            Dim Etat As Boolean = InternetConnection
            If Etat <> Connected Then
                Connected = Etat
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Couleur As Color = If(Not Scan, Color.Gray, If(Connected, Color.LimeGreen, Color.OrangeRed))
            Dim Taille As Integer = Math.Max(Math.Min(ClientSize.Width, ClientSize.Height) - 8, 4)
            Dim Rond As New Rectangle((ClientSize.Width - Taille) \ 2, (ClientSize.Height - Taille) \ 2, Taille, Taille)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using Pinceau As New SolidBrush(Couleur)
                e.Graphics.FillEllipse(Pinceau, Rond)
            End Using
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then TimerScan.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
