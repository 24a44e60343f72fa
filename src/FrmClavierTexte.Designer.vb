Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmClavierTexte
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TextBox_Texte = New System.Windows.Forms.TextBox()
        Me.Panel_Touches = New System.Windows.Forms.Panel()
        Me.Button_Maj = New System.Windows.Forms.Button()
        Me.Button_Espace = New System.Windows.Forms.Button()
        Me.Button_Effacer = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Annuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox_Texte
        '
        Me.TextBox_Texte.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.TextBox_Texte.Location = New System.Drawing.Point(12, 12)
        Me.TextBox_Texte.Name = "TextBox_Texte"
        Me.TextBox_Texte.Size = New System.Drawing.Size(854, 39)
        Me.TextBox_Texte.TabIndex = 0
        '
        'Panel_Touches
        '
        Me.Panel_Touches.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.Panel_Touches.Location = New System.Drawing.Point(12, 64)
        Me.Panel_Touches.Name = "Panel_Touches"
        Me.Panel_Touches.Size = New System.Drawing.Size(856, 300)
        Me.Panel_Touches.TabIndex = 1
        '
        'Button_Maj
        '
        Me.Button_Maj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Maj.Location = New System.Drawing.Point(12, 370)
        Me.Button_Maj.Name = "Button_Maj"
        Me.Button_Maj.Size = New System.Drawing.Size(124, 70)
        Me.Button_Maj.TabIndex = 2
        Me.Button_Maj.Text = "Maj"
        '
        'Button_Espace
        '
        Me.Button_Espace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Espace.Location = New System.Drawing.Point(142, 370)
        Me.Button_Espace.Name = "Button_Espace"
        Me.Button_Espace.Size = New System.Drawing.Size(296, 70)
        Me.Button_Espace.TabIndex = 3
        Me.Button_Espace.Text = "Espace"
        '
        'Button_Effacer
        '
        Me.Button_Effacer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Effacer.Location = New System.Drawing.Point(444, 370)
        Me.Button_Effacer.Name = "Button_Effacer"
        Me.Button_Effacer.Size = New System.Drawing.Size(140, 70)
        Me.Button_Effacer.TabIndex = 4
        Me.Button_Effacer.Text = "Effacer"
        '
        'Button_OK
        '
        Me.Button_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_OK.Location = New System.Drawing.Point(590, 370)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(134, 70)
        Me.Button_OK.TabIndex = 5
        Me.Button_OK.Text = "OK"
        '
        'Button_Annuler
        '
        Me.Button_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Annuler.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Annuler.Location = New System.Drawing.Point(730, 370)
        Me.Button_Annuler.Name = "Button_Annuler"
        Me.Button_Annuler.Size = New System.Drawing.Size(136, 70)
        Me.Button_Annuler.TabIndex = 6
        Me.Button_Annuler.Text = "Annuler"
        '
        'FrmClavierTexte
        '
        Me.AcceptButton = Me.Button_OK
        Me.CancelButton = Me.Button_Annuler
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(880, 452)
        Me.Controls.Add(Me.TextBox_Texte)
        Me.Controls.Add(Me.Panel_Touches)
        Me.Controls.Add(Me.Button_Maj)
        Me.Controls.Add(Me.Button_Espace)
        Me.Controls.Add(Me.Button_Effacer)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Button_Annuler)
        Me.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmClavierTexte"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox_Texte As System.Windows.Forms.TextBox
    Friend WithEvents Panel_Touches As System.Windows.Forms.Panel
    Friend WithEvents Button_Maj As System.Windows.Forms.Button
    Friend WithEvents Button_Espace As System.Windows.Forms.Button
    Friend WithEvents Button_Effacer As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Annuler As System.Windows.Forms.Button
End Class
End Namespace
