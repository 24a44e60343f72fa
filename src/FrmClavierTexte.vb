Namespace BelbeFen
    ''' <summary>
    ''' On-screen keyboard. TexteClav: text in and out (out after OK). TypeClav False = text
    ''' keyboard (AZERTY, or QWERTY when Params.Qwerty), True = digits only.
    ''' </summary>
    Public Class FrmClavierTexte

        Public TexteClav As String = String.Empty
        Public TypeClav As Boolean = False

        Private Majuscule As Boolean = False

        Private Sub FrmClavierTexte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            TextBox_Texte.Text = TexteClav

            Dim Lignes As String()
            If TypeClav Then
                Lignes = {"1234567890"}
            ElseIf Params.Qwerty Then
                Lignes = {"1234567890", "qwertyuiop", "asdfghjkl'", "zxcvbnm,.-"}
            Else
                Lignes = {"1234567890", "azertyuiop", "qsdfghjklm", "wxcvbn,.'-"}
            End If

            For L As Integer = 0 To Lignes.Length - 1
                For C As Integer = 0 To Lignes(L).Length - 1
                    Dim Touche As New Button With {
                        .Text = Lignes(L)(C),
                        .Left = C * 86,
                        .Top = L * 76,
                        .Width = 80,
                        .Height = 70,
                        .FlatStyle = FlatStyle.Flat,
                        .BackColor = ColorButtonBack}
                    AddHandler Touche.Click, AddressOf Touche_Click
                    Panel_Touches.Controls.Add(Touche)
                Next
            Next
            Button_Maj.Visible = Not TypeClav
            Button_Espace.Visible = Not TypeClav

            TextBox_Texte.Select(TextBox_Texte.Text.Length, 0)
        End Sub

        Private Sub Touche_Click(sender As Object, e As EventArgs)
            Dim Lettre As String = CType(sender, Button).Text
            TextBox_Texte.Text &= If(Majuscule, Lettre.ToUpper, Lettre)
            TextBox_Texte.Select(TextBox_Texte.Text.Length, 0)
            TextBox_Texte.Focus()
        End Sub

        Private Sub Button_Maj_Click(sender As Object, e As EventArgs) Handles Button_Maj.Click
            Majuscule = Not Majuscule
            Button_Maj.BackColor = If(Majuscule, ColorButSelect, ColorButtonBack)
            TextBox_Texte.Focus()
        End Sub

        Private Sub Button_Espace_Click(sender As Object, e As EventArgs) Handles Button_Espace.Click
            TextBox_Texte.Text &= " "
            TextBox_Texte.Select(TextBox_Texte.Text.Length, 0)
            TextBox_Texte.Focus()
        End Sub

        Private Sub Button_Effacer_Click(sender As Object, e As EventArgs) Handles Button_Effacer.Click
            If TextBox_Texte.Text.Length > 0 Then TextBox_Texte.Text = TextBox_Texte.Text.Substring(0, TextBox_Texte.Text.Length - 1)
            TextBox_Texte.Select(TextBox_Texte.Text.Length, 0)
            TextBox_Texte.Focus()
        End Sub

        Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
            TexteClav = TextBox_Texte.Text
            DialogResult = DialogResult.OK
        End Sub

    End Class
End Namespace
