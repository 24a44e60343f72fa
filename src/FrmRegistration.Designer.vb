Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmRegistration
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
        Me.components = New System.ComponentModel.Container()
        Me.Label_Entreprise = New System.Windows.Forms.Label()
        Me.TextBox_Entreprise = New System.Windows.Forms.TextBox()
        Me.Label_Adresse = New System.Windows.Forms.Label()
        Me.TextBox_Adresse = New System.Windows.Forms.TextBox()
        Me.Label_CP = New System.Windows.Forms.Label()
        Me.TextBox_CP = New System.Windows.Forms.TextBox()
        Me.Label_Ville = New System.Windows.Forms.Label()
        Me.TextBox_Ville = New System.Windows.Forms.TextBox()
        Me.Label_Contact = New System.Windows.Forms.Label()
        Me.TextBox_Contact = New System.Windows.Forms.TextBox()
        Me.Label_Email = New System.Windows.Forms.Label()
        Me.TextBox_Email = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.Button_Valid = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Entreprise
        '
        Me.Label_Entreprise.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Entreprise.Location = New System.Drawing.Point(15, 15)
        Me.Label_Entreprise.Name = "Label_Entreprise"
        Me.Label_Entreprise.Size = New System.Drawing.Size(130, 26)
        Me.Label_Entreprise.Text = "Société"
        Me.Label_Entreprise.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Entreprise
        '
        Me.TextBox_Entreprise.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_Entreprise.Location = New System.Drawing.Point(150, 15)
        Me.TextBox_Entreprise.Name = "TextBox_Entreprise"
        Me.TextBox_Entreprise.Size = New System.Drawing.Size(330, 24)
        Me.TextBox_Entreprise.TabIndex = 0
        '
        'Label_Adresse
        '
        Me.Label_Adresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Adresse.Location = New System.Drawing.Point(15, 55)
        Me.Label_Adresse.Name = "Label_Adresse"
        Me.Label_Adresse.Size = New System.Drawing.Size(130, 26)
        Me.Label_Adresse.Text = "Adresse"
        Me.Label_Adresse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Adresse
        '
        Me.TextBox_Adresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_Adresse.Location = New System.Drawing.Point(150, 55)
        Me.TextBox_Adresse.Name = "TextBox_Adresse"
        Me.TextBox_Adresse.Size = New System.Drawing.Size(330, 24)
        Me.TextBox_Adresse.TabIndex = 1
        '
        'Label_CP
        '
        Me.Label_CP.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_CP.Location = New System.Drawing.Point(15, 95)
        Me.Label_CP.Name = "Label_CP"
        Me.Label_CP.Size = New System.Drawing.Size(130, 26)
        Me.Label_CP.Text = "Code postal"
        Me.Label_CP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_CP
        '
        Me.TextBox_CP.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_CP.Location = New System.Drawing.Point(150, 95)
        Me.TextBox_CP.Name = "TextBox_CP"
        Me.TextBox_CP.Size = New System.Drawing.Size(330, 24)
        Me.TextBox_CP.TabIndex = 2
        '
        'Label_Ville
        '
        Me.Label_Ville.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Ville.Location = New System.Drawing.Point(15, 135)
        Me.Label_Ville.Name = "Label_Ville"
        Me.Label_Ville.Size = New System.Drawing.Size(130, 26)
        Me.Label_Ville.Text = "Ville"
        Me.Label_Ville.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Ville
        '
        Me.TextBox_Ville.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_Ville.Location = New System.Drawing.Point(150, 135)
        Me.TextBox_Ville.Name = "TextBox_Ville"
        Me.TextBox_Ville.Size = New System.Drawing.Size(330, 24)
        Me.TextBox_Ville.TabIndex = 3
        '
        'Label_Contact
        '
        Me.Label_Contact.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Contact.Location = New System.Drawing.Point(15, 175)
        Me.Label_Contact.Name = "Label_Contact"
        Me.Label_Contact.Size = New System.Drawing.Size(130, 26)
        Me.Label_Contact.Text = "Contact"
        Me.Label_Contact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Contact
        '
        Me.TextBox_Contact.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_Contact.Location = New System.Drawing.Point(150, 175)
        Me.TextBox_Contact.Name = "TextBox_Contact"
        Me.TextBox_Contact.Size = New System.Drawing.Size(330, 24)
        Me.TextBox_Contact.TabIndex = 4
        '
        'Label_Email
        '
        Me.Label_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Email.Location = New System.Drawing.Point(15, 215)
        Me.Label_Email.Name = "Label_Email"
        Me.Label_Email.Size = New System.Drawing.Size(130, 26)
        Me.Label_Email.Text = "E-mail"
        Me.Label_Email.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Email
        '
        Me.TextBox_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_Email.Location = New System.Drawing.Point(150, 215)
        Me.TextBox_Email.Name = "TextBox_Email"
        Me.TextBox_Email.Size = New System.Drawing.Size(330, 24)
        Me.TextBox_Email.TabIndex = 5
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Close)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Valid)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Boutons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 260)
        Me.FlowLayoutPanel_Boutons.Name = "FlowLayoutPanel_Boutons"
        Me.FlowLayoutPanel_Boutons.Padding = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel_Boutons.Size = New System.Drawing.Size(500, 60)
        '
        'Button_Close
        '
        Me.Button_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(140, 45)
        Me.Button_Close.TabIndex = 7
        Me.Button_Close.Text = "Fermer"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Button_Valid
        '
        Me.Button_Valid.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_Valid.Name = "Button_Valid"
        Me.Button_Valid.Size = New System.Drawing.Size(140, 45)
        Me.Button_Valid.TabIndex = 6
        Me.Button_Valid.Text = "Valider"
        Me.Button_Valid.UseVisualStyleBackColor = True
        '
        'FrmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 320)
        Me.Controls.Add(Me.Label_Entreprise)
        Me.Controls.Add(Me.TextBox_Entreprise)
        Me.Controls.Add(Me.Label_Adresse)
        Me.Controls.Add(Me.TextBox_Adresse)
        Me.Controls.Add(Me.Label_CP)
        Me.Controls.Add(Me.TextBox_CP)
        Me.Controls.Add(Me.Label_Ville)
        Me.Controls.Add(Me.TextBox_Ville)
        Me.Controls.Add(Me.Label_Contact)
        Me.Controls.Add(Me.TextBox_Contact)
        Me.Controls.Add(Me.Label_Email)
        Me.Controls.Add(Me.TextBox_Email)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRegistration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_Entreprise As System.Windows.Forms.Label
    Friend WithEvents TextBox_Entreprise As System.Windows.Forms.TextBox
    Friend WithEvents Label_Adresse As System.Windows.Forms.Label
    Friend WithEvents TextBox_Adresse As System.Windows.Forms.TextBox
    Friend WithEvents Label_CP As System.Windows.Forms.Label
    Friend WithEvents TextBox_CP As System.Windows.Forms.TextBox
    Friend WithEvents Label_Ville As System.Windows.Forms.Label
    Friend WithEvents TextBox_Ville As System.Windows.Forms.TextBox
    Friend WithEvents Label_Contact As System.Windows.Forms.Label
    Friend WithEvents TextBox_Contact As System.Windows.Forms.TextBox
    Friend WithEvents Label_Email As System.Windows.Forms.Label
    Friend WithEvents TextBox_Email As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents Button_Valid As System.Windows.Forms.Button
End Class
End Namespace
