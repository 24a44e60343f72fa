Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmRecupSauvegarde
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
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.ListBox_Fichiers = New System.Windows.Forms.ListBox()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_Annuler = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Titre
        '
        Me.Label_Titre.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label_Titre.Location = New System.Drawing.Point(0, 0)
        Me.Label_Titre.Name = "Label_Titre"
        Me.Label_Titre.Size = New System.Drawing.Size(500, 45)
        Me.Label_Titre.Text = "Choisissez la sauvegarde à restaurer"
        Me.Label_Titre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBox_Fichiers
        '
        Me.ListBox_Fichiers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox_Fichiers.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!)
        Me.ListBox_Fichiers.IntegralHeight = False
        Me.ListBox_Fichiers.Location = New System.Drawing.Point(0, 45)
        Me.ListBox_Fichiers.Name = "ListBox_Fichiers"
        Me.ListBox_Fichiers.Size = New System.Drawing.Size(500, 295)
        Me.ListBox_Fichiers.TabIndex = 0
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Annuler)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_OK)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Boutons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 340)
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
        Me.Button_Annuler.TabIndex = 2
        Me.Button_Annuler.Text = "Annuler"
        Me.Button_Annuler.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(140, 45)
        Me.Button_OK.TabIndex = 1
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'FrmRecupSauvegarde
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Annuler
        Me.ClientSize = New System.Drawing.Size(500, 400)
        Me.Controls.Add(Me.ListBox_Fichiers)
        Me.Controls.Add(Me.Label_Titre)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRecupSauvegarde"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents ListBox_Fichiers As System.Windows.Forms.ListBox
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_Annuler As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
End Class
End Namespace
