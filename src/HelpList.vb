''' <summary>
''' The look-up list that HelpShow shows: Enter or a double-click picks the current row, Escape
''' closes it without a pick.
''' </summary>
Public Class HelpList
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                If dgvHelp.CurrentRow IsNot Nothing Then Me.DialogResult = DialogResult.OK
                Return True
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub dgvHelp_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHelp.CellDoubleClick
        If e.RowIndex >= 0 Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
