''' <summary>
''' RegisterAssembly calls each class's register function, with its type or with its key
''' HKEY_CLASSES_ROOT\CLSID\{guid}. Mono keeps HKEY_CLASSES_ROOT in a machine-wide folder, so the
''' class keys, and CLSID when nothing else is in it, are removed afterwards.
''' </summary>
<Collection("Profile")>
Public Class RegistrationTests

    Private Shared ReadOnly Components As Type() = {GetType(Extention), GetType(CustToolbar), GetType(DockWinVBNet), GetType(PanTool)}

    Private Shared Function ClassKey(ByVal component As Type) As String
        Return "CLSID\{" & component.GUID.ToString() & "}"
    End Function

    ''' <summary>The category keys under the class's key, sorted and in capitals (Mono keeps key names in lower case), or "".</summary>
    Private Shared Function Categories(ByVal component As Type) As String
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(ClassKey(component) & "\Implemented Categories")
            If key Is Nothing Then Return ""
            Dim names As String() = key.GetSubKeyNames()
            Array.Sort(names)
            Return String.Join(" ", names).ToUpperInvariant()
        End Using
    End Function

    <Fact>
    Public Sub EachComponentAddsItsArcMapCategoriesAndTakesThemOutAgain()
        Try
            Extention.RegisterFunction(GetType(Extention))
            CustToolbar.Reg("HKEY_CLASSES_ROOT\" & ClassKey(GetType(CustToolbar)))
            DockWinVBNet.OnRegister("HKEY_CLASSES_ROOT\" & ClassKey(GetType(DockWinVBNet)))
            PanTool.RegisterFunction(GetType(PanTool))
            Assert.Equal("{0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1004}", Categories(GetType(Extention)))
            Assert.Equal("{0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1001} {0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1002}", Categories(GetType(CustToolbar)))
            Assert.Equal("{0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1003}", Categories(GetType(DockWinVBNet)))
            Assert.Equal("{0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1001}", Categories(GetType(PanTool)))

            Extention.UnregisterFunction(GetType(Extention))
            CustToolbar.Unreg("HKEY_CLASSES_ROOT\" & ClassKey(GetType(CustToolbar)))
            DockWinVBNet.OnUnRegister("HKEY_CLASSES_ROOT\" & ClassKey(GetType(DockWinVBNet)))
            PanTool.UnregisterFunction(GetType(PanTool))
            For Each component As Type In Components
                Assert.Equal("", Categories(component))
            Next
        Finally
            For Each component As Type In Components
                Registry.ClassesRoot.DeleteSubKeyTree(ClassKey(component), False)
            Next
            Using clsid As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID")
                If clsid.SubKeyCount = 0 Then Registry.ClassesRoot.DeleteSubKey("CLSID")
            End Using
        End Try
    End Sub
End Class
