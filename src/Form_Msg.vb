''' <summary>
''' Message form that hides itself when _L_Bln is clicked.
''' </summary>
Public Class Form_Msg

    ' クリックで閉じる
    Private Sub _T_Bln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _L_Bln.Click
        ' Hiding rather than closing leaves the form undisposed, so it can be shown again.
        Me.Hide()
    End Sub

End Class
