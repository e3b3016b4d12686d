Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.SystemUI

''' <summary>
''' Starts the host application object on the plug-in's assembly and drives it as the host would:
''' listing toolbar commands, clicking them, opening a document, removing layers and shutting down.
''' Most tests end with Shutdown, so each one starts a fresh application object.
''' </summary>
<Collection("Profile")>
Public Class StartTests

    <Fact>
    Public Sub ToolbarLeavesOffUnknownIdsAndFollowsTheExtensionState()
        ' Starting with the extension enabled makes every command report Enabled.
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Dim names As New List(Of String)
        For Each item As ArcMap.ArcMapApplication.ToolbarItem In app.ToolbarItems
            names.Add(item.Command.GetType().Name)
            Assert.True(item.Command.Enabled)
            ' Each tool's ClearAllTools, run while the toolbar is created, leaves every tool unpressed.
            Assert.False(item.Command.Checked)
        Next
        ' CoordTool and AddDataTool, two of the toolbar's 17 IDs, have no command here and are
        ' left off, leaving 15 class names in toolbar order.
        Assert.Equal({"Settings", "PanTool", "DistanceTool", "HeightTool", "AreaTool", "ElevationTool", "LocationTool", "BearingTool", "ExtractTool", "SaveOrthoImageTool", "IdentifyTool", "SearchAddressTool", "ClearAnnoTool", "LogOutTool", "FeedBackTool"}, names)
        ' Turning the extension off must disable every command without a restart.
        app.SetExtensionEnabled(False)
        For Each item As ArcMap.ArcMapApplication.ToolbarItem In app.ToolbarItems
            Assert.False(item.Command.Enabled)
        Next
        app.Shutdown()
    End Sub

    <Fact>
    Public Sub ExtensionDropsStaleImageLayersAndCountsDownPxiFiles()
        ' A random temporary root holds OCX\PXI and NAV\PXI folders and is deleted with everything
        ' in it in Finally.
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim ocx As String = Path.Combine(root, "OCX", "PXI")
        Dim nav As String = Path.Combine(root, "NAV", "PXI")
        Directory.CreateDirectory(ocx)
        Directory.CreateDirectory(nav)
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        Try
            ' Both layers point at .pxi files under OCX\PXI, but only kept.pxi exists; opening a
            ' document drops the layer whose file is missing, leaving one layer named after its
            ' file without the extension.
            Dim map As IMap = app.MxDocument.FocusMap
            File.WriteAllText(Path.Combine(ocx, "kept.pxi"), "")
            map.AddLayer(New DatasetLayer(Path.Combine(ocx, "kept.pxi")))
            map.AddLayer(New DatasetLayer(Path.Combine(ocx, "gone.pxi")))
            app.OpenDocument(Path.Combine(root, "project.mxd"))
            Assert.Equal(1, map.LayerCount)
            Assert.Equal("kept", map.Layer(0).Name)

            ' Each NAV file holds one pipe-separated line ending in a count. Layers are now kept,
            ' three, one, so deleting Layer(1) twice removes three and then one: three's count
            ' drops from 3 to 2 and the file is rewritten, while one's count of 1 makes its file
            ' go away.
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

    ''' <summary>
    ''' Collects visible SettingsForm instances, so Assert.Single can prove that exactly one dialog
    ''' is open.
    ''' </summary>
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
        ' A second click while the dialog is open reuses it rather than opening another.
        app.Click(settings)
        app.Click(settings)
        Dim first As Form = Assert.Single(OpenSettingsDialogs())
        ' After Cancel, the next click must build a new dialog, so second is a different object
        ' from first.
        Profile.ClickButton(first, "CancelBtn")
        app.Click(settings)
        Dim second As Form = Assert.Single(OpenSettingsDialogs())
        Assert.NotSame(first, second)
        ' The dialog is closed explicitly so it does not stay among the open forms for later
        ' tests.
        second.Close()
        app.Shutdown()
    End Sub

    <Fact>
    Public Sub ViewerWindowFollowsTheDocumentAndStopsTheMetricsOnDestroy()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        ' The dock window the host created holds the viewer as its UserData.
        Dim window As DockWinVBNet = app.DockWindowDef
        Assert.Equal("Jallenex for ArcGIS Desktop", window.Caption)
        Assert.False(window.m_ShuttingDown)
        Dim viewer As PictViewForm = window.UserData
        ' One metric is counted so that shutdown must trace the counter stopping at ImageCount =
        ' 1.
        viewer.AddMetrics("ImageCount")
        ' Shutdown runs inside Traced, so both the window's maps-closed message and the metrics
        ' stop are captured.
        Dim trace As String = Profile.Traced(AddressOf app.Shutdown)
        Assert.Contains("DockWin MapsClosed", trace)
        Assert.Contains("Metrics: ImageCount = 1", trace)
    End Sub

    Private Shared Function Tool(ByVal app As ArcMap.ArcMapApplication, ByVal name As String) As ICommand
        ' Matches on the command's class name, spelt as the class is, e.g. "FeedBackTool" with a
        ' capital B.
        Return app.ToolbarItems.Find(Function(item) item.Command.GetType().Name = name).Command
    End Function

    ''' <summary>The toolbar's pressed tools, as ArcMap polls them.</summary>
    Private Shared Function PressedTools(ByVal app As ArcMap.ArcMapApplication) As String
        ' Reads Checked on every command at call time, so the result is what the tools report now,
        ' in toolbar order and separated by spaces.
        Dim names As New List(Of String)
        For Each item As ArcMap.ArcMapApplication.ToolbarItem In app.ToolbarItems
            If item.Command.Checked Then names.Add(item.Command.GetType().Name)
        Next
        Return String.Join(" ", names)
    End Function

    ''' <summary>With Pan pressed, a click on the tool sends its script to the viewer's page and leaves these tools pressed.</summary>
    <Theory>
    <InlineData("PanTool", "setTool(""PanTool"")", "PanTool")>
    <InlineData("DistanceTool", "setTool(""DistanceTool"")", "DistanceTool")>
    <InlineData("HeightTool", "setTool(""HeightTool"")", "HeightTool")>
    <InlineData("AreaTool", "setTool(""AreaTool"")", "AreaTool")>
    <InlineData("ElevationTool", "setTool(""ElevationTool"")", "ElevationTool")>
    <InlineData("LocationTool", "setTool(""LocationTool"")", "LocationTool")>
    <InlineData("BearingTool", "setTool(""BearingTool"")", "BearingTool")>
    <InlineData("ExtractTool", "setTool(""ExtractTool"")", "ExtractTool")>
    <InlineData("IdentifyTool", "setTool(""QueryTool"")", "IdentifyTool")>
    <InlineData("SaveOrthoImageTool", "setTool(""SaveImageTool"")", "PanTool")>
    <InlineData("SearchAddressTool", "setTool(""SearchTool"")", "")>
    <InlineData("ClearAnnoTool", "clearToolAnnotations()", "PanTool")>
    Public Sub ViewerToolClickSendsItsScriptAndPressesAsItSays(ByVal name As String, ByVal script As String, ByVal pressed As String)
        ' Pan is pressed first, so each row shows what a click does while another tool is pressed:
        ' most tools take over, SaveOrthoImageTool and ClearAnnoTool send their script but leave
        ' Pan pressed, and SearchAddressTool leaves nothing pressed. Some script names differ from
        ' the class names, e.g. IdentifyTool sends QueryTool.
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        app.Click(Tool(app, "PanTool"))
        ' Only the second click is traced, so sent holds exactly one script line.
        Dim sent As String = Profile.Traced(Sub() app.Click(Tool(app, name)))
        Assert.Equal("WebBrowser script: eval ('" & script & "');", sent.Trim())
        Assert.Equal(pressed, PressedTools(app))
        app.Shutdown()
    End Sub

    ''' <summary>A tool that ArcMap creates on its own, as when it is added to a toolbar, shows unpressed.</summary>
    <Theory>
    <InlineData(AreaTool.ClassId)>
    <InlineData(BearingTool.ClassId)>
    <InlineData(DistanceTool.ClassId)>
    <InlineData(ElevationTool.ClassId)>
    <InlineData(HeightTool.ClassId)>
    <InlineData(LocationTool.ClassId)>
    <InlineData(ExtractTool.ClassId)>
    <InlineData(IdentifyTool.ClassId)>
    Public Sub ToolCreatedOnItsOwnStartsUnpressed(ByVal classId As String)
        ' The application is created but not started, so Find builds the tool from its class ID
        ' alone, without the toolbar's ClearAllTools pass; it must still report unpressed.
        Dim app As New ArcMap.ArcMapApplication(GetType(Extention).Assembly)
        Assert.False(app.Find(New ESRI.ArcGIS.esriSystem.UIDClass With {.Value = "{" & classId & "}"}).Command.Checked)
    End Sub

    <Fact>
    Public Sub LogOutIsAnnouncedThenSentToTheViewerAndReleasesTheTools()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        ' Pan is pressed first so the logout can be seen releasing it.
        app.Click(Tool(app, "PanTool"))
        ' The handler writes to Trace as well, so the captured text shows LoggedOut raised before
        ' the logOut script is sent.
        Dim onLoggedOut As LogOutTool.LoggedOutEventHandler = Sub(sender, e) Diagnostics.Trace.WriteLine("LoggedOut")
        AddHandler LogOutTool.LoggedOut, onLoggedOut
        Dim sent As String
        Try
            sent = Profile.Traced(Sub() app.Click(Tool(app, "LogOutTool")))
        Finally
            RemoveHandler LogOutTool.LoggedOut, onLoggedOut
        End Try
        Assert.Equal("LoggedOut" & Environment.NewLine & "WebBrowser script: eval ('logOut(True)');", sent.Trim())
        ' After logout no command reports Checked.
        Assert.Equal("", PressedTools(app))
        app.Shutdown()
    End Sub

    <Fact>
    Public Sub FeedbackOpensTheFeedbackForm()
        Dim app As ArcMap.ArcMapApplication = Profile.StartArcMap(True)
        app.Click(Tool(app, "FeedBackTool"))
        Dim feedback As Form = Nothing
        For Each form As Form In Application.OpenForms
            If TypeOf form Is FeedbackForm AndAlso form.Visible Then feedback = form
        Next
        ' The form must be found visible among the open forms, then closed before shutdown so it
        ' does not linger into later tests.
        Assert.NotNull(feedback)
        feedback.Close()
        app.Shutdown()
    End Sub
End Class
