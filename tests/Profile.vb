Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test runs in this one collection, on the fresh profile (an empty HOME) that the test
''' command gives it: the folder %AppData%\Jallenex and Mono's registry start empty.
''' </summary>
<CollectionDefinition("Profile")>
Public Class ProfileCollection
End Class

Public Class Profile

    Public Shared ReadOnly Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Jallenex")

    ''' <summary>Shows the form and clicks its named button as a user would.</summary>
    Public Shared Sub ClickButton(ByVal form As Form, ByVal name As String)
        form.Show()
        Dim button As Object = form.Controls.Find(name, True)(0)
        button.PerformClick()
    End Sub

    ''' <summary>What the action writes through Trace.</summary>
    Public Shared Function Traced(ByVal action As Action) As String
        Dim trace As New StringWriter()
        Dim listener As New TextWriterTraceListener(trace)
        Diagnostics.Trace.Listeners.Add(listener)
        Try
            action()
        Finally
            Diagnostics.Trace.Listeners.Remove(listener)
        End Try
        Return trace.ToString()
    End Function

    ''' <summary>The ArcMap stand-in started on the plug-in, as its start joins them.</summary>
    Public Shared Function StartArcMap(ByVal extensionEnabled As Boolean) As ArcMap.ArcMapApplication
        Dim app As New ArcMap.ArcMapApplication(GetType(Extention).Assembly)
        app.Start(extensionEnabled)
        Return app
    End Function
End Class
