''' <summary>
''' Shows a progress bar dialog. The constructor enables and shows the bar. ShowProgress sets the
''' value and pumps messages so the bar repaints while the caller works on the UI thread. A value
''' outside the bar's Minimum and Maximum raises ArgumentOutOfRangeException.
''' </summary>
Public Class ProgressDlg

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ProgressBar1.Enabled = True
        ProgressBar1.Refresh()
        ProgressBar1.Update()
        ProgressBar1.Focus()
        ProgressBar1.Show()
    End Sub

    Public Sub ShowProgress(ByVal Val As Integer)
        ProgressBar1.Value = Val
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
