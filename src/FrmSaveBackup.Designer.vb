Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmSaveBackup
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
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.Label_Texte = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_Titre
        '
        Me.Label_Titre.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Label_Titre.Location = New System.Drawing.Point(0, 0)
        Me.Label_Titre.Name = "Label_Titre"
        Me.Label_Titre.Size = New System.Drawing.Size(400, 60)
        Me.Label_Titre.Text = "Sauvegarde en cours..."
        Me.Label_Titre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Texte
        '
        Me.Label_Texte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Texte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Texte.Location = New System.Drawing.Point(0, 60)
        Me.Label_Texte.Name = "Label_Texte"
        Me.Label_Texte.Size = New System.Drawing.Size(400, 60)
        Me.Label_Texte.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmSaveBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 120)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Texte)
        Me.Controls.Add(Me.Label_Titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmSaveBackup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents Label_Texte As System.Windows.Forms.Label
End Class
End Namespace
