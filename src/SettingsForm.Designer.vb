Partial Class SettingsForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents ExternalCoordConvrCkbx As System.Windows.Forms.CheckBox
    Friend WithEvents DisplayViewCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents LabelWeightGrpBx As System.Windows.Forms.GroupBox
    Friend WithEvents NoOverlapRB As System.Windows.Forms.RadioButton
    Friend WithEvents SomeOverlapRB As System.Windows.Forms.RadioButton
    Friend WithEvents MostlyOverlapRB As System.Windows.Forms.RadioButton
    Friend WithEvents FullOverlapRB As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayLocationCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents DisplayFootprintCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FeetRbtn As System.Windows.Forms.RadioButton
    Friend WithEvents MetersRbtn As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OverlayNoneCkBx As System.Windows.Forms.RadioButton
    Friend WithEvents OverlaySelectedCkBx As System.Windows.Forms.RadioButton
    Friend WithEvents OverlayAllCkBx As System.Windows.Forms.RadioButton
    Friend WithEvents ImgExtractGBox As System.Windows.Forms.GroupBox
    Friend WithEvents RemoveCompassCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents RemoveOverlaysCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FileTypeCbBx As System.Windows.Forms.ComboBox
    Friend WithEvents DataLayerViewOnlyCBx As System.Windows.Forms.CheckBox
    Friend WithEvents OverlayOpacityCBx As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents SetupPage As System.Windows.Forms.TabPage
    Friend WithEvents DisplayPage As System.Windows.Forms.TabPage
    Friend WithEvents DisplayGB As System.Windows.Forms.GroupBox
    Friend WithEvents OptionsPage As System.Windows.Forms.TabPage
    Friend WithEvents UpdaterPage As System.Windows.Forms.TabPage
    Friend WithEvents UpdaterGB As System.Windows.Forms.GroupBox
    Friend WithEvents UpdateLink As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckUpdaterBtn As System.Windows.Forms.Button
    Friend WithEvents UpdaterOff As System.Windows.Forms.RadioButton
    Friend WithEvents UpdaterOn As System.Windows.Forms.RadioButton
    Friend WithEvents LicensePath As System.Windows.Forms.TextBox
    Friend WithEvents LicenseLbl As System.Windows.Forms.Label
    Friend WithEvents LicensePathBtn As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LicenseInfoLbl As System.Windows.Forms.Label
    Friend WithEvents ResponseTx As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GDalUIMessagesCkbx As System.Windows.Forms.CheckBox
    Friend WithEvents JallenexLayersGB As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MinorUnitLabel As System.Windows.Forms.Label
    Friend WithEvents MajorUnitLabel As System.Windows.Forms.Label
    Friend WithEvents MinorDistanceTxtBx As System.Windows.Forms.TextBox
    Friend WithEvents MajorDistanceTxtBx As System.Windows.Forms.TextBox
    Friend WithEvents DisplayContourLinesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MinorColorBtn As System.Windows.Forms.Button
    Friend WithEvents MajorColorBtn As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ColorDialog2 As System.Windows.Forms.ColorDialog
    Friend WithEvents SyncMapToImageCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents SyncImageToMapCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents ZoomToFootprintCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents RotateToCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents SynchronizationLbl As System.Windows.Forms.Label
    Friend WithEvents SyncDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents DisplayCompassCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents RemoveShotDateCkBx As System.Windows.Forms.CheckBox
    Friend WithEvents KeyText As System.Windows.Forms.Label
    Friend WithEvents APIKeyTB As System.Windows.Forms.TextBox
    Friend WithEvents APIKeyLabel As System.Windows.Forms.Label
    Friend WithEvents KeyAuthGB As System.Windows.Forms.GroupBox
    Friend WithEvents SecretKeyTB As System.Windows.Forms.TextBox
    Friend WithEvents SecretKeyLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.ExternalCoordConvrCkbx = New System.Windows.Forms.CheckBox()
        Me.DisplayViewCkBx = New System.Windows.Forms.CheckBox()
        Me.LabelWeightGrpBx = New System.Windows.Forms.GroupBox()
        Me.NoOverlapRB = New System.Windows.Forms.RadioButton()
        Me.SomeOverlapRB = New System.Windows.Forms.RadioButton()
        Me.MostlyOverlapRB = New System.Windows.Forms.RadioButton()
        Me.FullOverlapRB = New System.Windows.Forms.RadioButton()
        Me.DisplayLocationCkBx = New System.Windows.Forms.CheckBox()
        Me.DisplayFootprintCkBx = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FeetRbtn = New System.Windows.Forms.RadioButton()
        Me.MetersRbtn = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.OverlayOpacityCBx = New System.Windows.Forms.CheckBox()
        Me.DataLayerViewOnlyCBx = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OverlayNoneCkBx = New System.Windows.Forms.RadioButton()
        Me.OverlaySelectedCkBx = New System.Windows.Forms.RadioButton()
        Me.OverlayAllCkBx = New System.Windows.Forms.RadioButton()
        Me.ImgExtractGBox = New System.Windows.Forms.GroupBox()
        Me.RemoveShotDateCkBx = New System.Windows.Forms.CheckBox()
        Me.RemoveCompassCkBx = New System.Windows.Forms.CheckBox()
        Me.RemoveOverlaysCkBx = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FileTypeCbBx = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.DisplayPage = New System.Windows.Forms.TabPage()
        Me.ZoomToFootprintCkBx = New System.Windows.Forms.CheckBox()
        Me.SyncMapToImageCkBx = New System.Windows.Forms.CheckBox()
        Me.SyncImageToMapCkBx = New System.Windows.Forms.CheckBox()
        Me.RotateToCkBx = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GDalUIMessagesCkbx = New System.Windows.Forms.CheckBox()
        Me.DisplayGB = New System.Windows.Forms.GroupBox()
        Me.SynchronizationLbl = New System.Windows.Forms.Label()
        Me.SyncDropDown = New System.Windows.Forms.ComboBox()
        Me.DisplayCompassCkBx = New System.Windows.Forms.CheckBox()
        Me.OptionsPage = New System.Windows.Forms.TabPage()
        Me.JallenexLayersGB = New System.Windows.Forms.GroupBox()
        Me.MinorColorBtn = New System.Windows.Forms.Button()
        Me.MajorColorBtn = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MinorUnitLabel = New System.Windows.Forms.Label()
        Me.MajorUnitLabel = New System.Windows.Forms.Label()
        Me.MinorDistanceTxtBx = New System.Windows.Forms.TextBox()
        Me.MajorDistanceTxtBx = New System.Windows.Forms.TextBox()
        Me.DisplayContourLinesCheckBox = New System.Windows.Forms.CheckBox()
        Me.UpdaterPage = New System.Windows.Forms.TabPage()
        Me.UpdaterGB = New System.Windows.Forms.GroupBox()
        Me.ResponseTx = New System.Windows.Forms.TextBox()
        Me.UpdateLink = New System.Windows.Forms.LinkLabel()
        Me.CheckUpdaterBtn = New System.Windows.Forms.Button()
        Me.UpdaterOff = New System.Windows.Forms.RadioButton()
        Me.UpdaterOn = New System.Windows.Forms.RadioButton()
        Me.SetupPage = New System.Windows.Forms.TabPage()
        Me.KeyAuthGB = New System.Windows.Forms.GroupBox()
        Me.SecretKeyTB = New System.Windows.Forms.TextBox()
        Me.SecretKeyLabel = New System.Windows.Forms.Label()
        Me.KeyText = New System.Windows.Forms.Label()
        Me.APIKeyTB = New System.Windows.Forms.TextBox()
        Me.APIKeyLabel = New System.Windows.Forms.Label()
        Me.LicenseInfoLbl = New System.Windows.Forms.Label()
        Me.LicensePath = New System.Windows.Forms.TextBox()
        Me.LicenseLbl = New System.Windows.Forms.Label()
        Me.LicensePathBtn = New System.Windows.Forms.Button()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog()
        Me.LabelWeightGrpBx.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImgExtractGBox.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.DisplayPage.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.DisplayGB.SuspendLayout()
        Me.OptionsPage.SuspendLayout()
        Me.JallenexLayersGB.SuspendLayout()
        Me.UpdaterPage.SuspendLayout()
        Me.UpdaterGB.SuspendLayout()
        Me.SetupPage.SuspendLayout()
        Me.KeyAuthGB.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(511, 387)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(120, 32)
        Me.CancelBtn.TabIndex = 0
        Me.CancelBtn.Text = "Cancel"
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(385, 387)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(120, 32)
        Me.OkBtn.TabIndex = 0
        Me.OkBtn.Text = "Ok"
        '
        'ExternalCoordConvrCkbx
        '
        Me.ExternalCoordConvrCkbx.Location = New System.Drawing.Point(15, 352)
        Me.ExternalCoordConvrCkbx.Name = "ExternalCoordConvrCkbx"
        Me.ExternalCoordConvrCkbx.Size = New System.Drawing.Size(319, 24)
        Me.ExternalCoordConvrCkbx.TabIndex = 8
        Me.ExternalCoordConvrCkbx.TabStop = False
        Me.ExternalCoordConvrCkbx.Text = "Enable External Coordinate conversion"
        Me.ExternalCoordConvrCkbx.Visible = False
        '
        'DisplayViewCkBx
        '
        Me.DisplayViewCkBx.Location = New System.Drawing.Point(7, 100)
        Me.DisplayViewCkBx.Name = "DisplayViewCkBx"
        Me.DisplayViewCkBx.Size = New System.Drawing.Size(200, 17)
        Me.DisplayViewCkBx.TabIndex = 3
        Me.DisplayViewCkBx.Text = "Display View Region"
        '
        'LabelWeightGrpBx
        '
        Me.LabelWeightGrpBx.Controls.Add(Me.NoOverlapRB)
        Me.LabelWeightGrpBx.Controls.Add(Me.SomeOverlapRB)
        Me.LabelWeightGrpBx.Controls.Add(Me.MostlyOverlapRB)
        Me.LabelWeightGrpBx.Controls.Add(Me.FullOverlapRB)
        Me.LabelWeightGrpBx.Location = New System.Drawing.Point(338, 6)
        Me.LabelWeightGrpBx.Name = "LabelWeightGrpBx"
        Me.LabelWeightGrpBx.Size = New System.Drawing.Size(256, 131)
        Me.LabelWeightGrpBx.TabIndex = 2
        Me.LabelWeightGrpBx.TabStop = False
        Me.LabelWeightGrpBx.Text = "Label Overlap"
        '
        'NoOverlapRB
        '
        Me.NoOverlapRB.Location = New System.Drawing.Point(8, 98)
        Me.NoOverlapRB.Name = "NoOverlapRB"
        Me.NoOverlapRB.Size = New System.Drawing.Size(160, 18)
        Me.NoOverlapRB.TabIndex = 3
        Me.NoOverlapRB.Text = "No Overlaping Labels"
        '
        'SomeOverlapRB
        '
        Me.SomeOverlapRB.Location = New System.Drawing.Point(8, 73)
        Me.SomeOverlapRB.Name = "SomeOverlapRB"
        Me.SomeOverlapRB.Size = New System.Drawing.Size(160, 18)
        Me.SomeOverlapRB.TabIndex = 2
        Me.SomeOverlapRB.Text = "Some Overlaping Labels"
        '
        'MostlyOverlapRB
        '
        Me.MostlyOverlapRB.Location = New System.Drawing.Point(8, 47)
        Me.MostlyOverlapRB.Name = "MostlyOverlapRB"
        Me.MostlyOverlapRB.Size = New System.Drawing.Size(160, 18)
        Me.MostlyOverlapRB.TabIndex = 1
        Me.MostlyOverlapRB.Text = "Mostly Overlaping Labels"
        '
        'FullOverlapRB
        '
        Me.FullOverlapRB.Checked = True
        Me.FullOverlapRB.Location = New System.Drawing.Point(8, 22)
        Me.FullOverlapRB.Name = "FullOverlapRB"
        Me.FullOverlapRB.Size = New System.Drawing.Size(160, 18)
        Me.FullOverlapRB.TabIndex = 0
        Me.FullOverlapRB.TabStop = True
        Me.FullOverlapRB.Text = "Allow Overlaping Labels"
        '
        'DisplayLocationCkBx
        '
        Me.DisplayLocationCkBx.Location = New System.Drawing.Point(7, 75)
        Me.DisplayLocationCkBx.Name = "DisplayLocationCkBx"
        Me.DisplayLocationCkBx.Size = New System.Drawing.Size(200, 17)
        Me.DisplayLocationCkBx.TabIndex = 2
        Me.DisplayLocationCkBx.Text = "Display Location on Map"
        '
        'DisplayFootprintCkBx
        '
        Me.DisplayFootprintCkBx.Location = New System.Drawing.Point(7, 50)
        Me.DisplayFootprintCkBx.Name = "DisplayFootprintCkBx"
        Me.DisplayFootprintCkBx.Size = New System.Drawing.Size(200, 17)
        Me.DisplayFootprintCkBx.TabIndex = 1
        Me.DisplayFootprintCkBx.Text = "Display Image Footprint on Map"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FeetRbtn)
        Me.GroupBox1.Controls.Add(Me.MetersRbtn)
        Me.GroupBox1.Location = New System.Drawing.Point(426, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(166, 156)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Units"
        '
        'FeetRbtn
        '
        Me.FeetRbtn.Checked = True
        Me.FeetRbtn.Location = New System.Drawing.Point(16, 58)
        Me.FeetRbtn.Name = "FeetRbtn"
        Me.FeetRbtn.Size = New System.Drawing.Size(104, 16)
        Me.FeetRbtn.TabIndex = 1
        Me.FeetRbtn.TabStop = True
        Me.FeetRbtn.Text = "Feet"
        '
        'MetersRbtn
        '
        Me.MetersRbtn.Location = New System.Drawing.Point(16, 26)
        Me.MetersRbtn.Name = "MetersRbtn"
        Me.MetersRbtn.Size = New System.Drawing.Size(104, 16)
        Me.MetersRbtn.TabIndex = 0
        Me.MetersRbtn.Text = "Meters"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OverlayOpacityCBx)
        Me.GroupBox2.Controls.Add(Me.DataLayerViewOnlyCBx)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.OverlayNoneCkBx)
        Me.GroupBox2.Controls.Add(Me.OverlaySelectedCkBx)
        Me.GroupBox2.Controls.Add(Me.OverlayAllCkBx)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(578, 117)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Vector overlays on Image"
        '
        'OverlayOpacityCBx
        '
        Me.OverlayOpacityCBx.AutoSize = True
        Me.OverlayOpacityCBx.Location = New System.Drawing.Point(235, 59)
        Me.OverlayOpacityCBx.Name = "OverlayOpacityCBx"
        Me.OverlayOpacityCBx.Size = New System.Drawing.Size(115, 17)
        Me.OverlayOpacityCBx.TabIndex = 2
        Me.OverlayOpacityCBx.Text = "Apply layer fill color"
        '
        'DataLayerViewOnlyCBx
        '
        Me.DataLayerViewOnlyCBx.AutoSize = True
        Me.DataLayerViewOnlyCBx.Location = New System.Drawing.Point(235, 83)
        Me.DataLayerViewOnlyCBx.Name = "DataLayerViewOnlyCBx"
        Me.DataLayerViewOnlyCBx.Size = New System.Drawing.Size(155, 17)
        Me.DataLayerViewOnlyCBx.TabIndex = 3
        Me.DataLayerViewOnlyCBx.Text = "Data Layer for Entire Image"
        Me.DataLayerViewOnlyCBx.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(502, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "points"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(418, 35)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(77, 20)
        Me.NumericUpDown1.TabIndex = 4
        Me.NumericUpDown1.ThousandsSeparator = True
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(232, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Ignore features containing more than:"
        '
        'OverlayNoneCkBx
        '
        Me.OverlayNoneCkBx.Checked = True
        Me.OverlayNoneCkBx.Location = New System.Drawing.Point(6, 31)
        Me.OverlayNoneCkBx.Name = "OverlayNoneCkBx"
        Me.OverlayNoneCkBx.Size = New System.Drawing.Size(200, 24)
        Me.OverlayNoneCkBx.TabIndex = 0
        Me.OverlayNoneCkBx.TabStop = True
        Me.OverlayNoneCkBx.Text = "Do Not Display Overlays"
        '
        'OverlaySelectedCkBx
        '
        Me.OverlaySelectedCkBx.Location = New System.Drawing.Point(6, 79)
        Me.OverlaySelectedCkBx.Name = "OverlaySelectedCkBx"
        Me.OverlaySelectedCkBx.Size = New System.Drawing.Size(208, 24)
        Me.OverlaySelectedCkBx.TabIndex = 2
        Me.OverlaySelectedCkBx.Text = "Overlay Selected Elements"
        '
        'OverlayAllCkBx
        '
        Me.OverlayAllCkBx.Location = New System.Drawing.Point(6, 55)
        Me.OverlayAllCkBx.Name = "OverlayAllCkBx"
        Me.OverlayAllCkBx.Size = New System.Drawing.Size(192, 24)
        Me.OverlayAllCkBx.TabIndex = 1
        Me.OverlayAllCkBx.Text = "Overlay all Elements"
        '
        'ImgExtractGBox
        '
        Me.ImgExtractGBox.Controls.Add(Me.RemoveShotDateCkBx)
        Me.ImgExtractGBox.Controls.Add(Me.RemoveCompassCkBx)
        Me.ImgExtractGBox.Controls.Add(Me.RemoveOverlaysCkBx)
        Me.ImgExtractGBox.Controls.Add(Me.Label2)
        Me.ImgExtractGBox.Controls.Add(Me.FileTypeCbBx)
        Me.ImgExtractGBox.Location = New System.Drawing.Point(15, 16)
        Me.ImgExtractGBox.Name = "ImgExtractGBox"
        Me.ImgExtractGBox.Size = New System.Drawing.Size(396, 156)
        Me.ImgExtractGBox.TabIndex = 63
        Me.ImgExtractGBox.TabStop = False
        Me.ImgExtractGBox.Text = "Extract Image"
        '
        'RemoveShotDateCkBx
        '
        Me.RemoveShotDateCkBx.Location = New System.Drawing.Point(20, 124)
        Me.RemoveShotDateCkBx.Name = "RemoveShotDateCkBx"
        Me.RemoveShotDateCkBx.Size = New System.Drawing.Size(128, 16)
        Me.RemoveShotDateCkBx.TabIndex = 12
        Me.RemoveShotDateCkBx.Text = "Remove ShotDate"
        '
        'RemoveCompassCkBx
        '
        Me.RemoveCompassCkBx.Location = New System.Drawing.Point(20, 81)
        Me.RemoveCompassCkBx.Name = "RemoveCompassCkBx"
        Me.RemoveCompassCkBx.Size = New System.Drawing.Size(128, 23)
        Me.RemoveCompassCkBx.TabIndex = 1
        Me.RemoveCompassCkBx.Text = "Remove Compass"
        '
        'RemoveOverlaysCkBx
        '
        Me.RemoveOverlaysCkBx.Location = New System.Drawing.Point(20, 104)
        Me.RemoveOverlaysCkBx.Name = "RemoveOverlaysCkBx"
        Me.RemoveOverlaysCkBx.Size = New System.Drawing.Size(128, 16)
        Me.RemoveOverlaysCkBx.TabIndex = 0
        Me.RemoveOverlaysCkBx.Text = "Remove Overlays"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "File Type"
        '
        'FileTypeCbBx
        '
        Me.FileTypeCbBx.Items.AddRange(New Object() {"JPEG", "GIF", "PNG"})
        Me.FileTypeCbBx.Location = New System.Drawing.Point(86, 43)
        Me.FileTypeCbBx.Name = "FileTypeCbBx"
        Me.FileTypeCbBx.Size = New System.Drawing.Size(222, 21)
        Me.FileTypeCbBx.TabIndex = 4
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.DisplayPage)
        Me.TabControl1.Controls.Add(Me.OptionsPage)
        Me.TabControl1.Controls.Add(Me.UpdaterPage)
        Me.TabControl1.Controls.Add(Me.SetupPage)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(619, 361)
        Me.TabControl1.TabIndex = 0
        '
        'DisplayPage
        '
        Me.DisplayPage.Controls.Add(Me.ZoomToFootprintCkBx)
        Me.DisplayPage.Controls.Add(Me.SyncMapToImageCkBx)
        Me.DisplayPage.Controls.Add(Me.SyncImageToMapCkBx)
        Me.DisplayPage.Controls.Add(Me.RotateToCkBx)
        Me.DisplayPage.Controls.Add(Me.GroupBox4)
        Me.DisplayPage.Controls.Add(Me.DisplayGB)
        Me.DisplayPage.Controls.Add(Me.LabelWeightGrpBx)
        Me.DisplayPage.Controls.Add(Me.GroupBox2)
        Me.DisplayPage.Location = New System.Drawing.Point(4, 22)
        Me.DisplayPage.Name = "DisplayPage"
        Me.DisplayPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DisplayPage.Size = New System.Drawing.Size(611, 335)
        Me.DisplayPage.TabIndex = 1
        Me.DisplayPage.Text = "Display"
        Me.DisplayPage.UseVisualStyleBackColor = True
        '
        'ZoomToFootprintCkBx
        '
        Me.ZoomToFootprintCkBx.AutoSize = True
        Me.ZoomToFootprintCkBx.Location = New System.Drawing.Point(190, 378)
        Me.ZoomToFootprintCkBx.Name = "ZoomToFootprintCkBx"
        Me.ZoomToFootprintCkBx.Size = New System.Drawing.Size(133, 17)
        Me.ZoomToFootprintCkBx.TabIndex = 6
        Me.ZoomToFootprintCkBx.TabStop = False
        Me.ZoomToFootprintCkBx.Text = "Zoom Map to Footprint"
        Me.ZoomToFootprintCkBx.Visible = False
        '
        'SyncMapToImageCkBx
        '
        Me.SyncMapToImageCkBx.AutoSize = True
        Me.SyncMapToImageCkBx.Location = New System.Drawing.Point(23, 402)
        Me.SyncMapToImageCkBx.Name = "SyncMapToImageCkBx"
        Me.SyncMapToImageCkBx.Size = New System.Drawing.Size(233, 17)
        Me.SyncMapToImageCkBx.TabIndex = 4
        Me.SyncMapToImageCkBx.TabStop = False
        Me.SyncMapToImageCkBx.Text = "Synchronize Map to Current Image Location"
        Me.SyncMapToImageCkBx.UseVisualStyleBackColor = True
        Me.SyncMapToImageCkBx.Visible = False
        '
        'SyncImageToMapCkBx
        '
        Me.SyncImageToMapCkBx.AutoSize = True
        Me.SyncImageToMapCkBx.Location = New System.Drawing.Point(23, 429)
        Me.SyncImageToMapCkBx.Name = "SyncImageToMapCkBx"
        Me.SyncImageToMapCkBx.Size = New System.Drawing.Size(233, 17)
        Me.SyncImageToMapCkBx.TabIndex = 5
        Me.SyncImageToMapCkBx.TabStop = False
        Me.SyncImageToMapCkBx.Text = "Synchronize Image to Current Map Location"
        Me.SyncImageToMapCkBx.UseVisualStyleBackColor = True
        Me.SyncImageToMapCkBx.Visible = False
        '
        'RotateToCkBx
        '
        Me.RotateToCkBx.AutoSize = True
        Me.RotateToCkBx.Location = New System.Drawing.Point(23, 378)
        Me.RotateToCkBx.Name = "RotateToCkBx"
        Me.RotateToCkBx.Size = New System.Drawing.Size(138, 17)
        Me.RotateToCkBx.TabIndex = 4
        Me.RotateToCkBx.TabStop = False
        Me.RotateToCkBx.Text = "Rotate Map to Footprint"
        Me.RotateToCkBx.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GDalUIMessagesCkbx)
        Me.GroupBox4.Location = New System.Drawing.Point(338, 143)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(256, 60)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Add Image Message Options"
        '
        'GDalUIMessagesCkbx
        '
        Me.GDalUIMessagesCkbx.AutoSize = True
        Me.GDalUIMessagesCkbx.Checked = True
        Me.GDalUIMessagesCkbx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GDalUIMessagesCkbx.Location = New System.Drawing.Point(8, 30)
        Me.GDalUIMessagesCkbx.Name = "GDalUIMessagesCkbx"
        Me.GDalUIMessagesCkbx.Size = New System.Drawing.Size(209, 17)
        Me.GDalUIMessagesCkbx.TabIndex = 0
        Me.GDalUIMessagesCkbx.Text = "Allow Add Image error message display"
        Me.GDalUIMessagesCkbx.UseVisualStyleBackColor = True
        '
        'DisplayGB
        '
        Me.DisplayGB.Controls.Add(Me.SynchronizationLbl)
        Me.DisplayGB.Controls.Add(Me.SyncDropDown)
        Me.DisplayGB.Controls.Add(Me.DisplayCompassCkBx)
        Me.DisplayGB.Controls.Add(Me.DisplayFootprintCkBx)
        Me.DisplayGB.Controls.Add(Me.DisplayLocationCkBx)
        Me.DisplayGB.Controls.Add(Me.DisplayViewCkBx)
        Me.DisplayGB.Location = New System.Drawing.Point(16, 6)
        Me.DisplayGB.Name = "DisplayGB"
        Me.DisplayGB.Size = New System.Drawing.Size(316, 197)
        Me.DisplayGB.TabIndex = 0
        Me.DisplayGB.TabStop = False
        Me.DisplayGB.Text = "Display Settings"
        '
        'SynchronizationLbl
        '
        Me.SynchronizationLbl.AutoSize = True
        Me.SynchronizationLbl.Location = New System.Drawing.Point(6, 134)
        Me.SynchronizationLbl.Name = "SynchronizationLbl"
        Me.SynchronizationLbl.Size = New System.Drawing.Size(85, 13)
        Me.SynchronizationLbl.TabIndex = 4
        Me.SynchronizationLbl.Text = "Synchronization:"
        '
        'SyncDropDown
        '
        Me.SyncDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SyncDropDown.FormattingEnabled = True
        Me.SyncDropDown.Items.AddRange(New Object() {"None - No synchronization", "Rotate Map to Image Footprint", "Zoom Map to Image Footprint", "Synchronize Image to the Current Map Location", "Synchronize Map to the Current Image", "Synchronize Map and Image to one another"})
        Me.SyncDropDown.Location = New System.Drawing.Point(6, 153)
        Me.SyncDropDown.Name = "SyncDropDown"
        Me.SyncDropDown.Size = New System.Drawing.Size(293, 21)
        Me.SyncDropDown.TabIndex = 5
        '
        'DisplayCompassCkBx
        '
        Me.DisplayCompassCkBx.AutoSize = True
        Me.DisplayCompassCkBx.Checked = True
        Me.DisplayCompassCkBx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayCompassCkBx.Location = New System.Drawing.Point(7, 25)
        Me.DisplayCompassCkBx.Name = "DisplayCompassCkBx"
        Me.DisplayCompassCkBx.Size = New System.Drawing.Size(202, 17)
        Me.DisplayCompassCkBx.TabIndex = 0
        Me.DisplayCompassCkBx.Text = "Display Navigation Controls on Image"
        Me.DisplayCompassCkBx.UseVisualStyleBackColor = True
        '
        'OptionsPage
        '
        Me.OptionsPage.Controls.Add(Me.JallenexLayersGB)
        Me.OptionsPage.Controls.Add(Me.ImgExtractGBox)
        Me.OptionsPage.Controls.Add(Me.ExternalCoordConvrCkbx)
        Me.OptionsPage.Controls.Add(Me.GroupBox1)
        Me.OptionsPage.Location = New System.Drawing.Point(4, 22)
        Me.OptionsPage.Name = "OptionsPage"
        Me.OptionsPage.Padding = New System.Windows.Forms.Padding(3)
        Me.OptionsPage.Size = New System.Drawing.Size(611, 335)
        Me.OptionsPage.TabIndex = 2
        Me.OptionsPage.Text = "Options"
        Me.OptionsPage.UseVisualStyleBackColor = True
        '
        'JallenexLayersGB
        '
        Me.JallenexLayersGB.Controls.Add(Me.MinorColorBtn)
        Me.JallenexLayersGB.Controls.Add(Me.MajorColorBtn)
        Me.JallenexLayersGB.Controls.Add(Me.Label5)
        Me.JallenexLayersGB.Controls.Add(Me.Label4)
        Me.JallenexLayersGB.Controls.Add(Me.MinorUnitLabel)
        Me.JallenexLayersGB.Controls.Add(Me.MajorUnitLabel)
        Me.JallenexLayersGB.Controls.Add(Me.MinorDistanceTxtBx)
        Me.JallenexLayersGB.Controls.Add(Me.MajorDistanceTxtBx)
        Me.JallenexLayersGB.Controls.Add(Me.DisplayContourLinesCheckBox)
        Me.JallenexLayersGB.Location = New System.Drawing.Point(15, 178)
        Me.JallenexLayersGB.Name = "JallenexLayersGB"
        Me.JallenexLayersGB.Size = New System.Drawing.Size(577, 125)
        Me.JallenexLayersGB.TabIndex = 64
        Me.JallenexLayersGB.TabStop = False
        Me.JallenexLayersGB.Text = "Jallenex Layers"
        '
        'MinorColorBtn
        '
        Me.MinorColorBtn.BackColor = System.Drawing.Color.Yellow
        Me.MinorColorBtn.Location = New System.Drawing.Point(172, 74)
        Me.MinorColorBtn.Name = "MinorColorBtn"
        Me.MinorColorBtn.Size = New System.Drawing.Size(32, 23)
        Me.MinorColorBtn.TabIndex = 11
        Me.MinorColorBtn.UseVisualStyleBackColor = False
        '
        'MajorColorBtn
        '
        Me.MajorColorBtn.BackColor = System.Drawing.Color.Red
        Me.MajorColorBtn.Location = New System.Drawing.Point(172, 48)
        Me.MajorColorBtn.Name = "MajorColorBtn"
        Me.MajorColorBtn.Size = New System.Drawing.Size(32, 23)
        Me.MajorColorBtn.TabIndex = 10
        Me.MajorColorBtn.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(40, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Minor:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(40, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Major:"
        '
        'MinorUnitLabel
        '
        Me.MinorUnitLabel.AutoSize = True
        Me.MinorUnitLabel.Location = New System.Drawing.Point(132, 79)
        Me.MinorUnitLabel.Name = "MinorUnitLabel"
        Me.MinorUnitLabel.Size = New System.Drawing.Size(38, 13)
        Me.MinorUnitLabel.TabIndex = 7
        Me.MinorUnitLabel.Text = "meters"
        '
        'MajorUnitLabel
        '
        Me.MajorUnitLabel.AutoSize = True
        Me.MajorUnitLabel.Location = New System.Drawing.Point(132, 53)
        Me.MajorUnitLabel.Name = "MajorUnitLabel"
        Me.MajorUnitLabel.Size = New System.Drawing.Size(25, 13)
        Me.MajorUnitLabel.TabIndex = 6
        Me.MajorUnitLabel.Text = "feet"
        '
        'MinorDistanceTxtBx
        '
        Me.MinorDistanceTxtBx.Location = New System.Drawing.Point(86, 75)
        Me.MinorDistanceTxtBx.Name = "MinorDistanceTxtBx"
        Me.MinorDistanceTxtBx.Size = New System.Drawing.Size(40, 20)
        Me.MinorDistanceTxtBx.TabIndex = 3
        '
        'MajorDistanceTxtBx
        '
        Me.MajorDistanceTxtBx.Location = New System.Drawing.Point(86, 49)
        Me.MajorDistanceTxtBx.Name = "MajorDistanceTxtBx"
        Me.MajorDistanceTxtBx.Size = New System.Drawing.Size(40, 20)
        Me.MajorDistanceTxtBx.TabIndex = 2
        '
        'DisplayContourLinesCheckBox
        '
        Me.DisplayContourLinesCheckBox.AutoSize = True
        Me.DisplayContourLinesCheckBox.Location = New System.Drawing.Point(19, 29)
        Me.DisplayContourLinesCheckBox.Name = "DisplayContourLinesCheckBox"
        Me.DisplayContourLinesCheckBox.Size = New System.Drawing.Size(128, 17)
        Me.DisplayContourLinesCheckBox.TabIndex = 0
        Me.DisplayContourLinesCheckBox.Text = "Display Contour Lines"
        Me.DisplayContourLinesCheckBox.UseVisualStyleBackColor = True
        '
        'UpdaterPage
        '
        Me.UpdaterPage.Controls.Add(Me.UpdaterGB)
        Me.UpdaterPage.Location = New System.Drawing.Point(4, 22)
        Me.UpdaterPage.Name = "UpdaterPage"
        Me.UpdaterPage.Padding = New System.Windows.Forms.Padding(3)
        Me.UpdaterPage.Size = New System.Drawing.Size(611, 335)
        Me.UpdaterPage.TabIndex = 3
        Me.UpdaterPage.Text = "Updater"
        Me.UpdaterPage.UseVisualStyleBackColor = True
        '
        'UpdaterGB
        '
        Me.UpdaterGB.Controls.Add(Me.ResponseTx)
        Me.UpdaterGB.Controls.Add(Me.UpdateLink)
        Me.UpdaterGB.Controls.Add(Me.CheckUpdaterBtn)
        Me.UpdaterGB.Controls.Add(Me.UpdaterOff)
        Me.UpdaterGB.Controls.Add(Me.UpdaterOn)
        Me.UpdaterGB.Location = New System.Drawing.Point(15, 21)
        Me.UpdaterGB.Name = "UpdaterGB"
        Me.UpdaterGB.Size = New System.Drawing.Size(577, 260)
        Me.UpdaterGB.TabIndex = 0
        Me.UpdaterGB.TabStop = False
        Me.UpdaterGB.Text = "Updater Settings"
        '
        'ResponseTx
        '
        Me.ResponseTx.Location = New System.Drawing.Point(234, 132)
        Me.ResponseTx.Name = "ResponseTx"
        Me.ResponseTx.ReadOnly = True
        Me.ResponseTx.Size = New System.Drawing.Size(323, 20)
        Me.ResponseTx.TabIndex = 3
        '
        'UpdateLink
        '
        Me.UpdateLink.AutoSize = True
        Me.UpdateLink.LinkArea = New System.Windows.Forms.LinkArea(38, 37)
        Me.UpdateLink.Location = New System.Drawing.Point(102, 197)
        Me.UpdateLink.Name = "UpdateLink"
        Me.UpdateLink.Size = New System.Drawing.Size(379, 17)
        Me.UpdateLink.TabIndex = 4
        Me.UpdateLink.TabStop = True
        Me.UpdateLink.Text = "Please Click on this link for update: http://Updates.vendor.example/Updates"
        Me.UpdateLink.UseCompatibleTextRendering = True
        Me.UpdateLink.Visible = False
        '
        'CheckUpdaterBtn
        '
        Me.CheckUpdaterBtn.Location = New System.Drawing.Point(41, 125)
        Me.CheckUpdaterBtn.Name = "CheckUpdaterBtn"
        Me.CheckUpdaterBtn.Size = New System.Drawing.Size(187, 32)
        Me.CheckUpdaterBtn.TabIndex = 2
        Me.CheckUpdaterBtn.Text = "Check for Update Now"
        Me.CheckUpdaterBtn.UseVisualStyleBackColor = True
        '
        'UpdaterOff
        '
        Me.UpdaterOff.AutoSize = True
        Me.UpdaterOff.Location = New System.Drawing.Point(41, 80)
        Me.UpdaterOff.Name = "UpdaterOff"
        Me.UpdaterOff.Size = New System.Drawing.Size(108, 17)
        Me.UpdaterOff.TabIndex = 1
        Me.UpdaterOff.TabStop = True
        Me.UpdaterOff.Text = "Turn Off Updater."
        Me.UpdaterOff.UseVisualStyleBackColor = True
        '
        'UpdaterOn
        '
        Me.UpdaterOn.AutoSize = True
        Me.UpdaterOn.Location = New System.Drawing.Point(41, 42)
        Me.UpdaterOn.Name = "UpdaterOn"
        Me.UpdaterOn.Size = New System.Drawing.Size(444, 17)
        Me.UpdaterOn.TabIndex = 0
        Me.UpdaterOn.TabStop = True
        Me.UpdaterOn.Text = "Turn on Updater: This option will check for updates every time the extension is l" & _
            "aunched."
        Me.UpdaterOn.UseVisualStyleBackColor = True
        '
        'SetupPage
        '
        Me.SetupPage.Controls.Add(Me.KeyAuthGB)
        Me.SetupPage.Controls.Add(Me.LicenseInfoLbl)
        Me.SetupPage.Controls.Add(Me.LicensePath)
        Me.SetupPage.Controls.Add(Me.LicenseLbl)
        Me.SetupPage.Controls.Add(Me.LicensePathBtn)
        Me.SetupPage.Location = New System.Drawing.Point(4, 22)
        Me.SetupPage.Name = "SetupPage"
        Me.SetupPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SetupPage.Size = New System.Drawing.Size(611, 335)
        Me.SetupPage.TabIndex = 0
        Me.SetupPage.Text = "Setup"
        Me.SetupPage.UseVisualStyleBackColor = True
        '
        'KeyAuthGB
        '
        Me.KeyAuthGB.Controls.Add(Me.SecretKeyTB)
        Me.KeyAuthGB.Controls.Add(Me.SecretKeyLabel)
        Me.KeyAuthGB.Controls.Add(Me.KeyText)
        Me.KeyAuthGB.Controls.Add(Me.APIKeyTB)
        Me.KeyAuthGB.Controls.Add(Me.APIKeyLabel)
        Me.KeyAuthGB.Location = New System.Drawing.Point(16, 120)
        Me.KeyAuthGB.Name = "KeyAuthGB"
        Me.KeyAuthGB.Size = New System.Drawing.Size(580, 141)
        Me.KeyAuthGB.TabIndex = 87
        Me.KeyAuthGB.TabStop = False
        Me.KeyAuthGB.Text = "Keyed Authentication"
        Me.KeyAuthGB.Visible = False
        '
        'SecretKeyTB
        '
        Me.SecretKeyTB.Location = New System.Drawing.Point(96, 101)
        Me.SecretKeyTB.Name = "SecretKeyTB"
        Me.SecretKeyTB.Size = New System.Drawing.Size(477, 20)
        Me.SecretKeyTB.TabIndex = 86
        Me.SecretKeyTB.Visible = False
        '
        'SecretKeyLabel
        '
        Me.SecretKeyLabel.AutoSize = True
        Me.SecretKeyLabel.Location = New System.Drawing.Point(28, 104)
        Me.SecretKeyLabel.Name = "SecretKeyLabel"
        Me.SecretKeyLabel.Size = New System.Drawing.Size(62, 13)
        Me.SecretKeyLabel.TabIndex = 85
        Me.SecretKeyLabel.Text = "Secret Key:"
        Me.SecretKeyLabel.Visible = False
        '
        'KeyText
        '
        Me.KeyText.AutoSize = True
        Me.KeyText.Location = New System.Drawing.Point(32, 26)
        Me.KeyText.Name = "KeyText"
        Me.KeyText.Size = New System.Drawing.Size(497, 13)
        Me.KeyText.TabIndex = 84
        Me.KeyText.Text = "An API key and Secret key, obtained from Jallenex,may be used to bypass the log" & _
            "in screen. (Optional)"
        Me.KeyText.Visible = False
        '
        'APIKeyTB
        '
        Me.APIKeyTB.Location = New System.Drawing.Point(96, 58)
        Me.APIKeyTB.Name = "APIKeyTB"
        Me.APIKeyTB.Size = New System.Drawing.Size(477, 20)
        Me.APIKeyTB.TabIndex = 83
        Me.APIKeyTB.Visible = False
        '
        'APIKeyLabel
        '
        Me.APIKeyLabel.AutoSize = True
        Me.APIKeyLabel.Location = New System.Drawing.Point(42, 61)
        Me.APIKeyLabel.Name = "APIKeyLabel"
        Me.APIKeyLabel.Size = New System.Drawing.Size(48, 13)
        Me.APIKeyLabel.TabIndex = 82
        Me.APIKeyLabel.Text = "API Key:"
        Me.APIKeyLabel.Visible = False
        '
        'LicenseInfoLbl
        '
        Me.LicenseInfoLbl.Location = New System.Drawing.Point(147, 84)
        Me.LicenseInfoLbl.Name = "LicenseInfoLbl"
        Me.LicenseInfoLbl.Size = New System.Drawing.Size(442, 37)
        Me.LicenseInfoLbl.TabIndex = 81
        Me.LicenseInfoLbl.Text = "An optional license file may have been provided by Jallenex but is not required" & _
            "."
        '
        'LicensePath
        '
        Me.LicensePath.Location = New System.Drawing.Point(150, 55)
        Me.LicensePath.Name = "LicensePath"
        Me.LicensePath.Size = New System.Drawing.Size(358, 20)
        Me.LicensePath.TabIndex = 79
        '
        'LicenseLbl
        '
        Me.LicenseLbl.Location = New System.Drawing.Point(13, 56)
        Me.LicenseLbl.Name = "LicenseLbl"
        Me.LicenseLbl.Size = New System.Drawing.Size(131, 19)
        Me.LicenseLbl.TabIndex = 78
        Me.LicenseLbl.Text = "License File (Optional):"
        Me.LicenseLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LicensePathBtn
        '
        Me.LicensePathBtn.Location = New System.Drawing.Point(514, 55)
        Me.LicensePathBtn.Name = "LicensePathBtn"
        Me.LicensePathBtn.Size = New System.Drawing.Size(75, 24)
        Me.LicensePathBtn.TabIndex = 80
        Me.LicensePathBtn.Text = "Browse..."
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'SettingsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(645, 429)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.CancelBtn)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SettingsForm"
        Me.Text = "Jallenex for ArcGIS Desktop Settings"
        Me.TopMost = True
        Me.LabelWeightGrpBx.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImgExtractGBox.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.DisplayPage.ResumeLayout(False)
        Me.DisplayPage.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.DisplayGB.ResumeLayout(False)
        Me.DisplayGB.PerformLayout()
        Me.OptionsPage.ResumeLayout(False)
        Me.JallenexLayersGB.ResumeLayout(False)
        Me.JallenexLayersGB.PerformLayout()
        Me.UpdaterPage.ResumeLayout(False)
        Me.UpdaterGB.ResumeLayout(False)
        Me.UpdaterGB.PerformLayout()
        Me.SetupPage.ResumeLayout(False)
        Me.SetupPage.PerformLayout()
        Me.KeyAuthGB.ResumeLayout(False)
        Me.KeyAuthGB.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
