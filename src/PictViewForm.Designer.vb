Partial Class PictViewForm

#Region "Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        System.Diagnostics.Trace.WriteLine("PictViewer DISPOSE")
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarFileName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents POLWebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents InstallerClass1 As InstallerClass

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PictViewForm))
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarFileName = New System.Windows.Forms.StatusBarPanel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.POLWebBrowser = New System.Windows.Forms.WebBrowser
        Me.InstallerClass1 = New NavigatorForArcGISDesktop_NAV.InstallerClass
        CType(Me.StatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 637)
        Me.StatusBar.Margin = New System.Windows.Forms.Padding(0)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel, Me.StatusBarFileName})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(708, 24)
        Me.StatusBar.SizingGrip = False
        Me.StatusBar.TabIndex = 5
        Me.StatusBar.Text = "Status: "
        '
        'StatusBarPanel
        '
        Me.StatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel.Name = "StatusBarPanel"
        Me.StatusBarPanel.Text = "Status:"
        Me.StatusBarPanel.Width = 49
        '
        'StatusBarFileName
        '
        Me.StatusBarFileName.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarFileName.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarFileName.Name = "StatusBarFileName"
        Me.StatusBarFileName.Text = "File Name: "
        Me.StatusBarFileName.Width = 659
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        Me.ImageList1.Images.SetKeyName(15, "")
        '
        'PrintDialog1
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'POLWebBrowser
        '
        Me.POLWebBrowser.AllowWebBrowserDrop = False
        Me.POLWebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.POLWebBrowser.Margin = New System.Windows.Forms.Padding(0)
        Me.POLWebBrowser.Name = "POLWebBrowser"
        Me.POLWebBrowser.ScrollBarsEnabled = False
        Me.POLWebBrowser.Size = New System.Drawing.Size(708, 635)
        Me.POLWebBrowser.TabIndex = 32
        Me.POLWebBrowser.Url = New System.Uri("", System.UriKind.Relative)
        Me.POLWebBrowser.WebBrowserShortcutsEnabled = False
        '
        'PictViewForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(708, 661)
        Me.Controls.Add(Me.POLWebBrowser)
        Me.Controls.Add(Me.StatusBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PictViewForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Oblique Imagery for ArcGIS Desktop"
        CType(Me.StatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
