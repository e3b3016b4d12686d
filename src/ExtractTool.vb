' Defines an ArcMap command that switches an image viewer, hosted in a dockable window, into its
' extract mode. OnCreate stores the application, its dockable window manager, the current document
' and an extension found by name, and Enabled follows that extension's state. On click, the
' command finds the viewer window, tells the web page inside it to change tool through a script
' call, then unchecks a fixed set of commands, itself included, before checking itself. COM
' registration hooks add the class to the ArcMap commands category.
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.SystemUI
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports System.Runtime.InteropServices
Imports System.Drawing

''' <summary>
''' The ClassId constant is the CLSID registered with COM, and ClearAllTools looks up this same
''' value to uncheck this tool.
''' </summary>
<ComClass(ExtractTool.ClassId, ExtractTool.InterfaceId, ExtractTool.EventsId)> _
Public NotInheritable Class ExtractTool
	Inherits BaseCommand

	Public Const ClassId As String = "13b89283-6f68-4da8-90dc-85b10a90a4a6"
	Public Const InterfaceId As String = "792b5a92-64d6-41bd-86c0-6ab01edbd7d9"
	Public Const EventsId As String = "3a68ced7-a56b-4e2f-97a5-606b280e0b3d"

	Private WithEvents m_ViewerForm As PictViewForm
	Private m_pDockWinMgr As IDockableWindowManager
	Private m_pDockWin As IDockableWindow
	Private m_pMxDoc As IMxDocument

	Private m_pExt As IExtensionConfig
#Region "COM Registration Function(s)"
	<ComRegisterFunction(), System.Runtime.InteropServices.ComVisible(False)> _
	Public Shared Sub RegisterFunction(ByVal registerType As Type)
		' Required for ArcGIS Component Category Registrar support
		ArcGISCategoryRegistration(registerType)
	End Sub

	<ComUnregisterFunction(), System.Runtime.InteropServices.ComVisible(False)> _
	Public Shared Sub UnregisterFunction(ByVal registerType As Type)
		' Required for ArcGIS Component Category Registrar support
		ArcGISCategoryUnregistration(registerType)
	End Sub

#Region "ArcGIS Component Category Registrar generated code"
	''' <summary>
	''' Required method for ArcGIS Component Category registration -
	''' Do not modify the contents of this method with the code editor.
	''' </summary>
	Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
		' Doubled braces are literal in String.Format, so the GUID ends up in braces, e.g.
		' HKEY_CLASSES_ROOT\CLSID\{13b89283-6f68-4da8-90dc-85b10a90a4a6} for this class.
		Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
		MxCommands.Register(regKey)

	End Sub
	''' <summary>
	''' Required method for ArcGIS Component Category unregistration -
	''' Do not modify the contents of this method with the code editor.
	''' </summary>
	Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
		' Builds the same key as registration, so the category entry added there is removed.
		Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
		MxCommands.Unregister(regKey)

	End Sub

#End Region
#End Region
#Region "ExtractTool"
	Private m_application As IApplication
	Public Sub New()
		MyBase.m_caption = "Jallenex Extract Tool"
		MyBase.m_category = "Custom Controls" 'localizable text
		MyBase.m_message = "Jallenex Image Viewer Extract Tool" 'localizable text
		MyBase.m_toolTip = "Jallenex Extract Tool" 'localizable text
		MyBase.m_name = "ExtractTool" 'unique id, non-localizable (e.g. "MyCategory_ArcMapCommand")
		Try
			' A missing or invalid embedded bitmap is only traced, so the command is still
			' created, just without its image.
			MyBase.m_bitmap = New Bitmap(GetType(ExtractTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.ExtractTool.bmp"))
		Catch ex As Exception
			System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
		End Try
	End Sub

	''' <summary>
	''' Occurs when this command is created
	''' </summary>
	''' <param name="hook">Instance of the application</param>
	Public Overrides Sub OnCreate(ByVal hook As Object)
		If hook IsNot Nothing Then
			m_application = CType(hook, IApplication)

			' The hook object is also cast to the window manager, which OnClick uses to find the
			' viewer window.
			m_pDockWinMgr = CType(hook, IDockableWindowManager)

			'Disable if it is not ArcMap
			If TypeOf hook Is IMxApplication Then
				MyBase.m_enabled = True
			Else
				MyBase.m_enabled = False
			End If

		End If
		m_pMxDoc = m_application.Document
		' Kept for Enabled, which reads this extension's state each time it is queried.
		m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")

		ClearAllTools()
		' A new tool starts unchecked; only a click checks it.
		m_checked = False
	End Sub


	''' <summary>
	''' Occurs when this command is clicked
	''' </summary>
	Public Overrides Sub OnClick()

		Dim pUID As UID = New UIDClass
		pUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"

		' The window's UserData must be a PictViewForm, because the cast below does not check its
		' type.
		m_pDockWin = m_pDockWinMgr.GetDockableWindow(pUID)

		m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)
		' Calls the page's setTool script function with the argument "ExtractTool" to switch the
		' viewer to extraction.
		m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"ExtractTool"})

		' ClearAllTools also unchecks this tool by its own ClassId, so checking must come after
		' it, or the tool would end up unchecked.
		ClearAllTools()
		m_checked = True
	End Sub

	Public Overrides ReadOnly Property Enabled() As Boolean
		Get
			' Availability depends only on the extension: the enabled state returns True, while
			' any other state, or no extension found, returns False.
			If Not m_pExt Is Nothing Then

				If m_pExt.State = esriExtensionState.esriESEnabled Then
					Return True
				Else
					Return False
				End If

			Else
				Return False
			End If

		End Get

	End Property


	''' <summary>
	''' Public so that late-bound Pressed calls, such as those in ClearAllTools, can reach it.
	''' </summary>
	Public Sub Pressed(ByVal state As Boolean)
		m_checked = state
	End Sub

	'Clear all tool in ArcMap
	Private Sub ClearAllTools()
		' Each block reuses one UID, finds the command with that id across the document's command
		' bars and unchecks it with a late-bound Pressed(False), so each listed command must
		' expose that method.
		Dim pUID As UID = New UIDClass
		Dim pCommandBars As ICommandBars

		Dim pCommandItem As ICommandItem

		pUID.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)

		pUID.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)


		pUID.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)

		pUID.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)

		pUID.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)

		pUID.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)


		pUID.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)

		pUID.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)


		' This is this tool's own ClassId, so it is unchecked here as well.
		pUID.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
		pCommandBars = m_application.Document.CommandBars
		pCommandItem = pCommandBars.Find(pUID, False, False)
		CObj(pCommandItem.Command).Pressed(False)

	End Sub

#End Region

End Class
