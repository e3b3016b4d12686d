''' <summary>
''' Checks the plug-in's wiring without starting the host: the toolbar's item list with and without
''' a Library registry value, PictViewForm's page callbacks reaching its status bar and shared
''' events, and the terms dialog recording the accepted version. Registry keys, shared handlers and
''' files are set up inside each test and removed in a Finally block or at its end, since every test
''' shares the one profile and they run one after another.
''' </summary>
<Collection("Profile")>
Public Class BuildTests

    ''' <summary>
    ''' Reads each slot through GetItemInfo into a fresh ToolbarItem and strips the common ID
    ''' prefix, appending "|" where Group is set, so a grouped PanTool entry becomes "PanTool|".
    ''' </summary>
    Private Shared Function ItemIds(ByVal toolbar As CustToolbar) As List(Of String)
        Dim ids As New List(Of String)
        For pos As Integer = 0 To toolbar.ItemCount - 1
            Dim item As New ArcMap.ArcMapApplication.ToolbarItem()
            toolbar.GetItemInfo(pos, item)
            ids.Add(item.ID.Substring("NavigatorForArcGISDesktop_NAV.".Length) & If(item.Group, "|", ""))
        Next
        Return ids
    End Function

    <Fact>
    Public Sub ToolbarHas17ItemsAndTheHelpToolOnlyWithTheTranslationLibrary()
        Dim expected As String() = {"Settings", "CoordTool", "PanTool|", "DistanceTool", "HeightTool", "AreaTool", "ElevationTool", "LocationTool", "BearingTool", "ExtractTool|", "SaveOrthoImageTool", "AddDataTool", "IdentifyTool", "SearchAddressTool", "ClearAnnoTool", "LogOutTool", "FeedbackTool|"}
        Assert.Equal(expected, ItemIds(New CustToolbar()))

        ' Pointing Library at this assembly's own file is what adds the extra item; the key is
        ' deleted in Finally so later tests start without it.
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Jallenex\ESRI")
        key.SetValue("Library", GetType(CustToolbar).Assembly.Location)
        key.Close()
        Try
            Dim ids As List(Of String) = ItemIds(New CustToolbar())
            ' A count of 18 with HelpTool at index 17 means the help item comes after all 17 base
            ' items.
            Assert.Equal(18, ids.Count)
            Assert.Equal("HelpTool", ids(17))
            ' Building the toolbar with the library set also leaves an empty License value in the
            ' same key.
            Assert.Equal("", Registry.CurrentUser.OpenSubKey("Software\Jallenex\ESRI").GetValue("License"))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("Software\Jallenex\ESRI")
        End Try
    End Sub

    <Fact>
    Public Sub PageCallbacksReachTheStatusBarAndTheSharedEvents()
        Dim form As New PictViewForm()
        Dim page As IPOLOnlineDW = form
        ' The form is driven through IPOLOnlineDW, as the page calls it; InfoEvent's two strings
        ' land in status panels 0 and 1.
        page.InfoEvent("Loaded", "img_042.jpg")
        Dim status As StatusBar = form.Controls.Find("StatusBar", True)(0)
        Assert.Equal("Loaded", status.Panels(0).Text)
        Assert.Equal("img_042.jpg", status.Panels(1).Text)

        Dim location As ESRI.ArcGIS.Geometry.Point = Nothing
        ' LocationEvent and ExportImage are Shared, so the handlers are removed in Finally;
        ' otherwise they would outlive this form and fire in later tests.
        Dim onLocation As PictViewForm.LocationEventEventHandler = Sub(sender, e) location = e
        AddHandler PictViewForm.LocationEvent, onLocation
        Dim exported As String = Nothing
        Dim onExport As PictViewForm.ExportImageEventHandler = Sub(url, name) exported = url & " " & name
        AddHandler PictViewForm.ExportImage, onExport
        Try
            ' The page passes coordinates as strings: "12.5" and "-3" must arrive as X 12.5 and Y
            ' -3.0.
            page.ImageNavLocationEvent("12.5", "-3")
            page.ExtraxtedImageNameEvent("http://img/1", "shot1")
        Finally
            RemoveHandler PictViewForm.LocationEvent, onLocation
            RemoveHandler PictViewForm.ExportImage, onExport
        End Try
        Assert.Equal(12.5, location.X)
        Assert.Equal(-3.0, location.Y)
        Assert.Equal("http://img/1 shot1", exported)
        ' Besides raising ExportImage, the callback keeps the image name on the form.
        Assert.Equal("shot1", form.imageName)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AcceptingTheTermsRecordsTheVersion()
        Dim agreed As String = Path.Combine(Profile.Folder, "NAVAgree.txt")
        Using terms As New JallenexTermsForm()
            Profile.ClickButton(terms, "OK_Button")
            Assert.Equal(1, terms.accept)
        End Using
        ' The file is deleted afterwards so the next test starts without a recorded agreement.
        Assert.Equal("10.0.3.8", File.ReadAllText(agreed).Trim())
        File.Delete(agreed)
    End Sub
End Class
