Namespace BelbeFen
''' <summary>
''' Veille écran : plein écran sombre avec l'heure ; un clic, un toucher ou une touche la ferme.
''' </summary>
Public Class FrmWait

    Private Sub FrmWait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Plein écran, aussi là où le gestionnaire de fenêtres ne maximise pas.
        Bounds = Screen.FromControl(Me).Bounds
        AfficheHeure()
        Timer_Heure.Start()
    End Sub

    Private Sub Timer_Heure_Tick(sender As Object, e As EventArgs) Handles Timer_Heure.Tick
        AfficheHeure()
    End Sub

    Private Sub AfficheHeure()
        If Params.H24 Then
            Label_Heure.Text = Format(Now, "HH:mm") & vbCrLf & Format(Now, "dd MMMM yyyy")
        Else
            Label_Heure.Text = Format(Now, "hh:mm tt") & vbCrLf & Format(Now, "dd MMMM yyyy")
        End If
    End Sub

    Private Sub Fermer(sender As Object, e As EventArgs) Handles MyBase.Click, Label_Heure.Click, MyBase.KeyDown
        Close()
    End Sub

End Class
End Namespace
