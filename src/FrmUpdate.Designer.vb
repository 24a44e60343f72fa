Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmUpdate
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
        Me.TextBox_Message = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.Button_Download = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox_Message
        '
        Me.TextBox_Message.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.TextBox_Message.Location = New System.Drawing.Point(0, 0)
        Me.TextBox_Message.Multiline = True
        Me.TextBox_Message.Name = "TextBox_Message"
        Me.TextBox_Message.ReadOnly = True
        Me.TextBox_Message.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Message.Size = New System.Drawing.Size(500, 250)
        Me.TextBox_Message.TabStop = False
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Close)
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_Download)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Boutons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 250)
        Me.FlowLayoutPanel_Boutons.Name = "FlowLayoutPanel_Boutons"
        Me.FlowLayoutPanel_Boutons.Padding = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel_Boutons.Size = New System.Drawing.Size(500, 60)
        '
        'Button_Close
        '
        Me.Button_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(140, 45)
        Me.Button_Close.TabIndex = 1
        Me.Button_Close.Text = "Fermer"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Button_Download
        '
        Me.Button_Download.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_Download.Name = "Button_Download"
        Me.Button_Download.Size = New System.Drawing.Size(140, 45)
        Me.Button_Download.TabIndex = 0
        Me.Button_Download.Text = "Télécharger"
        Me.Button_Download.UseVisualStyleBackColor = True
        '
        'FrmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 310)
        Me.Controls.Add(Me.TextBox_Message)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox_Message As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents Button_Download As System.Windows.Forms.Button
End Class
End Namespace
