Imports System.Text
Imports System.Net

Public Class FeedbackForm
    ''' <summary>
    ''' Numeric codes for the feedback type; the chosen member's number is what gets posted as the
    ''' type field.
    ''' </summary>
    Enum RequestType As Integer
        RTInvalid = 0
        RTFeature = 20
        RTGeneral = 19
        RTBug = 1
    End Enum
    Enum ExperienceType As Integer
        ETInvalid = 0
        ETExcellent = 1
        ETGood = 2
        ETAverage = 3
        ETBelowAverage = 4
        ETPoor = 5
    End Enum


    ''' <summary>
    ''' Validates the form, builds a URL-encoded POST body from the inputs and system details, then
    ''' sends it and closes the form on success.
    ''' </summary>
    Private Sub FBSendBn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FBSendBn.Click
        Dim experienceStr As String
        Dim vers As System.OperatingSystem
        Dim sysInfo, version As String
        Dim selectedType As Object
        Dim response As String
        Dim feedbackStr As New System.Text.StringBuilder

        sysInfo = "Windows XP"
        version = "10.0.3."

        vers = System.Environment.OSVersion
        ' Builds a string such as "<OS full name> Service Pack 3 (5.1.2600.196608)": the OS name,
        ' then the service pack, then the version in brackets.
        sysInfo = My.Computer.Info.OSFullName
        sysInfo += " " & vers.ServicePack
        sysInfo += " (" & vers.Version.ToString() & ")"

        version = My.Application.Info.Version.ToString()

        ' Each check below shows a message and exits before anything is sent, so the first missing
        ' field stops the submission.
        If Not (BugReportRB.Checked Or GenFeedBackRB.Checked Or FeatureReqRB.Checked) Then
            MsgBox(" Please select a Feedback Type ")
            Exit Sub
        End If
        If FBSummaryTxBx.Text.Length < 1 Then
            MsgBox(" Please enter the Summary information ")
            Exit Sub
        Else
            'The comment field doesn't like line breaks, so replace them with spaces.
            FBCommentTx.Text = FBCommentTx.Text.Replace(vbCr, " ")
            ' Line breaks are replaced before the emptiness check, so a comment made only of line
            ' breaks becomes spaces and passes.
            FBCommentTx.Text = FBCommentTx.Text.Replace(vbLf, " ")

            If FBCommentTx.Text.Length < 1 Then
                MsgBox(" Please enter the Comments information ")
                Exit Sub
            End If
        End If
        ' The e-mail field is only checked for being non-empty, not for its format.
        If FBEmailTx.Text.Length < 1 Then
            MsgBox(" Please enter Your E-mail address ")
            Exit Sub
        End If
        If Not (FBExcellentRB.Checked Or FBGoodRB.Checked Or FBAverageRB.Checked Or FBBelowAverageRB.Checked Or FBPoorRB.Checked) Then
            MsgBox(" Please select an Overall Experience Type ")
            Exit Sub
        End If

        'Populate request type and overall experience
        selectedType = FeedbackForm.RequestType.RTGeneral
        ' The checks above guarantee that one of these options is selected, so the RTGeneral
        ' default only stands when General Feedback is picked.
        If FeatureReqRB.Checked Then
            selectedType = FeedbackForm.RequestType.RTFeature
        ElseIf GenFeedBackRB.Checked Then
            selectedType = FeedbackForm.RequestType.RTGeneral
        ElseIf BugReportRB.Checked Then
            selectedType = FeedbackForm.RequestType.RTBug
        End If

        ' The rating counts down from "5-Excellent" to "1-Poor".
        experienceStr = "3-Average"
        If FBExcellentRB.Checked Then
            experienceStr = "5-Excellent"
        ElseIf FBGoodRB.Checked Then
            experienceStr = "4-Good"
        ElseIf FBAverageRB.Checked Then
            experienceStr = "3-Average"
        ElseIf FBBelowAverageRB.Checked Then
            experienceStr = "2-Below Average"
        ElseIf FBPoorRB.Checked Then
            experienceStr = "1-Poor"
        End If
        Dim contentType As String = "application/x-www-form-urlencoded"
        feedbackStr.Append("project=10243&type=")
        ' The enum is boxed in an Object, and GetHashCode on an Integer-based enum gives its
        ' numeric value, so a feature request sends "type=20".
        feedbackStr.Append(selectedType.GetHashCode.ToString)
        feedbackStr.Append("&summary=")
        ' UrlEncode escapes reserved characters and turns spaces into '+', so user text cannot
        ' break the key=value pairs.
        feedbackStr.Append(WebUtility.UrlEncode(FBSummaryTxBx.Text))
        feedbackStr.Append("&description=")
        feedbackStr.Append(WebUtility.UrlEncode(FBCommentTx.Text))
        feedbackStr.Append("&feedback=")
        feedbackStr.Append(WebUtility.UrlEncode(experienceStr))
        feedbackStr.Append("&sysInfo=")
        feedbackStr.Append(WebUtility.UrlEncode(sysInfo))
        feedbackStr.Append("&organization=")
        feedbackStr.Append("&version=")
        feedbackStr.Append(version)
        feedbackStr.Append("&user=")
        feedbackStr.Append(WebUtility.UrlEncode(FBEmailTx.Text))
        'Use the easy http web function to post this

        FBSendBn.Text = "Sending..."
        ' Repaints now so "Sending..." is visible before the blocking send call.
        Me.Update()
        Me.Cursor = Cursors.WaitCursor
        Try
            response = CStr(EasyHttp.Send("http://feedback.aerialview.example/shared/feedback/feedback.php", feedbackStr.ToString, EasyHttp.HTTPMethod.HTTP_POST, ""))
            ' The form closes only if Send returns without throwing; on any exception the entered
            ' text stays so the user can retry.
            Me.Close()
        Catch ex As Exception
            FBSendBn.Text = "Send"
            Me.Update()
            MsgBox("We have experienced an error and your comments were not received. Your feedback is very important to us. Please try again or contact customer support.")
        End Try
        ' Runs after either outcome, so the wait cursor never stays set.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Closes the form without validating or sending anything.
    ''' </summary>
    Private Sub BFCancelBn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BFCancelBn.Click
        Me.Close()
    End Sub

End Class
