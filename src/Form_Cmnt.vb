''' <summary>
''' Collects a comment for _Form_Graf._TB_Comment from the _T_Cmt box. Escape clears that target,
''' hides the form and reports Cancel. A plain Enter copies the box text over and hides the form,
''' while Ctrl+Enter or Shift+Enter adds a line break instead. Each edit turns "//" or full-width
''' "／／" into "|" and resizes the form to the line count.
''' </summary>
Public Class Form_Cmnt

  ''' <summary>
  ''' FormのEscキーを操作する
  ''' キーイベントを、どのコントロールで受け取っていても 
  ''' 必ずフォーム上で処理されるようにする
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
    Try
      If (keyData And Keys.KeyCode) = Keys.Escape Then
        _Form_Graf._TB_Comment.Text = "" : Me.Hide()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel : Return True
      End If
      If (keyData And Keys.KeyCode) = Keys.Enter Then
        If (keyData And Keys.Control) = Keys.Control OrElse
         (keyData And Keys.Shift) = Keys.Shift Then
          ' The caret is moved to the end because assigning Text otherwise leaves the caret at the
          ' start.
          _T_Cmt.Text += vbCrLf : _T_Cmt.SelectionStart = _T_Cmt.Text.Length
        Else
          _Form_Graf._TB_Comment.Text = _T_Cmt.Text : Me.Hide()
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Return True
      End If
    Catch ex As Exception
      _LogOut(ex)
    End Try
    Return MyBase.ProcessDialogKey(keyData)
  End Function

  Private Sub _T_Cmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _T_Cmt.TextChanged
    Try
      ' Assigning Text here raises TextChanged again, but that pass finds no "//" left, so it does
      ' not repeat.
      If _T_Cmt.Text.IndexOf("//") > -1 Then _T_Cmt.Text = _T_Cmt.Text.Replace("//", "|")
      If _T_Cmt.Text.IndexOf("／／") > -1 Then _T_Cmt.Text = _T_Cmt.Text.Replace("／／", "|")
      ' Height is 19 per line, so 3 lines give 57; an empty box has zero lines and still gets 19.
      Me.Height = Math.Max(1, _T_Cmt.Lines.Length) * 19
    Catch ex As Exception
      _LogOut(ex)
    End Try
  End Sub
End Class
