<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomMessageBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomMessageBox))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.msglabel1 = New System.Windows.Forms.Label()
        Me.msglabel2 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(193, 150)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'msglabel1
        '
        Me.msglabel1.AutoEllipsis = True
        Me.msglabel1.AutoSize = True
        Me.msglabel1.Location = New System.Drawing.Point(56, 21)
        Me.msglabel1.Name = "msglabel1"
        Me.msglabel1.Size = New System.Drawing.Size(39, 13)
        Me.msglabel1.TabIndex = 1
        Me.msglabel1.Text = "Label1"
        Me.msglabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'msglabel2
        '
        Me.msglabel2.AutoEllipsis = True
        Me.msglabel2.AutoSize = True
        Me.msglabel2.Location = New System.Drawing.Point(56, 83)
        Me.msglabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.msglabel2.Name = "msglabel2"
        Me.msglabel2.Size = New System.Drawing.Size(167, 13)
        Me.msglabel2.TabIndex = 3
        Me.msglabel2.TabStop = True
        Me.msglabel2.Text = "customersupport@aeroview.example"
        Me.msglabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.msglabel2.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 53)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'CustomMessageBox
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 181)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.msglabel2)
        Me.Controls.Add(Me.msglabel1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomMessageBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Version Available "
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents msglabel1 As System.Windows.Forms.Label
    Friend WithEvents msglabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
