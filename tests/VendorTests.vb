Imports System.Net
Imports System.Threading

''' <summary>Each test starts the vendor server stand-in on a free loopback port and points the proxy at it.</summary>
<Collection("Profile")>
Public Class VendorTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary site folder; the server answers from its files and records
    ''' posts in posts.log there.
    ''' </summary>
    Private ReadOnly m_site As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_server As VendorServer.Server
    ''' <summary>
    ''' The previous default proxy is kept so Dispose can put it back.
    ''' </summary>
    Private ReadOnly m_proxy As IWebProxy = WebRequest.DefaultWebProxy
    ''' <summary>
    ''' The file SettingsForm saves to in the profile folder; Dispose deletes it after every test.
    ''' </summary>
    Private ReadOnly m_settingsFile As String = Path.Combine(Profile.Folder, "PictImgNavViewerSettings.txt")

    Public Sub New()
        Directory.CreateDirectory(m_site)
        ' Port 0 lets the server take a free port, read back through Port for the proxy address;
        ' Run blocks, so it goes on a background thread that will not keep the process alive.
        m_server = New VendorServer.Server(0, m_site)
        Dim serving As New Thread(AddressOf m_server.Run) With {.IsBackground = True}
        serving.Start()
        ' With every WebRequest routed through the local server, requests to any host name are
        ' answered from m_site.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & m_server.Port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose also runs after the tests that already stopped the server themselves.
        m_server.Stop()
        WebRequest.DefaultWebProxy = m_proxy
        Directory.Delete(m_site, True)
        File.Delete(m_settingsFile)
    End Sub

    Private Sub Serve(ByVal relativePath As String, ByVal content As String)
        ' Writes content at a path under the site folder, creating its folders, so the next
        ' request for that path gets it.
        Dim file As String = Path.Combine(m_site, relativePath)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, content)
    End Sub

    ''' <summary>A named control of the form, late-bound, as the designer made it.</summary>
    Private Shared Function Part(ByVal form As Form, ByVal name As String) As Object
        ' Returned as Object so properties such as Checked, SelectedIndex and Visible bind late;
        ' Find searches nested containers, and an unknown name fails on the (0) index.
        Return form.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub SettingsSurviveSaveAndLoadAndMoveFromTheOldPath()
        ' A first form sets every field and saves; a second form must read them all back after the
        ' file has moved to the older location.
        Dim first As New SettingsForm()
        Part(first, "DisplayCompassCkBx").Checked = True
        Part(first, "FeetRbtn").Checked = True
        Part(first, "SomeOverlapRB").Checked = True
        Part(first, "FileTypeCbBx").SelectedIndex = 2
        Part(first, "MajorDistanceTxtBx").Text = "250"
        Part(first, "MinorDistanceTxtBx").Text = "50"
        Part(first, "SyncDropDown").SelectedIndex = 5
        Part(first, "LicensePath").Text = "/opt/licence.plf"
        Part(first, "APIKeyTB").Text = "api-key-1"
        Part(first, "SecretKeyTB").Text = "secret-key-2"
        SettingsForm.UserPassword = "password-3"
        first.SavePictSettings()
        ' The two colour lines, major then minor, both hold the default #000000.
        Dim saved As String = File.ReadAllText(m_settingsFile)
        ' 7 is the length of "#000000": the first occurrence becomes #FF0000 for the major colour
        ' and the other #00FF00 for the minor, which load back as Red and Lime.
        Dim at As Integer = saved.IndexOf("#000000")
        saved = saved.Substring(0, at) & "#FF0000" & saved.Substring(at + 7).Replace("#000000", "#00FF00")
        File.WriteAllText(m_settingsFile, saved)
        ' The password and keys are not kept in plain text.
        Assert.DoesNotContain("api-key-1", saved)
        Assert.DoesNotContain("secret-key-2", saved)
        Assert.DoesNotContain("password-3", saved)
        ' Saving also sets UIMessages to "1" under the current user's key.
        Assert.Equal("1", Registry.CurrentUser.OpenSubKey("Software\Jallenex\ESRI").GetValue("UIMessages"))

        ' LocalApplicationData serves as the older location: a new SettingsForm must find the file
        ' there, read it and remove it, and the folder itself is removed only if this test created
        ' it.
        Dim oldFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim oldFolderExisted As Boolean = Directory.Exists(oldFolder)
        Dim oldFile As String = Path.Combine(oldFolder, "PictImgNavViewerSettings.txt")
        Directory.CreateDirectory(oldFolder)
        File.Move(m_settingsFile, oldFile)
        ' UserPassword is shared, so clearing it shows that the second form restores it from the
        ' file.
        SettingsForm.UserPassword = Nothing
        Dim second As New SettingsForm()
        Assert.Equal("password-3", SettingsForm.UserPassword)
        Assert.Equal("api-key-1", Part(second, "APIKeyTB").Text)
        Assert.Equal("secret-key-2", Part(second, "SecretKeyTB").Text)
        Assert.False(File.Exists(oldFile))
        If Not oldFolderExisted Then Directory.Delete(oldFolder)
        Assert.True(Part(second, "DisplayCompassCkBx").Checked)
        Assert.True(Part(second, "FeetRbtn").Checked)
        ' The unit label follows the Feet option on load.
        Assert.Equal("feet", Part(second, "MajorUnitLabel").Text)
        Assert.True(Part(second, "SomeOverlapRB").Checked)
        Assert.Equal(2, Part(second, "FileTypeCbBx").SelectedIndex)
        Assert.Equal("/opt/licence.plf", Part(second, "LicensePath").Text)
        Assert.Equal("250", Part(second, "MajorDistanceTxtBx").Text)
        Assert.Equal("50", Part(second, "MinorDistanceTxtBx").Text)
        Assert.Equal(Drawing.Color.Red.ToArgb(), Part(second, "MajorColorBtn").BackColor.ToArgb())
        Assert.Equal(Drawing.Color.Lime.ToArgb(), Part(second, "MinorColorBtn").BackColor.ToArgb())
        Assert.Equal(5, Part(second, "SyncDropDown").SelectedIndex)

        ' A change followed by Cancel must leave the file exactly as edited above.
        Part(second, "MetersRbtn").Checked = True
        Profile.ClickButton(second, "CancelBtn")
        Assert.Equal(saved, File.ReadAllText(m_settingsFile))
    End Sub

    ''' <summary>
    ''' Opens the update tab, clicks the check button and returns the response text, plus " +link"
    ''' when the download link is shown.
    ''' </summary>
    Private Function CheckForUpdates() As String
        Using settings As New SettingsForm()
            settings.Show()
            Part(settings, "TabControl1").SelectedTab = Part(settings, "UpdaterPage")
            Profile.ClickButton(settings, "CheckUpdaterBtn")
            Return Part(settings, "ResponseTx").Text.Trim() & If(Part(settings, "UpdateLink").Visible, " +link", "")
        End Using
    End Function

    <Fact>
    Public Sub UpdateCheckComparesTheServerVersion()
        Serve("Update/ArcMap101NAVVer.txt", "10.0.3.9,Viewer fixes")
        Assert.Equal("New version available 10.0.3.9,Viewer fixes +link", CheckForUpdates())
        Serve("Update/ArcMap101NAVVer.txt", "10.0.3.8,Viewer fixes")
        Assert.Equal("Current version is up to date", CheckForUpdates())
        Serve("Update/ArcMap101NAVVer.txt", "11.0.0.1,Next release")
        Assert.Equal("Major versions don't match", CheckForUpdates())
        m_server.Stop()
        Assert.Equal("Unable to connect to Server", CheckForUpdates())
    End Sub

    ''' <summary>
    ''' True only when the group box and both key fields are visible on the setup tab.
    ''' </summary>
    Private Shared Function KeyFieldsShown() As Boolean
        Using settings As New SettingsForm()
            settings.Show()
            Part(settings, "TabControl1").SelectedTab = Part(settings, "SetupPage")
            Return Part(settings, "KeyAuthGB").Visible AndAlso Part(settings, "APIKeyTB").Visible AndAlso Part(settings, "SecretKeyTB").Visible
        End Using
    End Function

    <Fact>
    Public Sub KeyedAuthenticationFieldsFollowTheServerFlag()
        ' With no flag file served the fields stay hidden; serving the flag text shows them on the
        ' next form.
        Assert.False(KeyFieldsShown())
        Serve("pami/ArcMap101KeyedAuth.txt", "enablekeyedauthentication")
        Assert.True(KeyFieldsShown())
    End Sub

    <Fact>
    Public Sub FeedbackIsPostedAsAFormAndTheDialogCloses()
        Dim feedback As New FeedbackForm()
        feedback.Show()
        Part(feedback, "GenFeedBackRB").Checked = True
        ' The ampersand posts as %26 and spaces as +, and the comment's line break shows as two
        ' plus signs, one for each of CR and LF.
        Part(feedback, "FBSummaryTxBx").Text = "Tiles & labels"
        Part(feedback, "FBCommentTx").Text = "Line one" & vbCrLf & "line two"
        Part(feedback, "FBEmailTx").Text = "ana@example.org"
        Part(feedback, "FBGoodRB").Checked = True
        Profile.ClickButton(feedback, "FBSendBn")
        Dim posted As String = File.ReadAllText(Path.Combine(m_site, "posts.log"))
        ' The general-feedback and good-rating options map to fixed codes, type=19 and
        ' feedback=4-Good.
        Assert.StartsWith("/shared/feedback/feedback.php project=10243&type=19&summary=Tiles+%26+labels&description=Line+one++line+two&feedback=4-Good&sysInfo=", posted)
        Assert.Contains("&organization=&version=10.0.3.8&user=ana%40example.org", posted)
        Assert.False(feedback.Visible)
    End Sub

    <Fact>
    Public Sub EasyHttpPostsUtf8AndPassesOnErrors()
        ' Non-ASCII text is posted as UTF-8 and comes back intact in posts.log, and the server's
        ' OK is returned as the result.
        Assert.Equal("OK", EasyHttp.Send("http://pol.vendor.example/post", "city=Zürich", EasyHttp.HTTPMethod.HTTP_POST))
        Assert.Equal("/post city=Zürich", File.ReadAllText(Path.Combine(m_site, "posts.log")).Trim())
        ' An error answer from the server surfaces as a plain Exception whose message is the
        ' server's own text.
        Dim failure As Exception = Assert.Throws(Of Exception)(Sub() EasyHttp.Send("http://pol.vendor.example/pami/missing.txt"))
        Assert.Equal("Not found: /pami/missing.txt", failure.Message)
        ' With no server there is no response: the WebException itself comes through.
        m_server.Stop()
        Assert.Throws(Of WebException)(Sub() EasyHttp.Send("http://pol.vendor.example/pami/missing.txt"))
    End Sub
End Class
