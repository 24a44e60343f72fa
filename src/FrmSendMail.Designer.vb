Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmSendMail
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label_MailTo = New System.Windows.Forms.Label()
        Me.TextBox_MailTo = New System.Windows.Forms.TextBox()
        Me.Label_Objet = New System.Windows.Forms.Label()
        Me.TextBox_Objet = New System.Windows.Forms.TextBox()
        Me.Label_Pieces = New System.Windows.Forms.Label()
        Me.ListBox_Pieces = New System.Windows.Forms.ListBox()
        Me.Label_Message = New System.Windows.Forms.Label()
        Me.TextBox_Message = New System.Windows.Forms.TextBox()
        Me.Button_Fermer = New System.Windows.Forms.Button()
        Me.Button_Envoyer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_MailTo
        '
        Me.Label_MailTo.AutoSize = True
        Me.Label_MailTo.Location = New System.Drawing.Point(12, 15)
        Me.Label_MailTo.Name = "Label_MailTo"
        Me.Label_MailTo.Text = "Destinataires :"
        '
        'TextBox_MailTo
        '
        Me.TextBox_MailTo.Location = New System.Drawing.Point(110, 12)
        Me.TextBox_MailTo.Name = "TextBox_MailTo"
        Me.TextBox_MailTo.ReadOnly = True
        Me.TextBox_MailTo.Size = New System.Drawing.Size(460, 20)
        Me.TextBox_MailTo.TabIndex = 0
        '
        'Label_Objet
        '
        Me.Label_Objet.AutoSize = True
        Me.Label_Objet.Location = New System.Drawing.Point(12, 43)
        Me.Label_Objet.Name = "Label_Objet"
        Me.Label_Objet.Text = "Objet :"
        '
        'TextBox_Objet
        '
        Me.TextBox_Objet.Location = New System.Drawing.Point(110, 40)
        Me.TextBox_Objet.Name = "TextBox_Objet"
        Me.TextBox_Objet.ReadOnly = True
        Me.TextBox_Objet.Size = New System.Drawing.Size(460, 20)
        Me.TextBox_Objet.TabIndex = 1
        '
        'Label_Pieces
        '
        Me.Label_Pieces.AutoSize = True
        Me.Label_Pieces.Location = New System.Drawing.Point(12, 70)
        Me.Label_Pieces.Name = "Label_Pieces"
        Me.Label_Pieces.Text = "Pièces jointes :"
        '
        'ListBox_Pieces
        '
        Me.ListBox_Pieces.Location = New System.Drawing.Point(110, 68)
        Me.ListBox_Pieces.Name = "ListBox_Pieces"
        Me.ListBox_Pieces.Size = New System.Drawing.Size(460, 56)
        Me.ListBox_Pieces.TabIndex = 2
        '
        'Label_Message
        '
        Me.Label_Message.AutoSize = True
        Me.Label_Message.Location = New System.Drawing.Point(12, 134)
        Me.Label_Message.Name = "Label_Message"
        Me.Label_Message.Text = "Message :"
        '
        'TextBox_Message
        '
        Me.TextBox_Message.Location = New System.Drawing.Point(110, 132)
        Me.TextBox_Message.Multiline = True
        Me.TextBox_Message.Name = "TextBox_Message"
        Me.TextBox_Message.ReadOnly = True
        Me.TextBox_Message.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Message.Size = New System.Drawing.Size(460, 150)
        Me.TextBox_Message.TabIndex = 3
        '
        'Button_Fermer
        '
        Me.Button_Fermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Fermer.Location = New System.Drawing.Point(290, 295)
        Me.Button_Fermer.Name = "Button_Fermer"
        Me.Button_Fermer.Size = New System.Drawing.Size(135, 40)
        Me.Button_Fermer.TabIndex = 5
        Me.Button_Fermer.Text = "Fermer"
        Me.Button_Fermer.UseVisualStyleBackColor = True
        '
        'Button_Envoyer
        '
        Me.Button_Envoyer.Location = New System.Drawing.Point(435, 295)
        Me.Button_Envoyer.Name = "Button_Envoyer"
        Me.Button_Envoyer.Size = New System.Drawing.Size(135, 40)
        Me.Button_Envoyer.TabIndex = 4
        Me.Button_Envoyer.Text = "Envoyer"
        Me.Button_Envoyer.UseVisualStyleBackColor = True
        '
        'FrmSendMail
        '
        Me.AcceptButton = Me.Button_Envoyer
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Fermer
        Me.ClientSize = New System.Drawing.Size(584, 347)
        Me.Controls.Add(Me.Label_MailTo)
        Me.Controls.Add(Me.TextBox_MailTo)
        Me.Controls.Add(Me.Label_Objet)
        Me.Controls.Add(Me.TextBox_Objet)
        Me.Controls.Add(Me.Label_Pieces)
        Me.Controls.Add(Me.ListBox_Pieces)
        Me.Controls.Add(Me.Label_Message)
        Me.Controls.Add(Me.TextBox_Message)
        Me.Controls.Add(Me.Button_Fermer)
        Me.Controls.Add(Me.Button_Envoyer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSendMail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_MailTo As System.Windows.Forms.Label
    Friend WithEvents TextBox_MailTo As System.Windows.Forms.TextBox
    Friend WithEvents Label_Objet As System.Windows.Forms.Label
    Friend WithEvents TextBox_Objet As System.Windows.Forms.TextBox
    Friend WithEvents Label_Pieces As System.Windows.Forms.Label
    Friend WithEvents ListBox_Pieces As System.Windows.Forms.ListBox
    Friend WithEvents Label_Message As System.Windows.Forms.Label
    Friend WithEvents TextBox_Message As System.Windows.Forms.TextBox
    Friend WithEvents Button_Fermer As System.Windows.Forms.Button
    Friend WithEvents Button_Envoyer As System.Windows.Forms.Button
End Class
End Namespace
