<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Prt
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents _B_Close As System.Windows.Forms.Button
    Friend WithEvents _B_Prt As System.Windows.Forms.Button
    Friend WithEvents _CbB_Ppr As System.Windows.Forms.ComboBox
    Friend WithEvents _CbB_Prtr As System.Windows.Forms.ComboBox
    Friend WithEvents _Grp_Mgn As System.Windows.Forms.GroupBox
    Friend WithEvents _Grp_Orient As System.Windows.Forms.GroupBox
    Friend WithEvents _IL As System.Windows.Forms.ImageList
    Friend WithEvents _L01 As System.Windows.Forms.Label
    Friend WithEvents _L02 As System.Windows.Forms.Label
    Friend WithEvents _L03 As System.Windows.Forms.Label
    Friend WithEvents _L04 As System.Windows.Forms.Label
    Friend WithEvents _L05 As System.Windows.Forms.Label
    Friend WithEvents _L06 As System.Windows.Forms.Label
    Friend WithEvents _L07 As System.Windows.Forms.Label
    Friend WithEvents _P1 As System.Windows.Forms.Panel
    Friend WithEvents _P2 As System.Windows.Forms.Panel
    Friend WithEvents _PPC As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents _RB_H As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_V As System.Windows.Forms.RadioButton
    Friend WithEvents _Sp As System.Windows.Forms.Splitter
    Friend WithEvents _Sts As System.Windows.Forms.StatusBar
    Friend WithEvents _TB_BtmMgn As System.Windows.Forms.TextBox
    Friend WithEvents _TB_LftMgn As System.Windows.Forms.TextBox
    Friend WithEvents _TB_R_Itemgn As System.Windows.Forms.TextBox
    Friend WithEvents _TB_TopMgn As System.Windows.Forms.TextBox
    Friend WithEvents _TT04 As System.Windows.Forms.ToolTip
    Friend WithEvents _UD_Copy As System.Windows.Forms.NumericUpDown

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Prt))
        Me._B_Close = New System.Windows.Forms.Button
        Me._B_Prt = New System.Windows.Forms.Button
        Me._CbB_Ppr = New System.Windows.Forms.ComboBox
        Me._CbB_Prtr = New System.Windows.Forms.ComboBox
        Me._Grp_Mgn = New System.Windows.Forms.GroupBox
        Me._TB_TopMgn = New System.Windows.Forms.TextBox
        Me._L03 = New System.Windows.Forms.Label
        Me._TB_R_Itemgn = New System.Windows.Forms.TextBox
        Me._L04 = New System.Windows.Forms.Label
        Me._L06 = New System.Windows.Forms.Label
        Me._TB_BtmMgn = New System.Windows.Forms.TextBox
        Me._TB_LftMgn = New System.Windows.Forms.TextBox
        Me._L05 = New System.Windows.Forms.Label
        Me._Grp_Orient = New System.Windows.Forms.GroupBox
        Me._RB_H = New System.Windows.Forms.RadioButton
        Me._RB_V = New System.Windows.Forms.RadioButton
        Me._IL = New System.Windows.Forms.ImageList(Me.components)
        Me._L01 = New System.Windows.Forms.Label
        Me._L02 = New System.Windows.Forms.Label
        Me._L07 = New System.Windows.Forms.Label
        Me._P1 = New System.Windows.Forms.Panel
        Me._UD_Copy = New System.Windows.Forms.NumericUpDown
        Me._P2 = New System.Windows.Forms.Panel
        Me._PPC = New System.Windows.Forms.PrintPreviewControl
        Me._Sp = New System.Windows.Forms.Splitter
        Me._Sts = New System.Windows.Forms.StatusBar
        Me._TT04 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Grp_Mgn.SuspendLayout()
        Me._Grp_Orient.SuspendLayout()
        Me._P1.SuspendLayout()
        CType(Me._UD_Copy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._P2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_B_Close
        '
        Me._B_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._B_Close.Location = New System.Drawing.Point(81, 549)
        Me._B_Close.Name = "_B_Close"
        Me._B_Close.Size = New System.Drawing.Size(49, 24)
        Me._B_Close.TabIndex = 7
        Me._B_Close.Text = "閉じる"
        Me._TT04.SetToolTip(Me._B_Close, "このダイアログを閉じます")
        '
        '_B_Prt
        '
        Me._B_Prt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Prt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Prt.ForeColor = System.Drawing.Color.Red
        Me._B_Prt.Location = New System.Drawing.Point(5, 549)
        Me._B_Prt.Name = "_B_Prt"
        Me._B_Prt.Size = New System.Drawing.Size(72, 24)
        Me._B_Prt.TabIndex = 6
        Me._B_Prt.Text = "印刷"
        Me._TT04.SetToolTip(Me._B_Prt, "印刷開始")
        '
        '_CbB_Ppr
        '
        Me._CbB_Ppr.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbB_Ppr.Location = New System.Drawing.Point(4, 55)
        Me._CbB_Ppr.MaxDropDownItems = 20
        Me._CbB_Ppr.Name = "_CbB_Ppr"
        Me._CbB_Ppr.Size = New System.Drawing.Size(128, 20)
        Me._CbB_Ppr.TabIndex = 2
        Me._TT04.SetToolTip(Me._CbB_Ppr, "用紙")
        '
        '_CbB_Prtr
        '
        Me._CbB_Prtr.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbB_Prtr.Location = New System.Drawing.Point(4, 18)
        Me._CbB_Prtr.MaxDropDownItems = 20
        Me._CbB_Prtr.Name = "_CbB_Prtr"
        Me._CbB_Prtr.Size = New System.Drawing.Size(128, 20)
        Me._CbB_Prtr.TabIndex = 1
        Me._TT04.SetToolTip(Me._CbB_Prtr, "プリンタ")
        '
        '_Grp_Mgn
        '
        Me._Grp_Mgn.Controls.Add(Me._TB_TopMgn)
        Me._Grp_Mgn.Controls.Add(Me._L03)
        Me._Grp_Mgn.Controls.Add(Me._TB_R_Itemgn)
        Me._Grp_Mgn.Controls.Add(Me._L04)
        Me._Grp_Mgn.Controls.Add(Me._L06)
        Me._Grp_Mgn.Controls.Add(Me._TB_BtmMgn)
        Me._Grp_Mgn.Controls.Add(Me._TB_LftMgn)
        Me._Grp_Mgn.Controls.Add(Me._L05)
        Me._Grp_Mgn.Location = New System.Drawing.Point(6, 142)
        Me._Grp_Mgn.Name = "_Grp_Mgn"
        Me._Grp_Mgn.Size = New System.Drawing.Size(124, 79)
        Me._Grp_Mgn.TabIndex = 5
        Me._Grp_Mgn.TabStop = False
        Me._Grp_Mgn.Text = "余白"
        Me._TT04.SetToolTip(Me._Grp_Mgn, "但しプリンタ自体の余白がありますので必ずしもこの通りにはなりません")
        '
        '_TB_TopMgn
        '
        Me._TB_TopMgn.Location = New System.Drawing.Point(46, 11)
        Me._TB_TopMgn.Name = "_TB_TopMgn"
        Me._TB_TopMgn.Size = New System.Drawing.Size(40, 19)
        Me._TB_TopMgn.TabIndex = 1
        Me._TB_TopMgn.Tag = "10"
        Me._TB_TopMgn.Text = "10"
        Me._TB_TopMgn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._TT04.SetToolTip(Me._TB_TopMgn, "上余白(mm)")
        '
        '_L03
        '
        Me._L03.AutoSize = True
        Me._L03.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L03.Location = New System.Drawing.Point(30, 15)
        Me._L03.Name = "_L03"
        Me._L03.Size = New System.Drawing.Size(16, 11)
        Me._L03.TabIndex = 44
        Me._L03.Text = "上"
        '
        '_TB_R_Itemgn
        '
        Me._TB_R_Itemgn.Location = New System.Drawing.Point(77, 33)
        Me._TB_R_Itemgn.Name = "_TB_R_Itemgn"
        Me._TB_R_Itemgn.Size = New System.Drawing.Size(40, 19)
        Me._TB_R_Itemgn.TabIndex = 3
        Me._TB_R_Itemgn.Tag = "10"
        Me._TB_R_Itemgn.Text = "10"
        Me._TB_R_Itemgn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._TT04.SetToolTip(Me._TB_R_Itemgn, "右余白(mm)")
        '
        '_L04
        '
        Me._L04.AutoSize = True
        Me._L04.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L04.Location = New System.Drawing.Point(30, 57)
        Me._L04.Name = "_L04"
        Me._L04.Size = New System.Drawing.Size(16, 11)
        Me._L04.TabIndex = 46
        Me._L04.Text = "下"
        '
        '_L06
        '
        Me._L06.AutoSize = True
        Me._L06.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L06.Location = New System.Drawing.Point(61, 37)
        Me._L06.Name = "_L06"
        Me._L06.Size = New System.Drawing.Size(16, 11)
        Me._L06.TabIndex = 54
        Me._L06.Text = "右"
        '
        '_TB_BtmMgn
        '
        Me._TB_BtmMgn.Location = New System.Drawing.Point(46, 53)
        Me._TB_BtmMgn.Name = "_TB_BtmMgn"
        Me._TB_BtmMgn.Size = New System.Drawing.Size(40, 19)
        Me._TB_BtmMgn.TabIndex = 4
        Me._TB_BtmMgn.Tag = "10"
        Me._TB_BtmMgn.Text = "10"
        Me._TB_BtmMgn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._TT04.SetToolTip(Me._TB_BtmMgn, "下余白(mm)")
        '
        '_TB_LftMgn
        '
        Me._TB_LftMgn.Location = New System.Drawing.Point(20, 33)
        Me._TB_LftMgn.Name = "_TB_LftMgn"
        Me._TB_LftMgn.Size = New System.Drawing.Size(40, 19)
        Me._TB_LftMgn.TabIndex = 2
        Me._TB_LftMgn.Tag = "10"
        Me._TB_LftMgn.Text = "10"
        Me._TB_LftMgn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._TT04.SetToolTip(Me._TB_LftMgn, "左余白(mm)")
        '
        '_L05
        '
        Me._L05.AutoSize = True
        Me._L05.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L05.Location = New System.Drawing.Point(4, 37)
        Me._L05.Name = "_L05"
        Me._L05.Size = New System.Drawing.Size(16, 11)
        Me._L05.TabIndex = 52
        Me._L05.Text = "左"
        '
        '_Grp_Orient
        '
        Me._Grp_Orient.Controls.Add(Me._RB_H)
        Me._Grp_Orient.Controls.Add(Me._RB_V)
        Me._Grp_Orient.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Grp_Orient.Location = New System.Drawing.Point(23, 81)
        Me._Grp_Orient.Name = "_Grp_Orient"
        Me._Grp_Orient.Size = New System.Drawing.Size(88, 36)
        Me._Grp_Orient.TabIndex = 3
        Me._Grp_Orient.TabStop = False
        Me._Grp_Orient.Text = "用紙方向"
        Me._TT04.SetToolTip(Me._Grp_Orient, "印刷方向")
        '
        '_RB_H
        '
        Me._RB_H.Location = New System.Drawing.Point(48, 16)
        Me._RB_H.Name = "_RB_H"
        Me._RB_H.Size = New System.Drawing.Size(36, 16)
        Me._RB_H.TabIndex = 5
        Me._RB_H.TabStop = True
        Me._RB_H.Text = "横"
        Me._TT04.SetToolTip(Me._RB_H, "横")
        '
        '_RB_V
        '
        Me._RB_V.Checked = True
        Me._RB_V.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._RB_V.Location = New System.Drawing.Point(8, 16)
        Me._RB_V.Name = "_RB_V"
        Me._RB_V.Size = New System.Drawing.Size(32, 16)
        Me._RB_V.TabIndex = 4
        Me._RB_V.TabStop = True
        Me._RB_V.Text = "縦"
        Me._TT04.SetToolTip(Me._RB_V, "縦")
        '
        '_IL
        '
        Me._IL.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me._IL.ImageSize = New System.Drawing.Size(64, 64)
        Me._IL.TransparentColor = System.Drawing.Color.Transparent
        '
        '_L01
        '
        Me._L01.AutoSize = True
        Me._L01.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L01.Location = New System.Drawing.Point(4, 6)
        Me._L01.Name = "_L01"
        Me._L01.Size = New System.Drawing.Size(35, 11)
        Me._L01.TabIndex = 5
        Me._L01.Text = "プリンタ"
        '
        '_L02
        '
        Me._L02.AutoSize = True
        Me._L02.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L02.Location = New System.Drawing.Point(25, 125)
        Me._L02.Name = "_L02"
        Me._L02.Size = New System.Drawing.Size(27, 11)
        Me._L02.TabIndex = 8
        Me._L02.Text = "部数"
        '
        '_L07
        '
        Me._L07.AutoSize = True
        Me._L07.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L07.Location = New System.Drawing.Point(4, 41)
        Me._L07.Name = "_L07"
        Me._L07.Size = New System.Drawing.Size(27, 11)
        Me._L07.TabIndex = 57
        Me._L07.Text = "用紙"
        '
        '_P1
        '
        Me._P1.Controls.Add(Me._Grp_Mgn)
        Me._P1.Controls.Add(Me._CbB_Ppr)
        Me._P1.Controls.Add(Me._Grp_Orient)
        Me._P1.Controls.Add(Me._CbB_Prtr)
        Me._P1.Controls.Add(Me._UD_Copy)
        Me._P1.Controls.Add(Me._B_Close)
        Me._P1.Controls.Add(Me._B_Prt)
        Me._P1.Controls.Add(Me._L01)
        Me._P1.Controls.Add(Me._L07)
        Me._P1.Controls.Add(Me._L02)
        Me._P1.Dock = System.Windows.Forms.DockStyle.Left
        Me._P1.Location = New System.Drawing.Point(0, 0)
        Me._P1.Name = "_P1"
        Me._P1.Size = New System.Drawing.Size(136, 580)
        Me._P1.TabIndex = 98
        '
        '_UD_Copy
        '
        Me._UD_Copy.Location = New System.Drawing.Point(53, 121)
        Me._UD_Copy.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me._UD_Copy.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Copy.Name = "_UD_Copy"
        Me._UD_Copy.Size = New System.Drawing.Size(48, 19)
        Me._UD_Copy.TabIndex = 4
        Me._UD_Copy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._TT04.SetToolTip(Me._UD_Copy, "印刷部数")
        Me._UD_Copy.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        '_P2
        '
        Me._P2.Controls.Add(Me._PPC)
        Me._P2.Controls.Add(Me._Sp)
        Me._P2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._P2.Location = New System.Drawing.Point(136, 0)
        Me._P2.Name = "_P2"
        Me._P2.Size = New System.Drawing.Size(664, 580)
        Me._P2.TabIndex = 97
        '
        '_PPC
        '
        Me._PPC.AutoZoom = False
        Me._PPC.BackColor = System.Drawing.SystemColors.Desktop
        Me._PPC.Dock = System.Windows.Forms.DockStyle.Fill
        Me._PPC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._PPC.ForeColor = System.Drawing.SystemColors.Window
        Me._PPC.Location = New System.Drawing.Point(3, 0)
        Me._PPC.Name = "_PPC"
        Me._PPC.Size = New System.Drawing.Size(661, 580)
        Me._PPC.TabIndex = 38
        Me._PPC.TabStop = False
        Me._PPC.UseAntiAlias = True
        Me._PPC.Zoom = 0.37553464499572287
        '
        '_Sp
        '
        Me._Sp.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me._Sp.Location = New System.Drawing.Point(0, 0)
        Me._Sp.Name = "_Sp"
        Me._Sp.Size = New System.Drawing.Size(3, 580)
        Me._Sp.TabIndex = 19
        Me._Sp.TabStop = False
        '
        '_Sts
        '
        Me._Sts.Location = New System.Drawing.Point(0, 580)
        Me._Sts.Name = "_Sts"
        Me._Sts.Size = New System.Drawing.Size(800, 20)
        Me._Sts.TabIndex = 99
        '
        'Form_Prt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me._B_Close
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me._P2)
        Me.Controls.Add(Me._P1)
        Me.Controls.Add(Me._Sts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "Form_Prt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷プレビュー"
        Me.TopMost = True
        Me._Grp_Mgn.ResumeLayout(False)
        Me._Grp_Mgn.PerformLayout()
        Me._Grp_Orient.ResumeLayout(False)
        Me._P1.ResumeLayout(False)
        Me._P1.PerformLayout()
        CType(Me._UD_Copy, System.ComponentModel.ISupportInitialize).EndInit()
        Me._P2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
