Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMessages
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
        Me.Label_Date = New System.Windows.Forms.Label()
        Me.PictureBox_Image = New System.Windows.Forms.PictureBox()
        Me.Label_Message = New System.Windows.Forms.Label()
        Me.LinkLabel_Link = New System.Windows.Forms.LinkLabel()
        Me.FlowLayoutPanel_Boutons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_OK = New System.Windows.Forms.Button()
        CType(Me.PictureBox_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel_Boutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Date
        '
        Me.Label_Date.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Date.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label_Date.Location = New System.Drawing.Point(0, 0)
        Me.Label_Date.Name = "Label_Date"
        Me.Label_Date.Padding = New System.Windows.Forms.Padding(5)
        Me.Label_Date.Size = New System.Drawing.Size(500, 30)
        '
        'PictureBox_Image
        '
        Me.PictureBox_Image.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox_Image.Location = New System.Drawing.Point(0, 30)
        Me.PictureBox_Image.Name = "PictureBox_Image"
        Me.PictureBox_Image.Size = New System.Drawing.Size(120, 190)
        Me.PictureBox_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Image.TabStop = False
        '
        'Label_Message
        '
        Me.Label_Message.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label_Message.Location = New System.Drawing.Point(120, 30)
        Me.Label_Message.Name = "Label_Message"
        Me.Label_Message.Padding = New System.Windows.Forms.Padding(5)
        Me.Label_Message.Size = New System.Drawing.Size(380, 160)
        '
        'LinkLabel_Link
        '
        Me.LinkLabel_Link.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LinkLabel_Link.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LinkLabel_Link.Location = New System.Drawing.Point(120, 190)
        Me.LinkLabel_Link.Name = "LinkLabel_Link"
        Me.LinkLabel_Link.Padding = New System.Windows.Forms.Padding(5)
        Me.LinkLabel_Link.Size = New System.Drawing.Size(380, 30)
        Me.LinkLabel_Link.TabStop = True
        '
        'FlowLayoutPanel_Boutons
        '
        Me.FlowLayoutPanel_Boutons.Controls.Add(Me.Button_OK)
        Me.FlowLayoutPanel_Boutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Boutons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel_Boutons.Location = New System.Drawing.Point(0, 220)
        Me.FlowLayoutPanel_Boutons.Name = "FlowLayoutPanel_Boutons"
        Me.FlowLayoutPanel_Boutons.Padding = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel_Boutons.Size = New System.Drawing.Size(500, 60)
        '
        'Button_OK
        '
        Me.Button_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(140, 45)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'FrmMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 280)
        Me.Controls.Add(Me.Label_Message)
        Me.Controls.Add(Me.LinkLabel_Link)
        Me.Controls.Add(Me.PictureBox_Image)
        Me.Controls.Add(Me.Label_Date)
        Me.Controls.Add(Me.FlowLayoutPanel_Boutons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMessages"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PictureBox_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel_Boutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Date As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Image As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Message As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_Link As System.Windows.Forms.LinkLabel
    Friend WithEvents FlowLayoutPanel_Boutons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_OK As System.Windows.Forms.Button
End Class
End Namespace
