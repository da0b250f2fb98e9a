''' <summary>
''' Close button hides, not disposes, the about window, so it can reopen.
''' </summary>
Public Class frmAbout

    Private Sub cmdAboutClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAboutClose.Click
        Me.Hide()
    End Sub
End Class
