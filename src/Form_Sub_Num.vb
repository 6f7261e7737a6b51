''' <summary>
''' Lets the keyboard close the numeric input form: Escape hides it with Cancel, Enter hides it with
''' OK, and any exception is logged before the key goes to the base handler.
''' </summary>
Public Class Form_Sub_Num

   Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
      Try
         If (keyData And Keys.KeyCode) = Keys.Escape Then
            '==== Escapeキーが押されたとき
            Me.Hide()                                     '---- ウィンドウ非表示
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            ' Returning True marks the key handled, so the base handler never acts on it.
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
