''' <summary>
''' Detail form whose only shown action, its menu item, closes it.
''' </summary>
Public Class frmReportItemDetail

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
