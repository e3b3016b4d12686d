Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.SystemUI

<Collection("Profile")>
Public Class StartTests

    <Fact>
    Public Sub ToolbarLeavesOffUnknownIdsAndFollowsTheExtensionState()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Dim names As New List(Of String)
        For Each item As ArcMap.ArcMapApplication.ToolbarItem In app.ToolbarItems
            names.Add(item.Command.GetType().Name)
            Assert.True(item.Command.Enabled)
            ' Each tool's ClearAllTools, run while the toolbar is created, leaves every tool unpressed.
            Assert.False(item.Command.Checked)
        Next
        Assert.Equal({"Settings", "PanTool", "DistanceTool", "HeightTool", "AreaTool", "ElevationTool", "LocationTool", "BearingTool", "ExtractTool", "SaveOrthoImageTool", "IdentifyTool", "SearchAddressTool", "ClearAnnoTool", "LogOutTool", "FeedBackTool"}, names)
        app.SetExtensionEnabled(False)
        For Each item As ArcMap.ArcMapApplication.ToolbarItem In app.ToolbarItems
            Assert.False(item.Command.Enabled)
        Next
        app.Shutdown()
    End Sub

    <Fact>
    Public Sub ExtensionDropsStaleImageLayersAndCountsDownPxiFiles()
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim ocx As String = Path.Combine(root, "OCX", "PXI")
        Dim nav As String = Path.Combine(root, "NAV", "PXI")
        Directory.CreateDirectory(ocx)
        Directory.CreateDirectory(nav)
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Try
            Dim map As IMap = app.MxDocument.FocusMap
            File.WriteAllText(Path.Combine(ocx, "kept.pxi"), "")
            map.AddLayer(New DatasetLayer(Path.Combine(ocx, "kept.pxi")))
            map.AddLayer(New DatasetLayer(Path.Combine(ocx, "gone.pxi")))
            app.OpenDocument(Path.Combine(root, "project.mxd"))
            Assert.Equal(1, map.LayerCount)
            Assert.Equal("kept", map.Layer(0).Name)

            Dim three As String = Path.Combine(nav, "three.pxi")
            Dim one As String = Path.Combine(nav, "one.pxi")
            File.WriteAllText(three, "NAV|a|b|c|3" & vbCrLf)
            File.WriteAllText(one, "NAV|a|b|c|1" & vbCrLf)
            map.AddLayer(New DatasetLayer(three))
            map.AddLayer(New DatasetLayer(one))
            map.DeleteLayer(map.Layer(1))
            map.DeleteLayer(map.Layer(1))
            Assert.Equal("NAV|a|b|c|2", File.ReadAllText(three).Trim())
            Assert.False(File.Exists(one))
        Finally
            app.Shutdown()
            Directory.Delete(root, True)
        End Try
    End Sub

    Private Shared Function OpenSettingsDialogs() As List(Of Form)
        Dim dialogs As New List(Of Form)
        For Each form As Form In Application.OpenForms
            If TypeOf form Is SettingsForm AndAlso form.Visible Then dialogs.Add(form)
        Next
        Return dialogs
    End Function

    <Fact>
    Public Sub SettingsCommandReusesItsDialogUntilSettingsChange()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Dim settings As ICommand = app.ToolbarItems(0).Command
        app.Click(settings)
        app.Click(settings)
        Dim first As Form = Assert.Single(OpenSettingsDialogs())
        Profile.ClickButton(first, "CancelBtn")
        app.Click(settings)
        Dim second As Form = Assert.Single(OpenSettingsDialogs())
        Assert.NotSame(first, second)
        second.Close()
        app.Shutdown()
    End Sub

    <Fact>
    Public Sub ViewerWindowFollowsTheDocumentAndStopsTheMetricsOnDestroy()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Dim window As DockWinVBNet = app.DockWindowDef
        Assert.Equal("Jallenex for ArcGIS Desktop", window.Caption)
        Assert.False(window.m_ShuttingDown)
        Dim viewer As PictViewForm = window.UserData
        viewer.AddMetrics("ImageCount")
        Dim trace As New StringWriter()
        Dim listener As New TextWriterTraceListener(trace)
        Diagnostics.Trace.Listeners.Add(listener)
        Try
            app.Shutdown()
        Finally
            Diagnostics.Trace.Listeners.Remove(listener)
        End Try
        Assert.Contains("DockWin MapsClosed", trace.ToString())
        Assert.Contains("Metrics: ImageCount = 1", trace.ToString())
    End Sub

    <Fact>
    Public Sub LogOutIsAnnouncedBeforeTheViewerIsReached()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Dim loggedOut As Boolean
        Dim onLoggedOut As LogOutTool.LoggedOutEventHandler = Sub(sender, e) loggedOut = True
        AddHandler LogOutTool.LoggedOut, onLoggedOut
        Try
            app.Click(app.ToolbarItems.Find(Function(item) TypeOf item.Command Is LogOutTool).Command)
        Finally
            RemoveHandler LogOutTool.LoggedOut, onLoggedOut
        End Try
        Assert.True(loggedOut)
        app.Shutdown()
    End Sub

    <Fact>
    Public Sub FeedbackOpensTheFeedbackForm()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        app.Click(app.ToolbarItems.Find(Function(item) TypeOf item.Command Is FeedBackTool).Command)
        Dim feedback As Form = Nothing
        For Each form As Form In Application.OpenForms
            If TypeOf form Is FeedbackForm AndAlso form.Visible Then feedback = form
        Next
        Assert.NotNull(feedback)
        feedback.Close()
        app.Shutdown()
    End Sub
End Class
