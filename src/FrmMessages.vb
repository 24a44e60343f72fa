Namespace BelbeFen
''' <summary>
''' Messages de l'éditeur : montre ModMessagerie.Messages (déjà filtrés par FrmMain) l'un après
''' l'autre. OK marque le message lu (View) ; après le dernier, le fichier est écrit et la
''' fenêtre se ferme.
''' </summary>
Public Class FrmMessages

    Dim Index As Integer = 0

    Private Sub FrmMessages_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Lang.TitreSoftware
        AfficheMessage()
    End Sub

    Private Sub AfficheMessage()
        If Index >= ModMessagerie.Messages.Count Then
            ' Messages holds only the ones shown (FrmMain filtered it): the whole file is read
            ' again and those are marked read in it, so the others stay in Message.xml.
            Dim Shown As List(Of ModMessagerie.DefMessage) = ModMessagerie.Messages
            ModMessagerie.Load(LocalPath)
            For Each M As ModMessagerie.DefMessage In ModMessagerie.Messages
                If Shown.Exists(Function(S) S.DateMessage = M.DateMessage AndAlso S.Logiciel = M.Logiciel AndAlso S.IDComputer = M.IDComputer AndAlso S.Langage = M.Langage AndAlso S.Message_Text = M.Message_Text) Then M.View = True
            Next
            ModMessagerie.Save(LocalPath)
            Close()
            Return
        End If

        With ModMessagerie.Messages(Index)
            Label_Date.Text = .DateMessage.ToShortDateString & "   (" & (Index + 1) & "/" & ModMessagerie.Messages.Count & ")"
            Label_Message.Text = .Message_Text
            Label_Message.ForeColor = If(.Warning, Color.Red, SystemColors.ControlText)
            PictureBox_Image.Image = If(.Image Is Nothing, Nothing, ByteArrayToImage(.Image))
            PictureBox_Image.Visible = PictureBox_Image.Image IsNot Nothing
            LinkLabel_Link.Text = .Link
            LinkLabel_Link.Visible = .Link <> String.Empty
        End With
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        ModMessagerie.Messages(Index).View = True
        Index += 1
        AfficheMessage()
    End Sub

    Private Sub LinkLabel_Link_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Link.LinkClicked
        Try
            Process.Start(LinkLabel_Link.Text)
        Catch ex As Exception
            Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

End Class
End Namespace
