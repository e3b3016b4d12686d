''' <summary>
''' Dialog whose OK button closes it with an OK result, and whose link label opens its link data:
''' text containing "http" is started as given, anything else is prefixed with "mailto:" first.
''' </summary>
Public Class CustomMessageBox


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub msglabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles msglabel2.LinkClicked
        Dim link As String = CStr(e.Link.LinkData)

        If (msglabel2.Text.Contains("http")) Then
            Diagnostics.Process.Start(link)
        Else
            Diagnostics.Process.Start("mailto:" + link)
        End If

    End Sub
End Class
