''' <summary>
''' Non-modal window that lists the log lines of a run; the handlers enable Close at the end.
''' </summary>
Public Class frmProgress

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
