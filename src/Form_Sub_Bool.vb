''' <summary>
''' Turns Escape into a Cancel result and Enter into an OK result, hiding the form first in both
''' cases, and passes every other key on to the base dialog key handling.
''' </summary>
Public Class Form_Sub_Bool

   Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
      Try

         ' Masking with KeyCode drops the modifier bits, so Shift+Escape or Ctrl+Escape also
         ' cancels.
         If (keyData And Keys.KeyCode) = Keys.Escape Then
            '==== Escapeキーが押されたとき
            Me.Hide()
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
