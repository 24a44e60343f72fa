Namespace BelbeFen
''' <summary>
''' Envoi d'un e-mail avec pièces jointes par le service de messagerie (ModPostVersion.SendEmail).
''' L'appelant règle les propriétés puis appelle ShowDialog ; avec Auto, l'envoi part dès
''' l'affichage et la fenêtre se ferme ensuite.
''' </summary>
Public Class FrmSendMail

    Public Property Auto As Boolean
    Public Property Objet As String = String.Empty
    Public Property MailFrom As String = String.Empty
    Public Property MailTo As New Collection(Of String)
    Public Property PiecesTo As New Collection(Of String)
    Public Property MessageHTML As String = String.Empty
    Public Property Message As String = String.Empty

    Private Sub FrmSendMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Lang.TitreSoftware
        TextBox_MailTo.Text = String.Join("; ", MailTo)
        TextBox_Objet.Text = Objet
        For Each Piece As String In PiecesTo
            ListBox_Pieces.Items.Add(IO.Path.GetFileName(Piece))
        Next
        TextBox_Message.Text = If(Message <> String.Empty, Message, MessageHTML)
    End Sub

    Private Sub FrmSendMail_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If Auto Then
            Refresh()
            Envoyer()
        End If
    End Sub

    Private Sub Button_Envoyer_Click(sender As Object, e As EventArgs) Handles Button_Envoyer.Click
        Envoyer()
    End Sub

    ' Sans accès au service (adresse masquée ici), SendEmail consigne l'erreur et renvoie False.
    Private Sub Envoyer()
        Button_Envoyer.Enabled = False
        Cursor = Cursors.WaitCursor
        Dim Envoye As Boolean = ModPostVersion.SendEmail("Pointeuse", MailFrom, MailTo, Objet, If(MessageHTML <> String.Empty, MessageHTML, Message), PiecesTo)
        Cursor = Cursors.Default
        FrmDialog.Type = If(Envoye, EcDialog.Information, EcDialog.Erreur)
        FrmDialog.Texte = If(Envoye, "E-mail envoyé.", "L'e-mail n'a pas pu être envoyé.")
        FrmDialog.ShowDialog()
        FrmDialog.Dispose()
        Button_Envoyer.Enabled = True
        If Envoye OrElse Auto Then Close()
    End Sub

End Class
End Namespace
