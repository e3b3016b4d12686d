Public Class JallenexTermsForm

    Public accept As Integer = 2
    Private WithEvents ConfirmForm As AgreeTermsConfirmForm = New AgreeTermsConfirmForm

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'declare variables
        Dim appPath As String = ""
        Dim version As String = ""

        'get the path to the current user's application data dir
        appPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        Dim fname As String = appPath + "\Jallenex"

        'if the jallenex dir doesnt exist create 
        If Not IO.Directory.Exists(fname) Then
            IO.Directory.CreateDirectory(fname)
        End If

        'get the version of the dll
        version = My.Application.Info.Version.ToString

        ' For example, this gives the path %AppData%\Jallenex\NAVAgree.txt.
        fname += "\NAVAgree.txt"

        DialogResult = Windows.Forms.DialogResult.OK
        ' DialogResult.OK converts to a nonzero value, so this branch runs on every click, and the
        ' form closes once the handler returns.
        If Me.DialogResult Then

            If Not IO.File.Exists(fname) Then

                ' File number 1 is fixed here; FileOpen raises an error if number 1 is already
                ' open elsewhere in the program.
                FileOpen(1, fname, OpenMode.Output)
                PrintLine(1, version)
                FileClose(1)
                ' accept stays at its starting value 2 unless the file was written.
                accept = 1
            Else

                'delete the file
                IO.File.Delete(fname)

                FileOpen(1, fname, OpenMode.Output)

                ' Print text.
                PrintLine(1, version)

                ' Flush the buffer and close the file.
                FileClose(1)

                accept = 1
            End If

        End If 'end if the user accepted

    End Sub

    Private Sub NotAcceptBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotAcceptBtn.Click
        'create the confirm form
        Dim conf As New AgreeTermsConfirmForm
        'show the confirm form
        conf.Show()

    End Sub

    ''' <summary>
    ''' Closes and disposes this dialog when ConfirmForm raises TermsClose, so the instance cannot
    ''' be shown again.
    ''' </summary>
    Private Sub TermsClose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmForm.TermsClose
        Me.Close()

        Me.Dispose()

    End Sub

End Class
