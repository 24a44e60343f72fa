Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPointage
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
        Me.Label_Nom = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_Travail = New System.Windows.Forms.Button()
        Me.Button_Pause = New System.Windows.Forms.Button()
        Me.Button_Repas = New System.Windows.Forms.Button()
        Me.Button_Arret = New System.Windows.Forms.Button()
        Me.Button_Retour = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Nom
        '
        Me.Label_Nom.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Nom.Font = New System.Drawing.Font("Segoe UI", 20.0!)
        Me.Label_Nom.Location = New System.Drawing.Point(0, 0)
        Me.Label_Nom.Name = "Label_Nom"
        Me.Label_Nom.Size = New System.Drawing.Size(800, 60)
        Me.Label_Nom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Travail)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Pause)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Repas)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Arret)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Retour)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 60)
        Me.FlowLayoutPanel_Boutons.Name = "FlowLayoutPanel_Boutons"
        Me.FlowLayoutPanel_Boutons.Padding = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel_Boutons.Size = New System.Drawing.Size(800, 170)
        Me.FlowLayoutPanel_Boutons.WrapContents = False
        '
        'Button_Travail
        '
        Me.Button_Travail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Travail.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Travail.Name = "Button_Travail"
        Me.Button_Travail.Size = New System.Drawing.Size(150, 150)
        Me.Button_Travail.TabIndex = 0
        '
        'Button_Pause
        '
        Me.Button_Pause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Pause.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Pause.Name = "Button_Pause"
        Me.Button_Pause.Size = New System.Drawing.Size(150, 150)
        Me.Button_Pause.TabIndex = 1
        '
        'Button_Repas
        '
        Me.Button_Repas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Repas.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Repas.Name = "Button_Repas"
        Me.Button_Repas.Size = New System.Drawing.Size(150, 150)
        Me.Button_Repas.TabIndex = 2
        '
        'Button_Arret
        '
        Me.Button_Arret.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Arret.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Arret.Name = "Button_Arret"
        Me.Button_Arret.Size = New System.Drawing.Size(150, 150)
        Me.Button_Arret.TabIndex = 3
        '
        'Button_Retour
        '
        Me.Button_Retour.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Retour.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Retour.Name = "Button_Retour"
        Me.Button_Retour.Size = New System.Drawing.Size(150, 150)
        Me.Button_Retour.TabIndex = 4
        '
        'FrmPointage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 230)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.Controls.Add(Me.Label_Nom)
        Me.Font = New System.Drawing.Font("Segoe UI", 16.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPointage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Nom As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_Travail As System.Windows.Forms.Button
    Friend WithEvents Button_Pause As System.Windows.Forms.Button
    Friend WithEvents Button_Repas As System.Windows.Forms.Button
    Friend WithEvents Button_Arret As System.Windows.Forms.Button
    Friend WithEvents Button_Retour As System.Windows.Forms.Button
End Class
End Namespace
