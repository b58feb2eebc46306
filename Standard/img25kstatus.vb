''' <summary>
''' Status window whose statusclose button simply closes the form.
''' </summary>
Public Class img25kstatus

    Private Sub statusclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles statusclose.Click
        Close()
    End Sub
End Class
