Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmAbout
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
        Me.Label_Version = New System.Windows.Forms.Label()
        Me.Label_Licence = New System.Windows.Forms.Label()
        Me.Label_DateFin = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Titre
        '
        Me.Label_Titre.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Label_Titre.Location = New System.Drawing.Point(0, 0)
        Me.Label_Titre.Name = "Label_Titre"
        Me.Label_Titre.Size = New System.Drawing.Size(400, 50)
        Me.Label_Titre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Version
        '
        Me.Label_Version.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Version.Location = New System.Drawing.Point(0, 50)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.Size = New System.Drawing.Size(400, 30)
        Me.Label_Version.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Licence
        '
        Me.Label_Licence.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Licence.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_Licence.Location = New System.Drawing.Point(0, 80)
        Me.Label_Licence.Name = "Label_Licence"
        Me.Label_Licence.Size = New System.Drawing.Size(400, 30)
        Me.Label_Licence.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_DateFin
        '
        Me.Label_DateFin.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_DateFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label_DateFin.Location = New System.Drawing.Point(0, 110)
        Me.Label_DateFin.Name = "Label_DateFin"
        Me.Label_DateFin.Size = New System.Drawing.Size(400, 30)
        Me.Label_DateFin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Close)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Boutons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 150)
        Me.FlowLayoutPanel_Boutons.Name = "FlowLayoutPanel_Boutons"
        Me.FlowLayoutPanel_Boutons.Padding = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel_Boutons.Size = New System.Drawing.Size(400, 60)
        '
        'Button_Close
        '
        Me.Button_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(140, 45)
        Me.Button_Close.TabIndex = 0
        Me.Button_Close.Text = "Fermer"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'FrmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 210)
        Me.Controls.Add(Me.Label_DateFin)
        Me.Controls.Add(Me.Label_Licence)
        Me.Controls.Add(Me.Label_Version)
        Me.Controls.Add(Me.Label_Titre)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents Label_Version As System.Windows.Forms.Label
    Friend WithEvents Label_Licence As System.Windows.Forms.Label
    Friend WithEvents Label_DateFin As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class
End Namespace
