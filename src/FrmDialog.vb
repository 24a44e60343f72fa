Namespace BelbeFen
''' <summary>
''' Boîte de message du logiciel. L'appelant règle Type et Texte, appelle ShowDialog, lit
''' DialogResult puis Dispose.
''' </summary>
Public Class FrmDialog

    ''' <summary>Genre du message, valeurs de ModPostVersion.EcDialog : 0 Question (OK/Annuler),
    ''' 1 Information, 2 Erreur, 3 Arret, 4 RedemarrerTemp, 5 ValiderTemp, 6 AnnulerTemp,
    ''' 7 Redemarrer, 8 FermerTemp. Les types "Temp" se ferment seuls après quelques secondes.</summary>
    Public Property [Type] As Integer
    ''' <summary>Texte du message (peut contenir vbCrLf).</summary>
    Public Property Texte As String = String.Empty

    ' Secondes avant la fermeture automatique des types "Temp", et la réponse donnée alors.
    Dim Secondes As Integer = 10
    Dim ResultatTemp As DialogResult = DialogResult.None

    Private Sub FrmDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Lang.TitreSoftware
        Label_Texte.Text = Texte

        Select Case [Type]
            Case EcDialog.Information
                PictureBox_Icone.Image = SystemIcons.Information.ToBitmap
                Button_Annuler.Visible = False
            Case EcDialog.Erreur
                PictureBox_Icone.Image = SystemIcons.Error.ToBitmap
                Button_Annuler.Visible = False
            Case EcDialog.Arret
                PictureBox_Icone.Image = SystemIcons.Hand.ToBitmap
                Button_Annuler.Visible = False
            Case EcDialog.RedemarrerTemp, EcDialog.ValiderTemp, EcDialog.FermerTemp
                ' Redémarrer, Valider, Fermer : OK à la fin du délai.
                PictureBox_Icone.Image = SystemIcons.Warning.ToBitmap
                ResultatTemp = DialogResult.OK
            Case EcDialog.AnnulerTemp
                ' Annuler : Cancel à la fin du délai.
                PictureBox_Icone.Image = SystemIcons.Warning.ToBitmap
                ResultatTemp = DialogResult.Cancel
            Case Else
                ' 0 Question, 7 Redemarrer : OK / Annuler.
                PictureBox_Icone.Image = SystemIcons.Question.ToBitmap
        End Select

        If Button_Annuler.Visible Then CancelButton = Button_Annuler

        If ResultatTemp <> DialogResult.None Then
            AfficheDelai()
            Timer_Temp.Start()
        End If
    End Sub

    Private Sub Timer_Temp_Tick(sender As Object, e As EventArgs) Handles Timer_Temp.Tick
        Secondes -= 1
        If Secondes <= 0 Then
            Timer_Temp.Stop()
            DialogResult = ResultatTemp
        Else
            AfficheDelai()
        End If
    End Sub

    ' Montre le temps restant sur le bouton de la réponse par défaut.
    Private Sub AfficheDelai()
        If ResultatTemp = DialogResult.OK Then
            Button_OK.Text = "OK (" & Secondes & ")"
        Else
            Button_Annuler.Text = "Annuler (" & Secondes & ")"
        End If
    End Sub

End Class
End Namespace
