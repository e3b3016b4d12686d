' Defines an ArcMap toolbar as a COM class that registers itself in ArcMap's command-bar and
' command categories and tells the framework which command ID sits in each slot. ItemCount decides
' how many slots exist. It looks for the path of an external translation DLL under a per-user
' registry key, and seeds that key from the ArcGIS Desktop install directory when the key is
' absent. The result is kept in m_ExternalDllPresent. The framework reads ItemCount and then calls
' GetItemInfo for positions 0 to count-1, so the slot at position 17 appears only when the DLL is
' found.
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.SystemUI
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports System
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO


''' <summary>
''' Summary description for CustToolbar.
''' </summary>
<ComClass("6EAEABDD-CC7E-40dc-AFD0-F5B601902FB7", "1293CE73-5BF1-4e5d-A887-C95CBF465FB7", "73B6C742-0100-444e-ADE3-1E72EE05073F")> _
Public Class CustToolbar
    Implements IToolBarDef
#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Receives the class's CLSID registry key from COM registration and lists the class both as a
    ''' command bar and as a command. Unreg removes both entries with the same key.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub Reg(ByVal regKey As String)
        ''' <summary>
        ''' Required method for ArcGIS Component Category registration -
        ''' Do not modify the contents of this method with the code editor.
        ''' </summary>
        MxCommandBars.Register(regKey)
        MxCommands.Register(regKey)
    End Sub
    <ComUnregisterFunction()> _
    Public Shared Sub Unreg(ByVal regKey As String)
        MxCommandBars.Unregister(regKey)
        MxCommands.Unregister(regKey)
    End Sub

#End Region
    ''' <summary>
    ''' False until ItemCount runs. ItemCount then sets it from a file-existence check, and it
    ''' decides between 17 and 18 toolbar items.
    ''' </summary>
    Private m_ExternalDllPresent As Boolean
    '$REV TFS#1494 - Adding test for the partially translated files.
    Public Sub New()
        m_ExternalDllPresent = False
    End Sub

    Public ReadOnly Property Caption() As String Implements IToolBarDef.Caption
        Get
            Return "Jallenex for ArcGIS Desktop - Connect"
        End Get
    End Property

    ''' <summary>
    ''' Fills itemDef with the command ID for a slot. Group = True at positions 2, 9 and 16 starts a
    ''' new group there. Positions outside 0-17 leave itemDef untouched.
    ''' </summary>
    Public Sub GetItemInfo(ByVal pos As Integer, ByVal itemDef As IItemDef) Implements IToolBarDef.GetItemInfo
        Select Case pos
            Case 0 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.Settings" : itemDef.Group = False
            Case 1 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.CoordTool" : itemDef.Group = False
            Case 2 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.PanTool" : itemDef.Group = True
            Case 3 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.DistanceTool" : itemDef.Group = False
            Case 4 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.HeightTool" : itemDef.Group = False
            Case 5 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.AreaTool" : itemDef.Group = False
            Case 6 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.ElevationTool" : itemDef.Group = False
            Case 7 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.LocationTool" : itemDef.Group = False
            Case 8 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.BearingTool" : itemDef.Group = False

            Case 9 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.ExtractTool" : itemDef.Group = True
            Case 10 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.SaveOrthoImageTool" : itemDef.Group = False
            Case 11 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.AddDataTool" : itemDef.Group = False
            Case 12 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.IdentifyTool" : itemDef.Group = False
            Case 13 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.SearchAddressTool" : itemDef.Group = False
            Case 14 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.ClearAnnoTool" : itemDef.Group = False
            Case 15 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.LogOutTool" : itemDef.Group = False

            Case 16 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.FeedbackTool" : itemDef.Group = True
            Case 17 : itemDef.ID = "NavigatorForArcGISDesktop_NAV.HelpTool" : itemDef.Group = False

        End Select

    End Sub

    ''' <summary>
    ''' Gets the count from registry state rather than a constant, and may write to
    ''' HKEY_CURRENT_USER as a side effect. The outcome is 18 only when a stored or discovered DLL
    ''' path exists on disk; every other path through the code returns 17.
    ''' </summary>
    Public ReadOnly Property ItemCount() As Integer Implements IToolBarDef.ItemCount
        Get
            ' -- search for Path entry for the jallenextranslation
            Dim esriSubKey As String
            Dim regKey As RegistryKey
            Dim pictPath As String
            Dim subKey As String = "Software\Jallenex\ESRI\"

            Try
                Dim pictLibPath As String
                Dim HostKey As RegistryKey

                ' Opened writable. Nothing means this account has no entry yet, which triggers the
                ' discovery branch below.
                HostKey = Registry.CurrentUser.OpenSubKey(subKey, True)
                If HostKey Is Nothing Then
                    ' Discovery probes the 10.1 LocalMachine key first and the 10.0 key only if
                    ' that one is absent. The InstallDir value of whichever key is found is used.
                    esriSubKey = "Software\ESRI\Desktop10.1\"
                    regKey = Registry.LocalMachine.OpenSubKey(esriSubKey, False)

                    If regKey Is Nothing Then
                        esriSubKey = "Software\ESRI\Desktop10.0\"
                        regKey = Registry.LocalMachine.OpenSubKey(esriSubKey, False)
                    End If
                    If regKey IsNot Nothing AndAlso regKey.GetValue("InstallDir") IsNot Nothing Then
                        pictLibPath = regKey.GetValue("InstallDir").ToString()

                        ' Appended with no separator, so InstallDir must end in a backslash. For
                        ' example, "C:\Arc\" becomes "C:\Arc\Bin\gdalplugins\PictTranslate.dll".
                        pictLibPath += "Bin\gdalplugins\PictTranslate.dll"
                        If System.IO.File.Exists(pictLibPath) = False Then
                            ' Leaving here keeps the flag's current value and writes nothing, so
                            ' the discovery runs again on the next call.
                            Exit Try
                        End If

                        Dim regKeypt As RegistryKey
                        ' Stores the found path as Library, plus an empty License. The key is then
                        ' reopened and Library read back, so the flag reflects the value actually
                        ' stored.
                        regKeypt = Registry.CurrentUser.CreateSubKey(subKey, RegistryKeyPermissionCheck.Default)

                        If regKeypt IsNot Nothing Then
                            regKeypt.SetValue("Library", pictLibPath)
                            regKeypt.SetValue("License", "")
                            regKeypt.Close()
                            HostKey = Registry.CurrentUser.OpenSubKey(subKey, True)
                            If HostKey.GetValue("Library") IsNot Nothing Then
                                pictPath = HostKey.GetValue("Library").ToString()

                                m_ExternalDllPresent = isExternalDllPresent(pictPath)
                            Else
                                m_ExternalDllPresent = False
                            End If
                        Else
                            m_ExternalDllPresent = False
                        End If
                    Else
                        m_ExternalDllPresent = False
                        Exit Try
                    End If
                    Exit Try
                End If

                ' The key already exists. The stored Library path alone decides the flag, and a
                ' missing License value is added as an empty string.
                If HostKey.GetValue("Library") IsNot Nothing Then
                    pictPath = HostKey.GetValue("Library").ToString()

                    If HostKey.GetValue("License") IsNot Nothing Then
                        m_ExternalDllPresent = isExternalDllPresent(pictPath)

                    Else
                        m_ExternalDllPresent = isExternalDllPresent(pictPath)

                        Dim regKeypt As RegistryKey
                        regKeypt = Registry.CurrentUser.CreateSubKey(subKey, RegistryKeyPermissionCheck.Default)
                        regKeypt.SetValue("License", "")
                        regKeypt.Close()
                    End If

                Else
                    m_ExternalDllPresent = False
                End If

            Catch ex As Exception
                ' Any exception, such as being denied write access to the registry key, shows this
                ' message and returns 17 without changing the flag.
                MsgBox("We are disabling the Image Transform Functionality of the 'Jallenex for ArcGIS  - Connect Desktop' due to restricted account privileges.")
                Return 17
            End Try
            If m_ExternalDllPresent Then
                Return 18
            Else
                Return 17
            End If

        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IToolBarDef.Name
        Get
            Return "Jallenex for ArcGIS Desktop - Connect"
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when File.Exists finds the path. A missing file or an exception gives
    ''' False, and each outcome writes a trace line naming the path.
    ''' </summary>
    Private Function isExternalDllPresent(ByVal path As String) As Boolean
        Dim result As Boolean = False
        Try
            If System.IO.File.Exists(path) Then
                Trace.WriteLine(path + "~~~~~~ External PictTranslate DLL is present")
                result = True
                Exit Try
            End If
            result = False
            Trace.WriteLine(path + " ~ NOT using external Coordinate Translation")
        Catch ex As Exception
            result = False
            Trace.WriteLine(path + " Exception ~ NOT using external Coordinate Translation")
        End Try
        Return result
    End Function
End Class
