''' <summary>
''' Terms confirmation dialog. Yes raises the shared TermsClose event, passing this form and
''' Nothing, then closes and disposes the form. No closes and disposes it without raising the event.
''' </summary>
Public Class AgreeTermsConfirmForm

    Public Delegate Sub TermsCloseEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Shared Event TermsClose As TermsCloseEventHandler

    Private Sub YesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesButton.Click
        RaiseEvent TermsClose(Me, Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub NoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoButton.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
