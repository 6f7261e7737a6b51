Public Class Form_Sub_Num

   ''' <summary>
   ''' Runs before the number box handles the key. Masking with KeyCode ignores modifiers, so
   ''' Shift+Enter also accepts.
   ''' </summary>
   Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
      Try
         ' Escape also clears the comment box on _Form_Graf, not anything in this window.
         If (keyData And Keys.KeyCode) = Keys.Escape Then
            '==== Escapeキーが押されたとき
            _Form_Graf._TB_Comment.Text = ""       '---- 入力欄をクリア
            Me.Hide()                                     '---- ウィンドウ非表示
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return True
         End If
         If (keyData And Keys.KeyCode) = Keys.Enter Then
            '==== Enterキーが押されたとき
            Me.Hide()                                     '---- ウィンドウ非表示
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Return True
         End If
      Catch ex As Exception
         _LogOut(ex)
      End Try
      Return MyBase.ProcessDialogKey(keyData)
   End Function

End Class
