''' <summary>
''' Shows a window that the left mouse button drags and that steps through images. _FormDrag and
''' _DragPnt are shared by the mouse handlers: a press records the point, each move shifts the
''' window by the offset from that point, and a release stops the drag. The arrow buttons keep
''' _SelImgIdx within 0 to _ImgCnt - 1 before calling _PreView, and the menu items pass _SelImg on.
''' Each event handler sends any exception to _LogOut.
''' </summary>
Public Class Form_Pic

    Sub New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        AddHandler Me.MouseDown, AddressOf Me_MouseDown
        AddHandler Me.MouseMove, AddressOf Me_MouseMove
        ' The picture fills the window, so it takes the same drag.
        AddHandler _PB.MouseDown, AddressOf Me_MouseDown
        AddHandler _PB.MouseMove, AddressOf Me_MouseMove
    End Sub

#Region "クラス変数"
    Private _FormDrag As Boolean ' フォームをドラッグ中かどうか
    Private _DragPnt As Point ' ドラッグ開始位置
#End Region

    Private Sub Me_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, _PB.DoubleClick
        Try
            ' Hide keeps the form object, so it can be shown again with its fields as they were.
            Me.Hide()
        Catch ex As Exception
            _LogOut(ex)
        Finally

        End Try
    End Sub

    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' The left button starts dragging the borderless window from the point pressed.
            If e.Button = MouseButtons.Left Then
                _FormDrag = True
                _DragPnt = e.Location
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub Me_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If _FormDrag Then
                ' Worked example: with the window at (100, 50), a press at (10, 10) and a move to
                ' (15, 12), the window goes to (105, 52). This puts the pressed point back under
                ' the pointer.
                Me.Location = New Point(Me.Left + e.X - _DragPnt.X, Me.Top + e.Y - _DragPnt.Y)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub Me_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, _PB.MouseUp
        Try
            ' Clearing the flag stops later moves made with no button held from shifting the
            ' window.
            _FormDrag = False
        Catch ex As Exception
            _LogOut(ex)
        Finally

        End Try
    End Sub

    Private Sub _B_Prv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Prv.Click
        ' プレビュー ←クリック
        Try
            _SelImgIdx -= 1
            ' At index 0 the decrement gives -1, which is reset to 0, so the first image is shown
            ' again.
            If _SelImgIdx < 0 Then
                _SelImgIdx = 0
            End If
            _PreView(False, False)
        Catch ex As Exception
            _LogOut(ex)
        Finally

        End Try
    End Sub

    Private Sub _B_Nxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Nxt.Click
        ' プレビュー →クリック
        Try
            _SelImgIdx += 1
            ' With _ImgCnt of 0 the bound is -1, so the index is set to -1.
            If _SelImgIdx > _ImgCnt - 1 Then
                _SelImgIdx = _ImgCnt - 1
            End If
            _PreView(False, False)
        Catch ex As Exception
            _LogOut(ex)
        Finally

        End Try
    End Sub

    Private Sub _B_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Close.Click
        ' クローズボタン クリック
        Try
            Me.Hide()
        Catch ex As Exception
            _LogOut(ex)
        Finally

        End Try
    End Sub

    Private Sub _MI_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Open.Click
        ' 開く
        Try
            _ExcPgm(_SelImg)
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

    Private Sub _MI_RotR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_RotR.Click
        ' 右回転
        Try
            _RotFile(_SelImg, "R")
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

    Private Sub _MI_RotL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_RotL.Click
        ' 左回転
        Try
            _RotFile(_SelImg, "L")
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

    Private Sub _MI_RotNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_RotNon.Click
        ' 元に戻す
        Try
            _RotFile(_SelImg, "N")
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

    Private Sub _MI_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Del.Click
        ' 削除
        Try
            _RmvFile(_SelImg)
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

    Private Sub _MI_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Close.Click
        ' ウィンドウを閉じる
        Try
            Me.Hide()
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub
End Class
