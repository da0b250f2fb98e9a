''' <summary>
''' Hidden, not closed, by both buttons; Save first persists the checkboxes through saveRegSettings,
''' while Cancel only hides.
''' </summary>
Public Class frmSettings

    Private Sub cmdSetCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetCancel.Click
        Me.Hide()
    End Sub

    Private Sub cmdSetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetSave.Click
        saveRegSettings()
        Me.Hide()
    End Sub
End Class
