Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test runs in this one collection. The profile folder %AppData%\Jallenex and the key
''' HKCU\Software\Jallenex that the plug-in writes are removed afterwards when they were not there
''' before.
''' </summary>
<CollectionDefinition("Profile")>
Public Class ProfileCollection
    Implements ICollectionFixture(Of Profile)
End Class

Public Class Profile
    Implements IDisposable

    Public Shared ReadOnly Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Jallenex")
    Private ReadOnly m_folderExisted As Boolean = Directory.Exists(Folder)
    Private ReadOnly m_keyExisted As Boolean = Registry.CurrentUser.OpenSubKey("Software\Jallenex") IsNot Nothing

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_folderExisted AndAlso Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        If Not m_keyExisted Then Registry.CurrentUser.DeleteSubKeyTree("Software\Jallenex", False)
    End Sub

    ''' <summary>Shows the form and clicks its named button as a user would.</summary>
    Public Shared Sub ClickButton(ByVal form As Form, ByVal name As String)
        form.Show()
        Dim button As Object = form.Controls.Find(name, True)(0)
        button.PerformClick()
    End Sub

    ''' <summary>The ArcMap stand-in started on the plug-in, as its start joins them.</summary>
    Public Shared Function StartArcMap(ByVal extensionEnabled As Boolean) As ArcMap.ArcMapApplication
        Dim app As New ArcMap.ArcMapApplication(GetType(Extention).Assembly)
        app.Start(extensionEnabled)
        Return app
    End Function
End Class
