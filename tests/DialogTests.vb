''' <summary>
''' Drives the plug-in's dialogs and PictViewForm through their buttons and page interface, checking
''' what each click or call leaves behind. Profile.ClickButton shows a form before clicking, and a
''' dialog opened by a click is found again through Application.OpenForms. Scripts sent to the
''' viewer's page end up in the blank browser document, whose InvokeScript writes each one through
''' Trace, so Profile.Traced returns them as text. Shared events are subscribed only inside Try
''' blocks and removed in Finally, so a failing step leaves no handler behind for later tests.
''' </summary>
<Collection("Profile")>
Public Class DialogTests

    ''' <summary>
    ''' Returns the first visible open form of type T, or Nothing; hidden forms of the same type are
    ''' skipped.
    ''' </summary>
    Private Shared Function OpenForm(Of T As Form)() As T
        For Each form As Form In Application.OpenForms
            If TypeOf form Is T AndAlso form.Visible Then Return CType(form, T)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub DecliningTheTermsAsksAndYesClosesTheTerms()
        Dim terms As New JallenexTermsForm()
        ' Declining opens a confirmation rather than closing the terms; answering No disposes only
        ' the confirmation, leaving the terms form open for another try.
        Profile.ClickButton(terms, "NotAcceptBtn")
        Dim confirm As AgreeTermsConfirmForm = OpenForm(Of AgreeTermsConfirmForm)()
        Profile.ClickButton(confirm, "NoButton")
        Assert.True(confirm.IsDisposed)
        Assert.False(terms.IsDisposed)

        ' On the second decline, Yes raises the shared TermsClose event and disposes the terms
        ' form, which records 2 in accept, where accepting records 1.
        Profile.ClickButton(terms, "NotAcceptBtn")
        Dim closed As Boolean
        Dim onClose As AgreeTermsConfirmForm.TermsCloseEventHandler = Sub(sender, e) closed = True
        AddHandler AgreeTermsConfirmForm.TermsClose, onClose
        Try
            ' The form is looked up again because the first confirmation was disposed and each
            ' decline opens a new one.
            Profile.ClickButton(OpenForm(Of AgreeTermsConfirmForm)(), "YesButton")
        Finally
            RemoveHandler AgreeTermsConfirmForm.TermsClose, onClose
        End Try
        Assert.True(closed)
        Assert.True(terms.IsDisposed)
        Assert.Equal(2, terms.accept)
    End Sub

    <Fact>
    Public Sub MessageBoxOkClosesWithOk()
        Dim box As New CustomMessageBox()
        Profile.ClickButton(box, "OK_Button")
        ' OK sets the result and hides the box; the test checks Visible, not IsDisposed.
        Assert.Equal(DialogResult.OK, box.DialogResult)
        Assert.False(box.Visible)
    End Sub

    <Fact>
    Public Sub ProgressFollowsTheValueWithinTheBarsRange()
        Using progress As New ProgressDlg()
            ' The value goes straight into ProgressBar1, so 40 reads back as 40, while 101 lies
            ' outside the bar's default range of 0 to 100 and the bar's own
            ' ArgumentOutOfRangeException comes through ShowProgress.
            progress.ShowProgress(40)
            Assert.Equal(40, CType(progress.Controls.Find("ProgressBar1", True)(0), ProgressBar).Value)
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() progress.ShowProgress(101))
        End Using
    End Sub

    <Fact>
    Public Sub ViewerCountsActionsUnlessOptedOutAndNeverFailsOnTheCounter()
        Dim viewer As New PictViewForm()
        ' Two counted calls, then one made while m_optOutMetrics is True that is not counted, so
        ' stopping the counter traces 2, not 3.
        viewer.AddMetrics("ImageCount")
        viewer.AddMetrics("ImageCount")
        viewer.m_optOutMetrics = True
        viewer.AddMetrics("ImageCount")
        Assert.Contains("Metrics: ImageCount = 2", Profile.Traced(AddressOf viewer.m_Metrics.Stop))
        viewer.m_optOutMetrics = False
        ' With the counter set to Nothing, AddMetrics has to return without throwing; the test
        ' passes as long as nothing escapes.
        viewer.m_Metrics = Nothing
        viewer.AddMetrics("ImageCount")
        viewer.Dispose()
    End Sub

    <Fact>
    Public Sub ViewerSearchGoesToXYAndCountsAndTheCompassFollowsTheSetting()
        Dim viewer As New PictViewForm()
        viewer.Show()
        ' SearchAndLoad takes latitude then longitude, but the script gets X then Y, so (40.25,
        ' -75.5) becomes gotoLocationXY(-75.5,40.25); SetCompass reads the shared
        ' SettingsForm.ShowCompass on each call and sends showCompass or hideCompass to match.
        Dim sent As String = Profile.Traced(Sub()
                                                viewer.SearchAndLoad(40.25, -75.5, 0)
                                                SettingsForm.ShowCompass = True
                                                viewer.SetCompass()
                                                SettingsForm.ShowCompass = False
                                                viewer.SetCompass()
                                            End Sub)
        ' Each script reaches the document wrapped as eval ('...'); and the three lines must
        ' appear in call order.
        Assert.Equal(String.Join(Environment.NewLine, "WebBrowser script: eval ('gotoLocationXY(-75.5,40.25)');", "WebBrowser script: eval ('showCompass()');", "WebBrowser script: eval ('hideCompass()');"), sent.Trim())
        ' The search also counts one ImageCount metric.
        Assert.Contains("Metrics: ImageCount = 1", Profile.Traced(AddressOf viewer.m_Metrics.Stop))
        viewer.Close()
    End Sub

    <Fact>
    Public Sub ViewerPassesPageCallsOnThroughItsSharedEvents()
        Dim viewer As New PictViewForm()
        Dim page As IPOLOnlineDW = viewer
        ' GetTileServersArr hands the page the m_TileServer string unchanged, commas included.
        viewer.m_TileServer = "tiles.example/a,tiles.example/b"
        Assert.Equal("tiles.example/a,tiles.example/b", page.GetTileServersArr())

        ' Each handler appends a tag to heard, so the final list checks both that every event
        ' fired and the order the calls were made in.
        Dim heard As New List(Of String)
        Dim onView As PictViewForm.HaveViewPolygonEventHandler = Sub() heard.Add("view")
        Dim onShot As PictViewForm.HaveShotPolygonEventHandler = Sub() heard.Add("shot")
        Dim onQuery As PictViewForm.GisQueryEventEventHandler = Sub(sender, poly) heard.Add("query " & poly)
        Dim onLoaded As PictViewForm.ImageLoadedEventEventHandler = Sub() heard.Add("loaded")
        Dim onRotate As PictViewForm.RotateMapEventEventHandler = Sub() heard.Add("rotate")
        Dim onMark As PictViewForm.MarkViewPolygonEventHandler = Sub() heard.Add("mark")
        Dim onUpdated As PictViewForm.ViewUpdatedEventEventHandler = Sub() heard.Add("updated")
        Dim onAddImage As PictViewForm.EnableAddImageEventHandler = Sub(flag) heard.Add("add " & flag)
        Dim onInit As PictViewForm.LoginPageInitEventEventHandler = Sub() heard.Add("init")
        Dim onSubmit As PictViewForm.LoginPageSubmitEventEventHandler = Sub(user, pass, remember) heard.Add("submit " & user & " " & pass & " " & remember)
        ' X and Y are multiplied by 100 so they print as whole numbers in any culture: 12.5 and
        ' -7.25 give 1250 and -725.
        Dim onLocation As PictViewForm.LocationEventEventHandler = Sub(sender, point) heard.Add("location " & (point.X * 100) & " " & (point.Y * 100))
        AddHandler PictViewForm.HaveViewPolygon, onView
        AddHandler PictViewForm.HaveShotPolygon, onShot
        AddHandler PictViewForm.GisQueryEvent, onQuery
        AddHandler PictViewForm.ImageLoadedEvent, onLoaded
        AddHandler PictViewForm.RotateMapEvent, onRotate
        AddHandler PictViewForm.MarkViewPolygon, onMark
        AddHandler PictViewForm.ViewUpdatedEvent, onUpdated
        AddHandler PictViewForm.EnableAddImage, onAddImage
        AddHandler PictViewForm.LoginPageInitEvent, onInit
        AddHandler PictViewForm.LoginPageSubmitEvent, onSubmit
        AddHandler PictViewForm.LocationEvent, onLocation
        ' The culture is saved here and restored in Finally, because the last call runs under
        ' de-DE.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' These two are called on the form directly; the rest go through the page interface.
            viewer.OnHaveViewPolygon()
            viewer.OnHaveShotPolygon()
            page.ImageNavGisQueryEvent("POLYGON((0 0,1 0,1 1))")
            page.ImageNavImageLoadedEvent()
            page.ImageNavRotateMap()
            page.ImageNavMarkViewPolygon()
            page.ImageNavViewUpdated()
            ' Flags pass through as the page wrote them: "true" and "TRUE" reach the handlers
            ' unchanged.
            page.EnableAddImageButton("true")
            page.LoginPageInit()
            page.LoginPageSubmit("ana", "secret", "TRUE")
            ' The page's numbers use a dot, also where the user's locale writes a comma.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            page.ImageNavLocationEvent("12.5", "-7.25")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            RemoveHandler PictViewForm.HaveViewPolygon, onView
            RemoveHandler PictViewForm.HaveShotPolygon, onShot
            RemoveHandler PictViewForm.GisQueryEvent, onQuery
            RemoveHandler PictViewForm.ImageLoadedEvent, onLoaded
            RemoveHandler PictViewForm.RotateMapEvent, onRotate
            RemoveHandler PictViewForm.MarkViewPolygon, onMark
            RemoveHandler PictViewForm.ViewUpdatedEvent, onUpdated
            RemoveHandler PictViewForm.EnableAddImage, onAddImage
            RemoveHandler PictViewForm.LoginPageInitEvent, onInit
            RemoveHandler PictViewForm.LoginPageSubmitEvent, onSubmit
            RemoveHandler PictViewForm.LocationEvent, onLocation
        End Try
        Assert.Equal({"view", "shot", "query POLYGON((0 0,1 0,1 1))", "loaded", "rotate", "mark", "updated", "add true", "init", "submit ana secret TRUE", "location 1250 -725"}, heard)
        viewer.Dispose()
    End Sub
End Class
