Imports System.ComponentModel
Imports System.Drawing.Image
Imports System.Web.HttpServerUtility
Imports System.IO
Imports Microsoft.Win32
Imports ESRI

''' <summary>
''' Settings dialog that reads a per-user text file of numbered lines into its controls and writes
''' them back in the same order. It also mirrors two flags into the current user's registry, stores
''' credentials and keys encrypted for the current Windows user, and runs two web checks: one for
''' updates and one that decides whether the key fields are shown.
''' </summary>
Public Class SettingsForm
    ''' <summary>
    ''' Reset to the same address each time LoadPictSettings runs.
    ''' </summary>
    Private Warehousepath As String = "https://pol.vendor.example/pami/"
    ''' <summary>
    ''' Colors are held as HTML hex strings such as "#0AFF00". They are set from the file by
    ''' LoadPictSettings or from the color buttons through HexaValue_Color, and written back
    ''' unchanged by SavePictSettings.
    ''' </summary>
    Private MajorColor As String = "#000000"
    Private MinorColor As String = "#000000"
    Private MajorDistance As Integer = 0
    Private MinorDistance As Integer = 0

    ''' <summary>
    ''' Becomes True only after every line of the settings file has been read; a load that fails
    ''' partway leaves it unchanged.
    ''' </summary>
    Public Shared SettingsLoaded As Boolean

    ''' <summary>
    ''' InitializeComponent must run first because LoadPictSettings writes straight into the
    ''' controls. The key fields start hidden and are shown only when the web flag checked by
    ''' CheckForKeyedAuth is on, so building the form waits on that request.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadPictSettings()
        If CheckForKeyedAuth() = True Then
            SecretKeyTB.Visible = True
            APIKeyTB.Visible = True
            KeyAuthGB.Visible = True
            APIKeyLabel.Visible = True
            SecretKeyLabel.Visible = True
            KeyText.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' These shared values are filled by LoadPictSettings and written by SavePictSettings, so other
    ''' code can read them without holding a form instance. RememberMe is stored as the raw text of
    ''' its line.
    ''' </summary>
    Public Shared UserID As String
    Public Shared UserPassword As String
    Public Shared RememberMe As String = "TRUE"
    Public Shared ShowCompass As Boolean

    ''' <summary>
    ''' Nothing is saved, so the file keeps its old contents. Listeners are still told, with Nothing
    ''' as the arguments, whereas OK passes the click arguments.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
        RaiseEvent SettingsChanged(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Finds or migrates the per-user file, then reads it strictly by position: each line starts
    ''' with a number that Input reads into Temp, and LineInput throws away the rest of that line.
    ''' The order must match SavePictSettings line for line. Any exception jumps to Catch, so
    ''' controls after the failing line keep their designer or earlier values. The sync dropdown
    ''' setup after the Try always runs.
    ''' </summary>
    Public Sub LoadPictSettings()
        Dim OldSettingsPath As String
        Dim LocalAppPath As Object
        Dim AppDataPath As Object
        Dim AllUserAppPath As Object
        Dim FileExists As Boolean = False
        Dim FolderPath As String
        Dim CustomizeTemp As String
        Dim MinorColorTemp As Color
        Dim MajorColorTemp As Color


        Try

            ' Load in Custom Users Settings

            FileExists = False
            ' The paths are held in Object variables; concatenating them with & yields Strings.
            LocalAppPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            AppDataPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            AllUserAppPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            AllUserAppPath = AllUserAppPath & "\Jallenex\PictImgNavViewerSettings.txt"
            OldSettingsPath = LocalAppPath & "\PictImgNavViewerSettings.txt"

            FolderPath = AppDataPath & "\Jallenex"

            ' Creating the folder here gives both the migration copy and a later SavePictSettings
            ' a directory to write into.
            If Not System.IO.Directory.Exists(FolderPath) Then
                System.IO.Directory.CreateDirectory(FolderPath)
            End If

            AppDataPath = AppDataPath & "\Jallenex\PictImgNavViewerSettings.txt"

            'is there a file in AppData

            If Not System.IO.File.Exists(AppDataPath) Then

                'If not does the file hae it's original spot
                If System.IO.File.Exists(OldSettingsPath) Then
                    ' A file found in the old local location is moved: copied, then deleted. An
                    ' existing roaming file means neither older file is looked at.
                    System.IO.File.Copy(OldSettingsPath, AppDataPath)
                    System.IO.File.Delete(OldSettingsPath)
                Else
                    'Does the file Have it's All users Spot
                    If System.IO.File.Exists(AllUserAppPath) Then
                        ' The all-users file is copied but not deleted, so every user who lacks a
                        ' file starts from the same template.
                        System.IO.File.Copy(AllUserAppPath, AppDataPath)
                    End If
                End If

            End If

            ' Updater defaults to On before reading, so it stays On if the file is missing or the
            ' read fails before the updater line.
            UpdaterOn.Checked = True
            UpdaterOff.Checked = False


            ' File number 1 is shared with SavePictSettings. LogMsg uses number 2, so it can run
            ' during this read without disturbing the open file.
            FileOpen(1, AppDataPath, OpenMode.Input)


            Warehousepath = "https://pol.vendor.example/pami/"

            Dim Temp As Short
            ' For a line such as "1  Compass Display (0 - Off  1 = On)", Input stops at the first
            ' delimiter and yields 1. Any nonzero value counts as On here and for the other plain
            ' flags.
            Input(1, Temp)
            If Temp = 0 Then
                DisplayCompassCkBx.Checked = False
                ShowCompass = False
            Else
                DisplayCompassCkBx.Checked = True
                ShowCompass = True
            End If
            CustomizeTemp = LineInput(1) ' CompassDisplay

            Input(1, Temp)
            If Temp = 0 Then
                MetersRbtn.Checked = True
                MajorUnitLabel.Text = "meters"
                MinorUnitLabel.Text = "meters"
                FeetRbtn.Checked = False
            Else
                MetersRbtn.Checked = False
                MajorUnitLabel.Text = "feet"
                MinorUnitLabel.Text = "feet"
                FeetRbtn.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'Units

            Input(1, Temp)
            If Temp = 0 Then
                DisplayFootprintCkBx.Checked = False
            Else
                DisplayFootprintCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'Footprint Display

            Input(1, Temp)
            If Temp = 0 Then
                DisplayLocationCkBx.Checked = False
            Else
                DisplayLocationCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'Location Display

            Input(1, Temp)
            ' Values 0 to 3 select Full, Mostly, Some and No overlap. Any other number falls back
            ' to No overlap, the same as 3.
            Select Case Temp
                Case 0
                    FullOverlapRB.Checked = True
                    MostlyOverlapRB.Checked = False
                    SomeOverlapRB.Checked = False
                    NoOverlapRB.Checked = False
                Case 1
                    FullOverlapRB.Checked = False
                    MostlyOverlapRB.Checked = True
                    SomeOverlapRB.Checked = False
                    NoOverlapRB.Checked = False
                Case 2
                    FullOverlapRB.Checked = False
                    MostlyOverlapRB.Checked = False
                    SomeOverlapRB.Checked = True
                    NoOverlapRB.Checked = False
                Case 3
                    FullOverlapRB.Checked = False
                    MostlyOverlapRB.Checked = False
                    SomeOverlapRB.Checked = False
                    NoOverlapRB.Checked = True
                Case Else
                    FullOverlapRB.Checked = False
                    MostlyOverlapRB.Checked = False
                    SomeOverlapRB.Checked = False
                    NoOverlapRB.Checked = True
            End Select
            CustomizeTemp = LineInput(1) 'Label Weight

            Input(1, Temp)
            If Temp = 0 Then
                RotateToCkBx.Checked = False
            Else
                RotateToCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'Rotate to Footprint

            Input(1, Temp)
            If Temp = 0 Then
                ZoomToFootprintCkBx.Checked = False
            Else
                ZoomToFootprintCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1)

            Input(1, Temp)
            If Temp = 0 Then
                DisplayViewCkBx.Checked = False
            Else
                DisplayViewCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'View Region Display 

            Input(1, Temp)
            If Temp = 0 Then
                OverlaySelectedCkBx.Checked = False
            Else
                OverlaySelectedCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) ' overlay selected

            Input(1, Temp)
            If Temp = 0 Then
                OverlayAllCkBx.Checked = False
            Else
                OverlayAllCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'overlay all

            Input(1, Temp)
            If Temp = 0 Then
                OverlayNoneCkBx.Checked = False
            Else
                OverlayNoneCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'overlay none

            Input(1, Temp)
            If Temp = 0 Then
                OverlayOpacityCBx.Checked = False
            Else
                OverlayOpacityCBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'If overlay fill opacity should be enabled

            Input(1, Temp)
            If Temp = 0 Then
                DataLayerViewOnlyCBx.Checked = False
            Else
                DataLayerViewOnlyCBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) ' View Frame Only

            Input(1, Temp)
            If Temp = 0 Then
                ExternalCoordConvrCkbx.Checked = False
            Else
                ExternalCoordConvrCkbx.Checked = True
            End If
            CustomizeTemp = LineInput(1) ' External Coordinates

            ' The optimized-updates number is read only to stay in step; SavePictSettings always
            ' writes 0 for it.
            Input(1, Temp)
            CustomizeTemp = LineInput(1) 'Optimized View Updates

            Input(1, Temp)
            ' SavePictSettings writes SelectedIndex, which is -1 when nothing is selected, so a
            ' line such as "-1  File Type" comes back as the first entry. A number beyond the item
            ' count throws and ends the load.
            If Temp < 0 Then
                Temp = 0
            End If
            FileTypeCbBx.SelectedIndex = Temp
            CustomizeTemp = LineInput(1) 'File Type

            ' Consumes the "Extract Tool" heading line, which carries no number.
            CustomizeTemp = LineInput(1) 'Extract Tab

            Input(1, Temp)
            If Temp = 0 Then
                RemoveCompassCkBx.Checked = False
            Else
                RemoveCompassCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'RemoveCompassfrom extracted image

            Input(1, Temp)
            If Temp = 0 Then
                RemoveOverlaysCkBx.Checked = False
            Else
                RemoveOverlaysCkBx.Checked = True
            End If
            CustomizeTemp = LineInput(1) 'Removeoverlays from extracted image

            Input(1, Temp)
            If Temp = 0 Then
                RemoveShotDateCkBx.Checked = False
            Else
                RemoveShotDateCkBx.Checked = True
            End If

            CustomizeTemp = LineInput(1) ' RemoveShotdatefrom extracted image
            ' This line holds a bare number with no description. Text that is not numeric, or a
            ' value outside the control's range, throws and ends the load here.
            NumericUpDown1.Value = Convert.ToDecimal(LineInput(1))
            ' Sets the visibility of the external-conversion checkbox after its value was loaded,
            ' so a hidden box still keeps its value and is saved again.
            isExternalDllPresent()
            LicensePath.Text = LineInput(1)  'AddOnLicensePath
            'Updater
            Input(1, Temp)
            ' Unlike the other flags, only exactly 1 turns the updater on: a line starting with 2
            ' gives Off.
            If Temp = 1 Then
                UpdaterOn.Checked = True
                UpdaterOff.Checked = False
            Else
                UpdaterOn.Checked = False
                UpdaterOff.Checked = True
            End If
            CustomizeTemp = LineInput(1)

            Input(1, Temp)

            If Temp = 0 Then

                GDalUIMessagesCkbx.Checked = False
            Else

                GDalUIMessagesCkbx.Checked = True

            End If
            CustomizeTemp = LineInput(1)
            ' The version-warnings number is read and discarded; SavePictSettings always writes 1
            ' for it.
            Input(1, Temp)
            CustomizeTemp = LineInput(1)


            Input(1, Temp) ' contour lines


            ' The comments on the following LineInput calls name the next line in the file, but
            ' each call only finishes the line whose number was just read.
            If Temp = 0 Then

                DisplayContourLinesCheckBox.Checked = False

            Else

                DisplayContourLinesCheckBox.Checked = True

            End If

            CustomizeTemp = LineInput(1) 'street lines

            ' The street and parcel layer numbers are read and discarded; SavePictSettings always
            ' writes 1 for both.
            Input(1, Temp)


            CustomizeTemp = LineInput(1) 'Dataset layer 1


            Input(1, Temp)


            CustomizeTemp = LineInput(1) 'Address Layer
            ' Distances are taken as raw text with no check that they are numeric.
            MajorDistanceTxtBx.Text = LineInput(1) ' string

            MinorDistanceTxtBx.Text = LineInput(1) ' string

            CustomizeTemp = LineInput(1) ' MajorColor
            ' The string is stored before FromHtml converts it, so the saved value is exactly the
            ' text that was read.
            MajorColor = CustomizeTemp

            MajorColorTemp = ColorTranslator.FromHtml(CustomizeTemp)

            MajorColorBtn.BackColor = MajorColorTemp


            CustomizeTemp = LineInput(1) ' Minor Color


            MinorColor = CustomizeTemp

            MinorColorTemp = ColorTranslator.FromHtml(CustomizeTemp)

            MinorColorBtn.BackColor = MinorColorTemp

            Input(1, Temp)

            If Temp = 0 Then

                SyncMapToImageCkBx.Checked = False
            Else

                SyncMapToImageCkBx.Checked = True
            End If

            CustomizeTemp = LineInput(1)


            Input(1, Temp)

            If Temp = 0 Then

                SyncImageToMapCkBx.Checked = False
            Else

                SyncImageToMapCkBx.Checked = True
            End If

            CustomizeTemp = LineInput(1)
            ' Credential lines come in this order: RememberMe and UserID as plain text, then the
            ' password through UnprotectSecret.
            RememberMe = LineInput(1)
            UserID = LineInput(1)
            UserPassword = UnprotectSecret(LineInput(1))
            ' This is the pan and zoom transition number, read and discarded; SavePictSettings
            ' always writes 2 for it.
            Input(1, Temp)
            CustomizeTemp = LineInput(1)
            ' Both keys pass through UnprotectSecret, so a file written before encryption was used
            ' still loads.
            APIKeyTB.Text = UnprotectSecret(LineInput(1))
            SecretKeyTB.Text = UnprotectSecret(LineInput(1))

            SettingsLoaded = True

            FileClose(1)

        Catch ex As Exception

            FileClose(1)


        End Try


        '=====================================================================
        ' Setup For Sync Dropdown based on the checkboxes 
        '=====================================================================
        SyncDropDown.SelectedIndex = 0
        ' Later checks override earlier ones. Only rotate and zoom checked gives 2, and both sync
        ' boxes checked gives 5. This reverses the mapping at the top of SavePictSettings.
        If RotateToCkBx.Checked = True Then
            SyncDropDown.SelectedIndex = 1
        End If
        If ZoomToFootprintCkBx.Checked = True Then
            SyncDropDown.SelectedIndex = 2
        End If
        If SyncImageToMapCkBx.Checked = True Then
            SyncDropDown.SelectedIndex = 3
        End If
        If SyncMapToImageCkBx.Checked = True Then
            SyncDropDown.SelectedIndex = 4
        End If
        If SyncMapToImageCkBx.Checked = True And SyncImageToMapCkBx.Checked = True Then
            SyncDropDown.SelectedIndex = 5
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the whole file in the order LoadPictSettings expects and updates two registry
    ''' values. It first turns the sync dropdown back into its four checkboxes. Lines that have no
    ''' control behind them are written as fixed values so the reader stays in step.
    ''' </summary>
    Public Sub SavePictSettings()

        Dim CustomFolder As Object
        Dim Temp As Short


        Try

            ' Save Custom Users Settings

            CustomFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            CustomFolder = CustomFolder & "\Jallenex\PictImgNavViewerSettings.txt"


            ' OpenMode.Output truncates the file, so a failure partway leaves only the lines
            ' written so far.
            FileOpen(1, CustomFolder, OpenMode.Output)

            ' All four boxes are cleared first, so index 0 saves them all as Off and index 5 sets
            ' only the two sync boxes.
            RotateToCkBx.Checked = False
            ZoomToFootprintCkBx.Checked = False
            SyncImageToMapCkBx.Checked = False
            SyncMapToImageCkBx.Checked = False
            If SyncDropDown.SelectedIndex = 1 Then
                RotateToCkBx.Checked = True
            End If

            If SyncDropDown.SelectedIndex = 2 Then
                ZoomToFootprintCkBx.Checked = True
            End If
            If SyncDropDown.SelectedIndex = 3 Then
                SyncImageToMapCkBx.Checked = True
            End If
            If SyncDropDown.SelectedIndex = 4 Then
                SyncMapToImageCkBx.Checked = True
            End If
            If SyncDropDown.SelectedIndex = 5 Then
                SyncImageToMapCkBx.Checked = True
                SyncMapToImageCkBx.Checked = True
            End If
            '=====================================================================
            ' Save For Sync Dropdown based on the checkboxes 
            '=====================================================================

            If DisplayCompassCkBx.Checked = True Then
                PrintLine(1, "1  Compass Display (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Compass Display (0 - Off  1 = On)")
            End If


            If MetersRbtn.Checked = True Then
                PrintLine(1, "0  Units  (0 = Meters, 1 = Feet)")
            Else
                PrintLine(1, "1  Units  (0 = Meters, 1 = Feet)")
            End If

            If DisplayFootprintCkBx.Checked = True Then
                PrintLine(1, "1  Footprint Display (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Footprint Display (0 - Off  1 = On)")
            End If

            If DisplayLocationCkBx.Checked = True Then
                PrintLine(1, "1  Location Display (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Location Display (0 - Off  1 = On)")
            End If

            ' Temp starts at 0, so with no radio button checked the line saves as full overlap. If
            ' more than one is checked, the last check wins.
            If FullOverlapRB.Checked = True Then Temp = 0
            If MostlyOverlapRB.Checked = True Then Temp = 1
            If SomeOverlapRB.Checked = True Then Temp = 2
            If NoOverlapRB.Checked = True Then Temp = 3

            PrintLine(1, Temp.ToString & "  0 - full, 1 - mostly, 2 - some, 3 - no overlap")

            If RotateToCkBx.Checked = True Then
                PrintLine(1, "1  Rotate Map to Image dir. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Rotate Map to Image dir. (0 - Off  1 = On)")
            End If

            If ZoomToFootprintCkBx.Checked = True Then
                PrintLine(1, "1  Zoom Map to Image Footprint. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Zoom Map to Image Footprint. (0 - Off  1 = On)")
            End If

            If DisplayViewCkBx.Checked = True Then
                PrintLine(1, "1  Display View Region. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Display View Region. (0 - Off  1 = On)")
            End If

            If OverlaySelectedCkBx.Checked = True Then
                PrintLine(1, "1  Overlay Selected Elements. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Overlay Selected Elements. (0 - Off  1 = On)")
            End If


            If OverlayAllCkBx.Checked = True Then
                PrintLine(1, "1  Overlay All Elements. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Overlay All Elements. (0 - Off  1 = On)")
            End If

            If OverlayNoneCkBx.Checked = True Then
                PrintLine(1, "1  Overlay No Elements. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Overlay No Elements. (0 - Off  1 = On)")
            End If

            If OverlayOpacityCBx.Checked = True Then
                PrintLine(1, "1  Enable Layer Fill Color. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Disable Layer Fill Color. (0 - Off  1 = On)")
            End If

            If DataLayerViewOnlyCBx.Checked = True Then
                PrintLine(1, "1  View Data Layer View Only. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  View Data Layer for Image. (0 - Off  1 = On)")
            End If

            If ExternalCoordConvrCkbx.Checked = True Then
                PrintLine(1, "1  ExternalCood. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  ExternalCood. (0 - Off  1 = On)")
            End If

            ' Always 0, because no control sets this value.
            PrintLine(1, "0  Optimized View Updates. (0 - Off  1 = On)")

            ' SelectedIndex can be -1 here; LoadPictSettings turns a negative value back into 0.
            PrintLine(1, FileTypeCbBx.SelectedIndex.ToString & "  File Type - 0 = jpg, 1 = bmp, 2 = tif, 3 = j2k")

            ' A heading line with no number; LoadPictSettings skips it with a single LineInput.
            PrintLine(1, "Extract Tool")

            If RemoveCompassCkBx.Checked = True Then
                PrintLine(1, "1  Remove Compass from extracted images. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Remove Compass from extracted images.. (0 - Off  1 = On)")
            End If

            If RemoveOverlaysCkBx.Checked = True Then
                PrintLine(1, "1  Remove Overlays from extracted images. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Remove Overlays from extracted images. (0 - Off  1 = On)")
            End If

            If RemoveShotDateCkBx.Checked = True Then
                PrintLine(1, "1  Remove ShotDate from extracted images. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Remove ShotDate from extracted images. (0 - Off  1 = On)")
            End If

            ' Written as bare text because the reader converts the whole line with
            ' Convert.ToDecimal.
            PrintLine(1, NumericUpDown1.Text)
            PrintLine(1, LicensePath.Text)
            ' CreateSubKey opens the key under the current user, or creates it when absent. The
            ' two values set below mirror the matching file flags as the strings "1" and "0".
            Dim RegistryPathKey = "Software\Jallenex\ESRI\"
            Dim pKey As RegistryKey
            pKey = Registry.CurrentUser.CreateSubKey(RegistryPathKey)


            If UpdaterOn.Checked = True Then
                PrintLine(1, "1  Check For Updates (0 - Off  1 = On)")

            Else
                PrintLine(1, "0  Check For Updates (0 - Off  1 = On)")
            End If

            If GDalUIMessagesCkbx.Checked = True Then

                PrintLine(1, "1  GDAL UI Messages (0 - Off  1 = On)")
                pKey.SetValue("UIMessages", "1")

            Else
                PrintLine(1, "0  GDAL UI Messages (0 - Off  1 = On)")
                pKey.SetValue("UIMessages", "0")

            End If
            ' Version warnings are always saved as on, both in the file and in the registry.
            PrintLine(1, "1  GDAL Version Warnings (0 - Off  1 = On)")
            pKey.SetValue("VersionWarnings", "1")
            pKey.Close()


            If DisplayContourLinesCheckBox.Checked = True Then

                PrintLine(1, "1  Display Contour Lines (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Display Contour Lines (0 - Off  1 = On)")
            End If
            ' Street and parcel layers are always saved as on.
            PrintLine(1, "1  Display street Lines (0 - Off  1 = On)")
            PrintLine(1, "1  Display Jallenex Parcel Layer (0 - Off  1 = On)")

            PrintLine(1, MajorDistanceTxtBx.Text)
            PrintLine(1, MinorDistanceTxtBx.Text)

            ' The colors are written as HTML hex strings, which ColorTranslator.FromHtml parses
            ' back on load.
            PrintLine(1, MajorColor)
            PrintLine(1, MinorColor)

            If SyncMapToImageCkBx.Checked = True Then
                PrintLine(1, "1  Sync Map To Image. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Sync Map To Image. (0 - Off  1 = On)")
            End If

            If SyncImageToMapCkBx.Checked = True Then
                PrintLine(1, "1  Sync Image To Map. (0 - Off  1 = On)")
            Else
                PrintLine(1, "0  Sync Image To Map. (0 - Off  1 = On)")
            End If

            ' RememberMe and UserID are written as plain text; only the password goes through
            ' ProtectSecret.
            PrintLine(1, RememberMe)
            PrintLine(1, UserID)
            PrintLine(1, ProtectSecret(UserPassword))

            'Pan and Zoom
            'Temp = 0 - Scroll
            'Temp = 1 - Click

            Temp = 2
            ' Temp was just set to 2, so this always writes "2  Auto Transition".
            Select Case Temp
                Case 0
                    PrintLine(1, "0  No Transition")
                Case 1
                    PrintLine(1, "1  Click for Transition")
                Case 2
                    PrintLine(1, "2  Auto Transition")
                Case Else
                    PrintLine(1, "2  Auto Transition")
            End Select

            ' Keys are trimmed before encryption; an empty key writes an empty line.
            PrintLine(1, ProtectSecret(APIKeyTB.Text.Trim))
            PrintLine(1, ProtectSecret(SecretKeyTB.Text.Trim))

            FileClose(1)


        Catch ex As Exception

            FileClose(1)

        End Try



    End Sub

    ''' <summary>
    ''' The password and keys are kept in the settings file encrypted for the current user
    ''' (base64 of ProtectedData); an empty value stays empty.
    ''' </summary>
    Private Shared Function ProtectSecret(ByVal secret As String) As String
        ' An empty result keeps the line blank rather than storing an encrypted empty value.
        If String.IsNullOrEmpty(secret) Then Return ""
        ' With the CurrentUser scope, only the same Windows account can decrypt the value. Base64
        ' keeps the bytes on a single text line, as the line-based reader requires.
        Return Convert.ToBase64String(Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(secret), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>A line that does not decrypt is a value saved before in plain text, and is read as it stands.</summary>
    Private Shared Function UnprotectSecret(ByVal line As String) As String
        Try
            ' Plain text such as "abc" is not valid base64 (its length is not a multiple of 4), so
            ' FromBase64String throws and the line is returned as it stands. Text that does decode
            ' but fails Unprotect takes the same path.
            Return System.Text.Encoding.UTF8.GetString(Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(line), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return line
        End Try
    End Function

    ''' <summary>
    ''' Shows the external-conversion checkbox only when CoordConvert.dll is in the system folder,
    ''' and logs which case applied. An exception leaves the visibility unchanged.
    ''' </summary>
    Private Sub isExternalDllPresent()
        Try
            If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\CoordConvert.dll") Then
                Trace.WriteLine(Environment.GetFolderPath(Environment.SpecialFolder.System) & "~~~~~~ External Coordinate Conversion DLL is present")
                LogMsg(Environment.GetFolderPath(Environment.SpecialFolder.System) & "~~~~~~ External Coordinate Conversion DLL is present")
                ExternalCoordConvrCkbx.Visible = True
            Else
                Trace.WriteLine(Environment.GetFolderPath(Environment.SpecialFolder.System) & " ~ NOT using external Coordinate Conversion")
                LogMsg(Environment.GetFolderPath(Environment.SpecialFolder.System) & " ~ NOT using external Coordinate Conversion")
                ExternalCoordConvrCkbx.Visible = False
            End If

        Catch ex As Exception
            Trace.WriteLine(Environment.GetFolderPath(Environment.SpecialFolder.System) & " Exception ~ NOT using external Coordinate Conversion")
            LogMsg(Environment.GetFolderPath(Environment.SpecialFolder.System) & " Exception ~ NOT using external Coordinate Conversion")
        End Try

    End Sub

    ''' <summary>
    ''' Logging stays off unless the machine-wide registry key holds an EnableLog value that
    ''' converts to True. A missing key or value leaves it False, and a value that cannot convert
    ''' throws into Catch, so nothing is written.
    ''' </summary>
    Public Sub LogMsg(ByVal msg As String)
        Dim bEnableLogging As Boolean = False
        Dim sKeyPath As String
        Dim oKey As RegistryKey
        Try
            sKeyPath = "Software\Jallenex\ArcMapToolBarImgNav\"
            oKey = Registry.LocalMachine.OpenSubKey(sKeyPath, False)
            If Not (oKey Is Nothing) Then
                bEnableLogging = oKey.GetValue("EnableLog")
                oKey.Close()
            End If

            If bEnableLogging Then
                ' Each message is appended to the log file in the roaming AppData subfolder; the
                ' file is opened and closed per message, using file number 2.
                FileOpen(2, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Jallenex\PictImgNavViewerlog.txt", OpenMode.Append)
                PrintLine(2, msg)
                FileClose(2)
            End If
        Catch ex As Exception
            FileClose(2)
        End Try
    End Sub

    ''' <summary>
    ''' Saving runs before the event is raised, so handlers that read the file or the shared fields
    ''' see the new values.
    ''' </summary>
    Private Sub OkBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        SavePictSettings()
        Me.Close()
        RaiseEvent SettingsChanged(Me, e)
    End Sub

    ''' <summary>
    ''' As a shared event, it is raised by whichever form instance closes, and handlers attach to
    ''' the class rather than to one form.
    ''' </summary>
    Public Shared Event SettingsChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub RemoveOverlaysCkBx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveOverlaysCkBx.CheckedChanged

    End Sub

    Private Sub LicensePathBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LicensePathBtn.Click
        OpenFileDialog2.Filter = "License files (*.txt, *.plf)|*.txt; *.plf|All files (*.*)|*.*"
        OpenFileDialog2.FilterIndex = 1
        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            LicensePath.Text = OpenFileDialog2.FileName
        End If
    End Sub

    Private Sub CheckUpdaterBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdaterBtn.Click
        Dim currentMajor As String = My.Application.Info.Version.Major
        Dim currentMinor As String = My.Application.Info.Version.Minor
        Dim currentBuild As String = My.Application.Info.Version.Build
        Dim currentRevision As String = My.Application.Info.Version.MinorRevision
        Dim onlineVersion As String
        Dim onlineNumber As Long
        Dim currentNumber As Long
        Dim onlinVerInfo() As String
        Dim onlineVersionNumbers() As String


        ResponseTx.Text = " Checking for Updates... "
        ' Repaints at once so "Checking for Updates..." is visible while the request blocks the UI
        ' thread.
        Me.Update()
        Try

            onlineVersion = EasyHttp.Send("http://Updates.vendor.example/Update/ArcMap101NAVVer.txt", "", EasyHttp.HTTPMethod.HTTP_GET, "")
            If onlineVersion IsNot Nothing Then
                onlinVerInfo = Split(onlineVersion, ",")
                onlineVersionNumbers = Split(onlinVerInfo(0), ".")

                ' The current major is held as a String; comparing it with a Long makes VB compare
                ' them as numbers.
                If currentMajor = CLng(onlineVersionNumbers(0)) Then

                    currentNumber = currentMinor * 10000 + currentBuild * 100 + currentRevision
                    onlineNumber = CLng(onlineVersionNumbers(1)) * 10000 + CLng(onlineVersionNumbers(2)) * 100 + CLng(onlineVersionNumbers(3))

                    If onlineNumber > currentNumber Then
                        ResponseTx.Text = " New version available " & onlineVersion
                        UpdateLink.Visible = True
                    Else
                        ResponseTx.Text = " Current version is up to date "
                    End If

                Else
                    ResponseTx.Text = " Major versions don't match "
                End If

            Else
                ResponseTx.Text = " Unable to connect to Server - try again later "
            End If


        Catch ex As Exception
            ResponseTx.Text = " Unable to connect to Server "

        End Try


    End Sub
    ''' <summary>
    ''' Returns True only when the fetched text equals the flag word, ignoring case. A Nothing
    ''' response makes ToLower throw, which Catch turns into False just like a failed request.
    ''' </summary>
    Public Function CheckForKeyedAuth() As Boolean
        Dim keyedAuthFlag As String
        Dim Startwarehousepath As Object = "http://pol.vendor.example/pami/"
        Try

            keyedAuthFlag = EasyHttp.Send(Startwarehousepath + "ArcMap101KeyedAuth.txt", "", EasyHttp.HTTPMethod.HTTP_GET, "")

            If keyedAuthFlag.ToLower = "enablekeyedauthentication" Then
                Return True
            Else : Return False
            End If

        Catch ex As Exception 'if the file isn't there don't enable keyed authentication
            Return False
        End Try
    End Function
    Private Sub UpdateLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateLink.Click

    End Sub

    Private Sub UpdateLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UpdateLink.LinkClicked
        Try

            ' Opens the download page in the default browser; any failure is ignored.
            System.Diagnostics.Process.Start("http://www.vendor.example/Downloads/index.php?type=arcgis")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves both the button color and the saved string unchanged.
    ''' </summary>
    Private Sub MajorColorBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MajorColorBtn.Click
        Dim DisplayColor As Color

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            DisplayColor = ColorDialog1.Color
            MajorColorBtn.BackColor = DisplayColor

            MajorColor = HexaValue_Color(DisplayColor)

        End If

    End Sub
    ''' <summary>
    ''' Same as the major color button, using the second dialog and the minor color field.
    ''' </summary>
    Private Sub MinorColorBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinorColorBtn.Click

        Dim DisplayColor As Color

        If ColorDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then

            DisplayColor = ColorDialog2.Color
            MinorColorBtn.BackColor = DisplayColor
            MinorColor = HexaValue_Color(DisplayColor)

        End If

    End Sub
    ''' <summary>
    ''' Hex$ gives uppercase digits with no padding, so single digits get a leading zero. For
    ''' example, R=10, G=255, B=0 gives "0A", "FF", "00", which becomes "#0AFF00". Alpha is dropped.
    ''' </summary>
    Private Function HexaValue_Color(ByVal TempColor As Color) As String
        Dim RTemp As String
        Dim GTemp As String
        Dim BTemp As String

        RTemp = Hex$(TempColor.R)

        GTemp = Hex$(TempColor.G)
        BTemp = Hex$(TempColor.B)
        If (RTemp.Length = 1) Then
            RTemp = 0 & RTemp
        End If
        If (GTemp.Length = 1) Then
            GTemp = 0 & GTemp
        End If
        If (BTemp.Length = 1) Then
            BTemp = 0 & BTemp
        End If

        Return "#" & RTemp & GTemp & BTemp

    End Function

    ''' <summary>
    ''' Also runs when LoadPictSettings sets MetersRbtn, so the unit labels follow the loaded units
    ''' as well.
    ''' </summary>
    Private Sub MetersRbtn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MetersRbtn.CheckedChanged
        If MetersRbtn.Checked Then
            MajorUnitLabel.Text = "meters"
            MinorUnitLabel.Text = "meters"

        Else
            MajorUnitLabel.Text = "feet"
            MinorUnitLabel.Text = "feet"

        End If
    End Sub
    ''' <summary>
    ''' Shared, like SettingsChanged; the handler below raises it with Nothing as the arguments.
    ''' </summary>
    Public Shared Event MapToImageSettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub SyncImageToMapCB_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MapToImageSettingsChanged(Me, Nothing)
    End Sub
End Class
