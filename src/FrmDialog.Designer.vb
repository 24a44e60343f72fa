Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmDialog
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
        Me.PictureBox_Icone = New System.Windows.Forms.PictureBox()
        Me.Label_Texte = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_Annuler = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Timer_Temp = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox_Icone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox_Icone
        '
        Me.PictureBox_Icone.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox_Icone.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Icone.Name = "PictureBox_Icone"
        Me.PictureBox_Icone.Size = New System.Drawing.Size(70, 150)
        Me.PictureBox_Icone.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_Icone.TabStop = False
        '
        'Label_Texte
        '
        Me.Label_Texte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Texte.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label_Texte.Location = New System.Drawing.Point(70, 0)
        Me.Label_Texte.Name = "Label_Texte"
        Me.Label_Texte.Padding = New System.Windows.Forms.Padding(5)
        Me.Label_Texte.Size = New System.Drawing.Size(430, 150)
        Me.Label_Texte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Annuler)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_OK)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Boutons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 150)
        Me.FlowLayoutPanel_Boutons.Name = "FlowLayoutPanel_Boutons"
        Me.FlowLayoutPanel_Boutons.Padding = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel_Boutons.Size = New System.Drawing.Size(500, 60)
        '
        'Button_Annuler
        '
        Me.Button_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Annuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_Annuler.Name = "Button_Annuler"
        Me.Button_Annuler.Size = New System.Drawing.Size(140, 45)
        Me.Button_Annuler.TabIndex = 1
        Me.Button_Annuler.Text = "Annuler"
        Me.Button_Annuler.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(140, 45)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Timer_Temp
        '
        Me.Timer_Temp.Interval = 1000
        '
        'FrmDialog
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 210)
        Me.Controls.Add(Me.Label_Texte)
        Me.Controls.Add(Me.PictureBox_Icone)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PictureBox_Icone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBox_Icone As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Texte As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_Annuler As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Timer_Temp As System.Windows.Forms.Timer
End Class
End Namespace
