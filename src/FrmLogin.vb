Namespace BelbeFen
    ''' <summary>Password prompt. Pass holds the typed text after OK; String.Empty means cancelled.</summary>
    Public Class FrmLogin

        Public Pass As String = String.Empty

        Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' On-screen keypad for the touch screen: 1 to 9, then clear, 0 and backspace.
            For Each Key As String In New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "C", "0", "<"}
                Dim Touche As New Button With {.Text = Key, .Dock = DockStyle.Fill, .FlatStyle = FlatStyle.Flat, .BackColor = ColorButtonBack, .Margin = New Padding(3)}
                AddHandler Touche.Click, AddressOf Touche_Click
                TableLayoutPanel_Clavier.Controls.Add(Touche)
            Next
            TextBox_Pass.Select()
        End Sub

        Private Sub Touche_Click(sender As Object, e As EventArgs)
            Select Case CType(sender, Button).Text
                Case "C"
                    TextBox_Pass.Text = String.Empty
                Case "<"
                    If TextBox_Pass.Text.Length > 0 Then TextBox_Pass.Text = TextBox_Pass.Text.Substring(0, TextBox_Pass.Text.Length - 1)
                Case Else
                    TextBox_Pass.Text &= CType(sender, Button).Text
            End Select
            TextBox_Pass.Select(TextBox_Pass.Text.Length, 0)
            TextBox_Pass.Focus()
        End Sub

        Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
            Pass = TextBox_Pass.Text
            DialogResult = DialogResult.OK
        End Sub

        Private Sub FrmLogin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            If DialogResult <> DialogResult.OK Then Pass = String.Empty
        End Sub

    End Class
End Namespace
