Namespace BelbeFen
''' <summary>
''' Écran de démarrage (SplashScreen de My.Application, affiché sur son propre thread).
''' </summary>
Public Class FrmSplashScreen

    Private Sub FrmSplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label_Titre.Text = Lang.TitreSoftware
    End Sub

    ''' <summary>
    ''' Ferme l'écran de démarrage avant une boîte de dialogue. Appelée depuis le thread de la
    ''' fenêtre principale : la fermeture passe par Invoke. Sans effet si l'écran n'est pas affiché.
    ''' </summary>
    Public Sub Fermeture()
        If IsDisposed OrElse Not IsHandleCreated Then Return
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf Close))
        Else
            Close()
        End If
    End Sub

End Class
End Namespace
