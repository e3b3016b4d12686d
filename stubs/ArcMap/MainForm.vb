' Stand-in for ArcMap's main window: File and Layers menus, the plug-in's toolbar, the layer list,
' an Extensions checkbox and the docked viewer window. Nothing of ArcMap's own is drawn.
Imports System.Reflection

Public Class MainForm
    Inherits Form

    Private ReadOnly m_app As ArcMapApplication
    Private ReadOnly m_toolStrip As New ToolStrip()
    Private ReadOnly m_layers As New ListBox() With {.Dock = DockStyle.Fill}
    Private ReadOnly m_extensionCheck As New CheckBox() With {.Text = "Jallenex extension enabled", .Checked = True, .AutoSize = True, .Dock = DockStyle.Bottom}
    Private ReadOnly m_buttons As New Dictionary(Of ToolStripButton, ICommand)
    Private ReadOnly m_poll As New Timer() With {.Interval = 250}

    ''' <summary>
    ''' ArcMap is a native program, so the plug-in finds no managed entry assembly (My.Application.Info
    ''' then describes the plug-in itself): the host runs in an application domain of its own.
    ''' </summary>
    Public Shared Sub Main()
        AppDomain.CreateDomain("ArcMap", Nothing, AppDomain.CurrentDomain.SetupInformation).DoCallBack(AddressOf Run)
    End Sub

    Private Shared Sub Run()
        Trace.Listeners.Add(New ConsoleTraceListener())
        Application.EnableVisualStyles()
        Application.Run(New MainForm(Assembly.Load("NavigatorForArcGISDesktop_NAV")))
    End Sub

    Public Sub New(ByVal plugin As Assembly)
        m_app = New ArcMapApplication(plugin)
        AddHandler m_app.PluginError, Sub(ex) MessageBox.Show(ex.ToString(), "ArcMap: plug-in error")
        Size = New Size(1100, 750)

        Dim menu As New MenuStrip()
        Dim fileMenu As New ToolStripMenuItem("&File")
        fileMenu.DropDownItems.Add("&New", Nothing, Sub() m_app.NewDocument())
        fileMenu.DropDownItems.Add("&Open...", Nothing, AddressOf OpenClicked)
        fileMenu.DropDownItems.Add("&Close", Nothing, Sub() m_app.CloseDocument())
        fileMenu.DropDownItems.Add("E&xit", Nothing, Sub() Close())
        Dim layerMenu As New ToolStripMenuItem("&Layers")
        layerMenu.DropDownItems.Add("&Add layer...", Nothing, AddressOf AddLayerClicked)
        layerMenu.DropDownItems.Add("&Remove layer", Nothing, AddressOf RemoveLayerClicked)
        menu.Items.AddRange(New ToolStripItem() {fileMenu, layerMenu})

        Dim viewerPanel As New Panel() With {.Dock = DockStyle.Right, .Width = 720}
        Dim tocPanel As New Panel() With {.Dock = DockStyle.Fill}
        tocPanel.Controls.Add(m_layers)
        tocPanel.Controls.Add(New Label() With {.Text = "Layers", .Dock = DockStyle.Top})
        tocPanel.Controls.Add(m_extensionCheck)
        Controls.Add(tocPanel)
        Controls.Add(viewerPanel)
        Controls.Add(m_toolStrip)
        Controls.Add(menu)
        MainMenuStrip = menu

        m_app.Start(m_extensionCheck.Checked)
        Dim config As IExtensionConfig = CType(m_app.Extension, IExtensionConfig)
        Dim about As New ToolTip()
        about.SetToolTip(m_extensionCheck, m_app.Extension.Name & vbCrLf & config.ProductName & vbCrLf & config.Description)
        AddHandler m_extensionCheck.CheckedChanged, Sub() m_app.SetExtensionEnabled(m_extensionCheck.Checked)

        Dim viewer As Form = TryCast(m_app.DockWindowDef.UserData, Form)
        If viewer IsNot Nothing Then
            viewer.TopLevel = False
            viewer.FormBorderStyle = FormBorderStyle.None
            viewer.Dock = DockStyle.Fill
            viewerPanel.Controls.Add(viewer)
            viewerPanel.Controls.Add(New Label() With {.Text = m_app.DockWindowDef.Caption, .Dock = DockStyle.Top})
            viewer.Show()
        End If

        m_toolStrip.Items.Add(New ToolStripLabel(m_app.ToolBar.Caption))
        For Each item As ArcMapApplication.ToolbarItem In m_app.ToolbarItems
            If item.Group Then m_toolStrip.Items.Add(New ToolStripSeparator())
            Dim command As ICommand = item.Command
            Dim button As New ToolStripButton(command.Caption, command.Bitmap, Sub() ClickCommand(command))
            button.ToolTipText = command.Tooltip
            button.DisplayStyle = If(command.Bitmap Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.Image)
            m_buttons(button) = command
            m_toolStrip.Items.Add(button)
        Next
        AddHandler m_poll.Tick, AddressOf PollCommands
        m_poll.Start()
        RefreshView()
    End Sub

    ''' <summary>Polls each command's Enabled and Checked, as ArcMap does.</summary>
    Private Sub PollCommands(ByVal sender As Object, ByVal e As EventArgs)
        For Each pair As KeyValuePair(Of ToolStripButton, ICommand) In m_buttons
            pair.Key.Enabled = pair.Value.Enabled
            pair.Key.Checked = pair.Value.Checked
        Next
    End Sub

    Private Sub ClickCommand(ByVal command As ICommand)
        m_app.Click(command)
        RefreshView()
    End Sub

    Private Sub RefreshView()
        Text = m_app.MxDocument.Title & " - ArcMap (stand-in)"
        m_layers.Items.Clear()
        For i As Integer = 0 To m_app.MxDocument.FocusMap.LayerCount - 1
            m_layers.Items.Add(New LayerEntry(m_app.MxDocument.FocusMap.Layer(i)))
        Next
    End Sub

    Private Class LayerEntry
        Public ReadOnly Layer As ILayer
        Public Sub New(ByVal layer As ILayer)
            Me.Layer = layer
        End Sub
        Public Overrides Function ToString() As String
            Dim dataset As ESRI.ArcGIS.Geodatabase.IDataset = CType(Layer, ESRI.ArcGIS.Geodatabase.IDataset)
            Return Layer.Name & "  (" & IO.Path.Combine(dataset.Workspace.PathName, dataset.BrowseName) & ")"
        End Function
    End Class

    Private Sub OpenClicked(ByVal sender As Object, ByVal e As EventArgs)
        Using dialog As New OpenFileDialog() With {.Title = "Open document"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then m_app.OpenDocument(dialog.FileName)
        End Using
        RefreshView()
    End Sub

    Private Sub AddLayerClicked(ByVal sender As Object, ByVal e As EventArgs)
        Using dialog As New OpenFileDialog() With {.Title = "Add layer"}
            ' Any chosen file becomes a layer without its contents being checked, whereas ArcMap's
            ' Add Data accepts only data it can read.
            If dialog.ShowDialog(Me) = DialogResult.OK Then m_app.MxDocument.FocusMap.AddLayer(New DatasetLayer(dialog.FileName))
        End Using
        RefreshView()
    End Sub

    Private Sub RemoveLayerClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim entry As LayerEntry = TryCast(m_layers.SelectedItem, LayerEntry)
        If entry IsNot Nothing Then m_app.Guard(Sub() m_app.MxDocument.FocusMap.DeleteLayer(entry.Layer))
        RefreshView()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        m_poll.Stop()
        m_app.Shutdown()
        MyBase.OnFormClosed(e)
    End Sub
End Class
