''' <summary>
''' Form that previews and prints one shared PrintDocument, _PD, in the preview control _PPC. Each
''' change of printer, paper, orientation or margin calls _PrtPrvw, which attaches _PD to the
''' preview again and runs _PrtSub to copy the form's settings onto _PD and reset the page and line
''' counters. The print button runs _PrtSub and then _PD.Print. _PD_PrintPage picks the drawing
''' routine for each page from the _PrtSearch and _PrtMonth flags. Every handler logs exceptions
''' through _LogOut instead of passing them on.
''' </summary>
Public Class Form_Prt

#Region "イベント処理"

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _controlfp(_MCW_EW, _EM_INVALID)
            ' Scales the preview pages to fit the control.
            _PPC.AutoZoom = True
            _PrtPrvw()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Prt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Prt.Click
        Try
            ' Settings and counters must be reset first, or the printout would continue from the
            ' counters the preview left behind.
            _PrtSub()
            _PD.Print()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Close.Click
        Try
            Hide()
            DialogResult = DialogResult.Cancel   ' Mono gives the other windows back only once a dialog's result is set
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _RB_H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _RB_H.Click
        Try
            ' Landscape still holds the orientation from the last _PrtSub, so default margins are
            ' applied only on a real switch from portrait, and user margins survive a repeat
            ' click.
            If _PD.DefaultPageSettings.Landscape = False Then
                _TB_TopMgn.Text = "15"
                _TB_LftMgn.Text = "5"
            End If
            _PrtPrvw()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _RB_V_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _RB_V.Click
        Try
            ' Same rule in reverse: portrait defaults apply only when coming from landscape.
            If _PD.DefaultPageSettings.Landscape = True Then
                _TB_TopMgn.Text = "10"
                _TB_LftMgn.Text = "15"
            End If
            _PrtPrvw()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _CbB_Prtr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CbB_Prtr.SelectedIndexChanged
        Try
            _PD.PrinterSettings.PrinterName = _CbB_Prtr.Text
            _CbB_Ppr.Items.Clear()
            _CbB_Ppr.DisplayMember = "PaperName"
            Dim idx As Integer = -1
            Dim wks As Integer = -1
            ' Picks the first paper whose name contains "a4" or "a-4" in any case; for Letter, A4,
            ' A4 Rotated it selects index 1, otherwise index 0. With no papers, index 0 throws and
            ' is logged.
            For Each ps As System.Drawing.Printing.PaperSize In _PD.PrinterSettings.PaperSizes
                _CbB_Ppr.Items.Add(ps)
                idx = idx + 1
                If ps.PaperName.ToLower.IndexOf("a4") > -1 OrElse ps.PaperName.ToLower.IndexOf("a-4") > -1 Then
                    If wks = -1 Then
                        wks = idx
                    End If
                End If
            Next
            If wks > -1 Then
                ' Setting the index also raises _CbB_Ppr_SelectedIndexChanged, which rebuilds the
                ' preview as well.
                _CbB_Ppr.SelectedIndex = wks
            Else
                _CbB_Ppr.SelectedIndex = 0
            End If
            _PrtPrvw()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _CbB_Ppr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CbB_Ppr.SelectedIndexChanged
        Try
            _PrtPrvw()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _TB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _TB_TopMgn.Leave, _TB_LftMgn.Leave, _TB_R_Itemgn.Leave, _TB_BtmMgn.Leave
        Try
            Dim wkTB As TextBox = CType(sender, TextBox)
            ' Tag holds the text last previewed, so leaving an unchanged box skips a rebuild; Tag
            ' must be non-null.
            If wkTB.Tag.ToString <> wkTB.Text Then
                wkTB.Tag = wkTB.Text
                _PrtPrvw()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "印刷プレビュー"

    Public Sub _PrtPrvw()
        Try
            ' Clearing and then reassigning the document makes the control take up _PD again
            ' before it is invalidated.
            _PPC.Document = Nothing
            _PPC.Document = _PD
            _PrtSub()
            ' Each rebuild returns the view to the first page.
            _PPC.StartPage = 0
            _PPC.InvalidatePreview()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _PrtSub()
        Try
            _PD.PrinterSettings.PrinterName = _CbB_Prtr.Text
            ' Mono's preview leaves its own controller on the document; _PD.Print goes to the
            ' printer. The preview puts its controller back each time it draws.
            _PD.PrintController = New Printing.StandardPrintController
            _PD.PrinterSettings.Copies = _UD_Copy.Value
            ' SelectedItem is one of the PaperSize objects that the printer handler added.
            _PD.DefaultPageSettings.PaperSize = _CbB_Ppr.SelectedItem
            ' The page routines read these counters, so each render starts again from the first
            ' page with empty totals.
            _CurLin = 0 : _CurPag = 0
            _TtlTime = 0 : _TtlCnt = 0
            If _RB_V.Checked Then
                _PD.DefaultPageSettings.Landscape = False
            Else
                _PD.DefaultPageSettings.Landscape = True
            End If
            If _PrtMonth = True Then
                ' Month printouts show two pages at once: side by side in portrait, stacked in
                ' landscape.
                If _RB_V.Checked Then
                    _PPC.Columns = 2 : _PPC.Rows = 1
                Else
                    _PPC.Columns = 1 : _PPC.Rows = 2
                End If
            Else
                _PPC.Columns = 1 : _PPC.Rows = 1
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "印刷"

    Public Sub _PD_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' Search output takes priority over month output when both flags are set; day output
            ' is the fallback.
            If _PrtSearch = True Then
                _WkPrtSearch(e)
            ElseIf _PrtMonth = True Then
                _WkPrtMonth(e)
            Else
                _WkPrtDay(e)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

End Class
