Public Class frmOption

    ''' <summary>
    ''' Runs once as the dialog loads, so edits survive a switch to another window; assigning
    ''' Value throws if a count lies outside the control's range, 0 to 100 by default.
    ''' </summary>
    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        nudRows.Value = RowCount
        nudColumns.Value = ColumnCount
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        RowCount = Convert.ToInt32(nudRows.Value)
        ColumnCount = Convert.ToInt32(nudColumns.Value)
        ' The caller saves only on OK.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
End Class
