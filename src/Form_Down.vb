''' <summary>
''' Shows a countdown warning before the shutdown, restart or sleep action chosen by the shared
''' _ShutDownMode (1 to 4). Each time the form becomes visible, it sets its title and message,
''' resets the count to 300 and starts _TimeSD. Each tick lowers the count and rewrites the message.
''' At zero, or on OK, it calls _ShtDwnRbtSub with the mode. Cancel only stops the timer.
''' </summary>
Public Class Form_Down

  ''' <summary>
  ''' Ticks left before acting; 300 matches the five minutes in the opening message.
  ''' </summary>
  Private _Zan As Integer = 300

  Private Sub Me_Down_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
    Try
      If Me.Visible Then
        Select Case _ShutDownMode
          Case 1 : _Form_Down.Text = "シャットダウン"
            _Form_Down._L_Warn.Text = "あと5分でシャットダウンします"
          Case 2 : _Form_Down.Text = "再起動"
            _Form_Down._L_Warn.Text = "あと5分で再起動します"
          Case 3 : _Form_Down.Text = "スリープ"
            _Form_Down._L_Warn.Text = "あと5分でスリープします"
          Case 4 : _Form_Down.Text = "スリープ(復帰)"
            _Form_Down._L_Warn.Text = "あと5分でスリープします"
        End Select
        ' Resetting here makes every new showing restart the full countdown.
        _Zan = 300
        _TimeSD.Start()
      End If
    Catch ex As Exception
      _LogOut(ex)
    End Try
  End Sub

  Private Sub _B_Cnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Cnl.Click
    Try
      _TimeSD.Stop() : Me.Hide()
    Catch ex As Exception
      _LogOut(ex)
    End Try
  End Sub

  Private Sub _B_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_OK.Click
    Try
      _TimeSD.Stop() : Me.Hide()
      _ShtDwnRbtSub(_ShutDownMode)
      ' Only modes 1 and 2 close _Form_Base; the sleep modes keep the application open.
      If _ShutDownMode < 3 Then _Form_Base.Close()
    Catch ex As Exception
      _LogOut(ex)
    End Try
  End Sub

  Private Sub _TimeSD_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _TimeSD.Tick
    Try
      _Zan -= 1
      If _Zan <= 0 Then
        ' The timer is stopped before acting so the action runs only once.
        _TimeSD.Stop() : _Zan = 0 : Me.Hide()
        _ShtDwnRbtSub(_ShutDownMode)
        If _ShutDownMode < 3 Then _Form_Base.Close()
      End If
      If _ShutDownMode = 1 Then
        ' For example, 125 ticks left gives 2分5秒.
        _L_Warn.Text = "後" + CStr(_Zan \ 60) + "分" + CStr(_Zan Mod 60) + "秒でシャットダウンします"
      ElseIf _ShutDownMode = 2 Then
        _L_Warn.Text = "後" + CStr(_Zan \ 60) + "分" + CStr(_Zan Mod 60) + "秒で再起動します"
      Else
        _L_Warn.Text = "後" + CStr(_Zan \ 60) + "分" + CStr(_Zan Mod 60) + "秒でスリープします"
      End If
    Catch ex As Exception
      _LogOut(ex)
    End Try

  End Sub
End Class
