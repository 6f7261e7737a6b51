''' <summary>
''' Handles Escape and Enter for the text input form; Enter held with Shift or Control appends a
''' line break to _TB_Sub, while plain Enter hides the form.
''' </summary>
Public Class Form_Sub_Text

   Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
      Try
         If (keyData And Keys.KeyCode) = Keys.Escape Then
            '==== Escapeキーが押されたとき
            Me.Hide()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return True
         End If
         If (keyData And Keys.KeyCode) = Keys.Enter Then
            '==== Enterキーが押されたとき
            If (keyData And Keys.Control) = Keys.Control OrElse (keyData And Keys.Shift) = Keys.Shift Then
               '---- コントロールキーが押されたとき
               _TB_Sub.Text &= vbCrLf
               ' Moving the caret to the end of the appended text puts further typing on the new
               ' last line.
               _TB_Sub.SelectionStart = _TB_Sub.Text.Length
            Else
               Me.Hide()                                     '---- ウィンドウ非表示
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Return True
         End If
      Catch ex As Exception
         _LogOut(ex)
      End Try
      Return MyBase.ProcessDialogKey(keyData)
   End Function
End Class
