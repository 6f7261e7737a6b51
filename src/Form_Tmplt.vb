Public Class Form_Tmplt

    ''' <summary>
    ''' Any change hides the window, including arrow keys or setting SelectedIndex in code.
    ''' </summary>
    Private Sub _LB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _LB.SelectedIndexChanged
        Try
            '==== リストボックスの選択が変わったとき
            Me.Hide()
            Me.DialogResult = DialogResult.Cancel   ' Mono gives the other windows back only once a dialog's result is set
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Class
