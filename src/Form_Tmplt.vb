Public Class Form_Tmplt

    ''' <summary>
    ''' Any change hides the window, including arrow keys or setting SelectedIndex in code.
    ''' </summary>
    Private Sub _LB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _LB.SelectedIndexChanged
        Try
            '==== リストボックスの選択が変わったとき
            Me.Hide()
            ' Mono leaves the main window disabled after a modal form is only hidden.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Class
