<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Cal
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Cal))
        Me._B_Prt = New System.Windows.Forms.Button()
        Me._B_Prt_All = New System.Windows.Forms.Button()
        Me._B_Reld = New System.Windows.Forms.Button()
        Me._Cal = New OzCalendar.OzCalendar()
        Me._CMS_Cal = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_MemoEdit_Cal = New System.Windows.Forms.ToolStripMenuItem()
        Me._MI_SelMemo_Cal = New System.Windows.Forms.ToolStripMenuItem()
        Me._Sep_01 = New System.Windows.Forms.ToolStripSeparator()
        Me._MI_PrtRq = New System.Windows.Forms.ToolStripMenuItem()
        Me._Sep_02 = New System.Windows.Forms.ToolStripSeparator()
        Me._MI_Ttl_Start = New System.Windows.Forms.ToolStripMenuItem()
        Me._MI_Ttl_End = New System.Windows.Forms.ToolStripMenuItem()
        Me._Sep_03 = New System.Windows.Forms.ToolStripSeparator()
        Me._MI_SelPic_Cal = New System.Windows.Forms.ToolStripMenuItem()
        Me._MI_Preview_Cal = New System.Windows.Forms.ToolStripMenuItem()
        Me._MI_AllPreview_Cal = New System.Windows.Forms.ToolStripMenuItem()
        Me._P_CalBase = New System.Windows.Forms.Panel()
        Me._TT_Cal = New System.Windows.Forms.ToolTip(Me.components)
        Me._CMS_Cal.SuspendLayout()
        Me._P_CalBase.SuspendLayout()
        Me.SuspendLayout()
        '
        '_B_Prt
        '
        Me._B_Prt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Prt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Prt.Location = New System.Drawing.Point(322, 449)
        Me._B_Prt.Name = "_B_Prt"
        Me._B_Prt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._B_Prt.Size = New System.Drawing.Size(46, 33)
        Me._B_Prt.TabIndex = 51
        Me._B_Prt.Text = "選択印刷"
        Me._TT_Cal.SetToolTip(Me._B_Prt, "選択した全ての日の1日分グラフを印刷します")
        Me._B_Prt.UseVisualStyleBackColor = True
        '
        '_B_Prt_All
        '
        Me._B_Prt_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Prt_All.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Prt_All.Location = New System.Drawing.Point(272, 449)
        Me._B_Prt_All.Name = "_B_Prt_All"
        Me._B_Prt_All.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._B_Prt_All.Size = New System.Drawing.Size(46, 33)
        Me._B_Prt_All.TabIndex = 50
        Me._B_Prt_All.Text = "一覧印刷"
        Me._TT_Cal.SetToolTip(Me._B_Prt_All, "一ヶ月分の一覧を印刷します")
        Me._B_Prt_All.UseVisualStyleBackColor = True
        '
        '_B_Reld
        '
        Me._B_Reld.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Reld.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Reld.Location = New System.Drawing.Point(372, 449)
        Me._B_Reld.Name = "_B_Reld"
        Me._B_Reld.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._B_Reld.Size = New System.Drawing.Size(46, 33)
        Me._B_Reld.TabIndex = 49
        Me._B_Reld.Text = "再読込"
        Me._TT_Cal.SetToolTip(Me._B_Reld, "選択月の予定を再読込します")
        Me._B_Reld.UseVisualStyleBackColor = True
        '
        '_Cal
        '
        Me._Cal.ActiveDate = New Date(2020, 1, 1, 0, 0, 0, 0)
        Me._Cal.ActiveDateBackColor = System.Drawing.Color.Orange
        Me._Cal.ActiveDateColor = System.Drawing.Color.Magenta
        Me._Cal.AllowDrop = True
        Me._Cal.AllowImageDrop = True
        Me._Cal.BackColor = System.Drawing.Color.LightGray
        Me._Cal.BackImageFile = Nothing
        Me._Cal.BackImageOuterFit = False
        Me._Cal.ButtonVisible = True
        Me._Cal.CellImageOuterFit = True
        Me._Cal.CellImageOverColor = True
        Me._Cal.DateFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cal.DateForeColor = System.Drawing.Color.Black
        Me._Cal.DateShadowColor = System.Drawing.Color.White
        Me._Cal.DateShadowEnabled = False
        Me._Cal.Dock = System.Windows.Forms.DockStyle.Fill
        Me._Cal.DoubleClickEnabled = False
        Me._Cal.EnableActiveDateBackColor = True
        Me._Cal.EnableTodayBackColor = True
        Me._Cal.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cal.GridEnabled = False
        Me._Cal.HeaderBackColor = System.Drawing.Color.LightGray
        Me._Cal.HeaderFont = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cal.HeaderForeColor = System.Drawing.Color.Black
        Me._Cal.HolidayText = True
        Me._Cal.HorizontalLineOnly = False
        Me._Cal.InvalidDateBackColor = System.Drawing.Color.Gray
        Me._Cal.InvalidDateForeColor = System.Drawing.Color.LightGray
        Me._Cal.InvalidSaturdayForeColor = System.Drawing.Color.MidnightBlue
        Me._Cal.InvalidSundayForeColor = System.Drawing.Color.DarkRed
        Me._Cal.JapaneseCalendar = True
        Me._Cal.JapaneseHeader = True
        Me._Cal.Location = New System.Drawing.Point(0, 0)
        Me._Cal.Margin = New System.Windows.Forms.Padding(0)
        Me._Cal.MarkFont = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cal.MaxCals = 1
        Me._Cal.MaxColumns = 1
        Me._Cal.MaxRows = 1
        Me._Cal.MonthOrientation = System.Windows.Forms.Orientation.Horizontal
        Me._Cal.MultiSelect = False
        Me._Cal.Name = "_Cal"
        Me._Cal.Opacity = 100
        Me._Cal.PrintKeyEnabled = True
        Me._Cal.SaturdayForeColor = System.Drawing.Color.Blue
        Me._Cal.SeparatorColor = System.Drawing.Color.LightGray
        Me._Cal.SeparatorWidth = 1
        Me._Cal.ShowToolTip = False
        Me._Cal.Size = New System.Drawing.Size(420, 486)
        Me._Cal.StartYM = 202001
        Me._Cal.SundayForeColor = System.Drawing.Color.Red
        Me._Cal.SundayStart = True
        Me._Cal.TabIndex = 88
        Me._Cal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Cal.TextFont = New System.Drawing.Font("MS UI Gothic", 8.0!)
        Me._Cal.TitleBackColor = System.Drawing.Color.Blue
        Me._Cal.TitleFont = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._Cal.TitleForeColor = System.Drawing.Color.White
        Me._Cal.TodayBackColor = System.Drawing.Color.Pink
        Me._Cal.ValidDateBackColor = System.Drawing.Color.White
        Me._Cal.VerticalLineOnly = False
        '
        '_CMS_Cal
        '
        Me._CMS_Cal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_MemoEdit_Cal, Me._MI_SelMemo_Cal, Me._Sep_01, Me._MI_PrtRq, Me._Sep_02, Me._MI_Ttl_Start, Me._MI_Ttl_End, Me._Sep_03, Me._MI_SelPic_Cal, Me._MI_Preview_Cal, Me._MI_AllPreview_Cal})
        Me._CMS_Cal.Name = "_CMS_NI"
        Me._CMS_Cal.Size = New System.Drawing.Size(155, 198)
        '
        '_MI_MemoEdit_Cal
        '
        Me._MI_MemoEdit_Cal.Name = "_MI_MemoEdit_Cal"
        Me._MI_MemoEdit_Cal.Size = New System.Drawing.Size(154, 22)
        Me._MI_MemoEdit_Cal.Text = "メモ編集"
        '
        '_MI_SelMemo_Cal
        '
        Me._MI_SelMemo_Cal.Enabled = False
        Me._MI_SelMemo_Cal.Name = "_MI_SelMemo_Cal"
        Me._MI_SelMemo_Cal.Size = New System.Drawing.Size(154, 22)
        Me._MI_SelMemo_Cal.Text = "メモ選択"
        '
        '_Sep_01
        '
        Me._Sep_01.Name = "_Sep_01"
        Me._Sep_01.Size = New System.Drawing.Size(151, 6)
        '
        '_MI_PrtRq
        '
        Me._MI_PrtRq.Name = "_MI_PrtRq"
        Me._MI_PrtRq.Size = New System.Drawing.Size(154, 22)
        Me._MI_PrtRq.Text = "印刷選択する"
        '
        '_Sep_02
        '
        Me._Sep_02.Name = "_Sep_02"
        Me._Sep_02.Size = New System.Drawing.Size(151, 6)
        '
        '_MI_Ttl_Start
        '
        Me._MI_Ttl_Start.Name = "_MI_Ttl_Start"
        Me._MI_Ttl_Start.Size = New System.Drawing.Size(154, 22)
        Me._MI_Ttl_Start.Text = "集計印刷開始日"
        '
        '_MI_Ttl_End
        '
        Me._MI_Ttl_End.Name = "_MI_Ttl_End"
        Me._MI_Ttl_End.Size = New System.Drawing.Size(154, 22)
        Me._MI_Ttl_End.Text = "集計印刷終了日"
        '
        '_Sep_03
        '
        Me._Sep_03.Name = "_Sep_03"
        Me._Sep_03.Size = New System.Drawing.Size(151, 6)
        '
        '_MI_SelPic_Cal
        '
        Me._MI_SelPic_Cal.Name = "_MI_SelPic_Cal"
        Me._MI_SelPic_Cal.Size = New System.Drawing.Size(154, 22)
        Me._MI_SelPic_Cal.Text = "画像選択"
        '
        '_MI_Preview_Cal
        '
        Me._MI_Preview_Cal.Enabled = False
        Me._MI_Preview_Cal.Name = "_MI_Preview_Cal"
        Me._MI_Preview_Cal.Size = New System.Drawing.Size(154, 22)
        Me._MI_Preview_Cal.Text = "画像プレビュー"
        '
        '_MI_AllPreview_Cal
        '
        Me._MI_AllPreview_Cal.Enabled = False
        Me._MI_AllPreview_Cal.Name = "_MI_AllPreview_Cal"
        Me._MI_AllPreview_Cal.Size = New System.Drawing.Size(154, 22)
        Me._MI_AllPreview_Cal.Text = "全画像プレビュー"
        '
        '_P_CalBase
        '
        Me._P_CalBase.Controls.Add(Me._B_Prt_All)
        Me._P_CalBase.Controls.Add(Me._B_Reld)
        Me._P_CalBase.Controls.Add(Me._B_Prt)
        Me._P_CalBase.Controls.Add(Me._Cal)
        Me._P_CalBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me._P_CalBase.Location = New System.Drawing.Point(0, 0)
        Me._P_CalBase.Name = "_P_CalBase"
        Me._P_CalBase.Size = New System.Drawing.Size(420, 486)
        Me._P_CalBase.TabIndex = 4
        '
        '_TT_Cal
        '
        Me._TT_Cal.AutomaticDelay = 0
        Me._TT_Cal.AutoPopDelay = 30000
        Me._TT_Cal.InitialDelay = 0
        Me._TT_Cal.ReshowDelay = 0
        Me._TT_Cal.ShowAlways = True
        Me._TT_Cal.UseAnimation = False
        Me._TT_Cal.UseFading = False
        '
        'Form_Cal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 486)
        Me.ControlBox = False
        Me.Controls.Add(Me._P_CalBase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form_Cal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me._CMS_Cal.ResumeLayout(False)
        Me._P_CalBase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents _P_CalBase As System.Windows.Forms.Panel
    Friend WithEvents _TT_Cal As System.Windows.Forms.ToolTip
    Friend WithEvents _CMS_Cal As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _MI_MemoEdit_Cal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_SelMemo_Cal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _Sep_01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _MI_PrtRq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _Sep_02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _MI_Ttl_Start As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Ttl_End As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _Sep_03 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _MI_SelPic_Cal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Preview_Cal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _B_Reld As System.Windows.Forms.Button
    Friend WithEvents _B_Prt As System.Windows.Forms.Button
    Friend WithEvents _B_Prt_All As System.Windows.Forms.Button
    Friend WithEvents _MI_AllPreview_Cal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _Cal As OzCalendar.OzCalendar
End Class
