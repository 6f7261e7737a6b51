Public Class Form_List
    Private Sub _LV_Scd_IndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _LV_Scd.SelectedIndexChanged
        Try
            ' Returns when nothing is selected or while _LVNop is set, so selection changes made
            ' under that flag neither select an item nor redraw.
            If (_LV_Scd.SelectedItems.Count = 0) OrElse (_LVNop) Then Return
            _SelIdx = _LV_Scd.SelectedIndices(0)
            _ItemSel(_SelIdx)
            ' Request flags change only when _Stay was already true on entry; the two-pane case
            ' sets only its own pair, and the other case clears the options, calendar and list
            ' requests.
            If _Stay Then
                If _Rq2Pain Then
                    _RqGraf2P = True
                    _RqOpt2P = False
                Else
                    _RqGraf1P = True
                    _RqOpt1P = False
                    _RqCal1P = False
                    _RqList1P = False
                End If
            End If
            _Stay = True
            _ChgDspMode()        'これを実施すると即試行されるので_Stayを先にtrueとする
            _Graf()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _LV_Memo_IndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _LV_Memo.SelectedIndexChanged
        Try
            ' When _Rq2Pain is set, a memo selection changes no flags.
            If _Rq2Pain Then Return
            _RqGraf1P = True
            _RqOpt1P = False
            _RqCal1P = False
            _RqList1P = False
            _ChgDspMode()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Class
