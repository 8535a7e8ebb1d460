Public Class frmRegHinweis
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Hands the configured key page to the shell, which opens it with its default handler;
        ' under Mono shell execute does not reach the desktop's opener, so xdg-open gets it.
        If Type.GetType("Mono.Runtime") Is Nothing Then
            Process.Start(My.Settings.ShareItKeyPage)
        Else
            Process.Start("xdg-open", My.Settings.ShareItKeyPage)
        End If
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
