Partial Public Class Form_Opt
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        '_ChkB_BaseWeekday_Task_Fri
        '
        Me._ChkB_BaseWeekday_Task_Fri.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Fri.Location = New System.Drawing.Point(172, 30)
        Me._ChkB_BaseWeekday_Task_Fri.Name = "_ChkB_BaseWeekday_Task_Fri"
        Me._ChkB_BaseWeekday_Task_Fri.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Fri.TabIndex = 6
        Me._ChkB_BaseWeekday_Task_Fri.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Mon
        '
        Me._ChkB_BaseWeekday_Task_Mon.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Mon.Checked = True
        Me._ChkB_BaseWeekday_Task_Mon.CheckState = System.Windows.Forms.CheckState.Checked
        Me._ChkB_BaseWeekday_Task_Mon.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Mon.Location = New System.Drawing.Point(92, 30)
        Me._ChkB_BaseWeekday_Task_Mon.Name = "_ChkB_BaseWeekday_Task_Mon"
        Me._ChkB_BaseWeekday_Task_Mon.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Mon.TabIndex = 2
        Me._ChkB_BaseWeekday_Task_Mon.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Sat
        '
        Me._ChkB_BaseWeekday_Task_Sat.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Sat.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Sat.Location = New System.Drawing.Point(192, 30)
        Me._ChkB_BaseWeekday_Task_Sat.Name = "_ChkB_BaseWeekday_Task_Sat"
        Me._ChkB_BaseWeekday_Task_Sat.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Sat.TabIndex = 7
        Me._ChkB_BaseWeekday_Task_Sat.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Sun
        '
        Me._ChkB_BaseWeekday_Task_Sun.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Sun.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Sun.Location = New System.Drawing.Point(72, 30)
        Me._ChkB_BaseWeekday_Task_Sun.Name = "_ChkB_BaseWeekday_Task_Sun"
        Me._ChkB_BaseWeekday_Task_Sun.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Sun.TabIndex = 1
        Me._ChkB_BaseWeekday_Task_Sun.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Thu
        '
        Me._ChkB_BaseWeekday_Task_Thu.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Thu.Checked = True
        Me._ChkB_BaseWeekday_Task_Thu.CheckState = System.Windows.Forms.CheckState.Checked
        Me._ChkB_BaseWeekday_Task_Thu.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Thu.Location = New System.Drawing.Point(152, 30)
        Me._ChkB_BaseWeekday_Task_Thu.Name = "_ChkB_BaseWeekday_Task_Thu"
        Me._ChkB_BaseWeekday_Task_Thu.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Thu.TabIndex = 5
        Me._ChkB_BaseWeekday_Task_Thu.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Tue
        '
        Me._ChkB_BaseWeekday_Task_Tue.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Tue.Checked = True
        Me._ChkB_BaseWeekday_Task_Tue.CheckState = System.Windows.Forms.CheckState.Checked
        Me._ChkB_BaseWeekday_Task_Tue.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Tue.Location = New System.Drawing.Point(112, 30)
        Me._ChkB_BaseWeekday_Task_Tue.Name = "_ChkB_BaseWeekday_Task_Tue"
        Me._ChkB_BaseWeekday_Task_Tue.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Tue.TabIndex = 3
        Me._ChkB_BaseWeekday_Task_Tue.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Wed
        '
        Me._ChkB_BaseWeekday_Task_Wed.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Wed.Checked = True
        Me._ChkB_BaseWeekday_Task_Wed.CheckState = System.Windows.Forms.CheckState.Checked
        Me._ChkB_BaseWeekday_Task_Wed.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_BaseWeekday_Task_Wed.Location = New System.Drawing.Point(132, 30)
        Me._ChkB_BaseWeekday_Task_Wed.Name = "_ChkB_BaseWeekday_Task_Wed"
        Me._ChkB_BaseWeekday_Task_Wed.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_BaseWeekday_Task_Wed.TabIndex = 4
        Me._ChkB_BaseWeekday_Task_Wed.UseVisualStyleBackColor = True
        '
        '_ChkB_CommentRead
        '
        Me._ChkB_CommentRead.AutoSize = True
        Me._ChkB_CommentRead.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_CommentRead.Location = New System.Drawing.Point(8, 10)
        Me._ChkB_CommentRead.Name = "_ChkB_CommentRead"
        Me._ChkB_CommentRead.Size = New System.Drawing.Size(126, 16)
        Me._ChkB_CommentRead.TabIndex = 1
        Me._ChkB_CommentRead.Text = "予定コメント読み上げ"
        Me._ChkB_CommentRead.UseVisualStyleBackColor = True
        '
        '_ChkB_Dft_TMst
        '
        Me._ChkB_Dft_TMst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._ChkB_Dft_TMst.AutoSize = True
        Me._ChkB_Dft_TMst.Location = New System.Drawing.Point(311, 37)
        Me._ChkB_Dft_TMst.Name = "_ChkB_Dft_TMst"
        Me._ChkB_Dft_TMst.Size = New System.Drawing.Size(68, 16)
        Me._ChkB_Dft_TMst.TabIndex = 3
        Me._ChkB_Dft_TMst.Text = "デフォルト"
        Me._TT_Opt.SetToolTip(Me._ChkB_Dft_TMst, "デフォルトテンプレート")
        Me._ChkB_Dft_TMst.UseVisualStyleBackColor = True
        '
        '_ChkB_Enable_Day_Task
        '
        Me._ChkB_Enable_Day_Task.AutoSize = True
        Me._ChkB_Enable_Day_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_Enable_Day_Task.Location = New System.Drawing.Point(76, 7)
        Me._ChkB_Enable_Day_Task.Name = "_ChkB_Enable_Day_Task"
        Me._ChkB_Enable_Day_Task.Size = New System.Drawing.Size(72, 16)
        Me._ChkB_Enable_Day_Task.TabIndex = 2
        Me._ChkB_Enable_Day_Task.Text = "日付指定"
        Me._ChkB_Enable_Day_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Enable_DoW_Task
        '
        Me._ChkB_Enable_DoW_Task.AutoSize = True
        Me._ChkB_Enable_DoW_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Enable_DoW_Task.Location = New System.Drawing.Point(5, 7)
        Me._ChkB_Enable_DoW_Task.Name = "_ChkB_Enable_DoW_Task"
        Me._ChkB_Enable_DoW_Task.Size = New System.Drawing.Size(72, 16)
        Me._ChkB_Enable_DoW_Task.TabIndex = 1
        Me._ChkB_Enable_DoW_Task.Text = "曜日指定"
        Me._ChkB_Enable_DoW_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Enable_Task
        '
        Me._ChkB_Enable_Task.AutoSize = True
        Me._ChkB_Enable_Task.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me._ChkB_Enable_Task.Checked = True
        Me._ChkB_Enable_Task.CheckState = System.Windows.Forms.CheckState.Checked
        Me._ChkB_Enable_Task.ForeColor = System.Drawing.Color.Black
        Me._ChkB_Enable_Task.Location = New System.Drawing.Point(9, 148)
        Me._ChkB_Enable_Task.Name = "_ChkB_Enable_Task"
        Me._ChkB_Enable_Task.Size = New System.Drawing.Size(33, 30)
        Me._ChkB_Enable_Task.TabIndex = 2
        Me._ChkB_Enable_Task.Text = "有効"
        Me._ChkB_Enable_Task.UseVisualStyleBackColor = False
        '
        '_ChkB_ExcClk
        '
        Me._ChkB_ExcClk.AutoSize = True
        Me._ChkB_ExcClk.Location = New System.Drawing.Point(8, 170)
        Me._ChkB_ExcClk.Name = "_ChkB_ExcClk"
        Me._ChkB_ExcClk.Size = New System.Drawing.Size(145, 16)
        Me._ChkB_ExcClk.TabIndex = 12
        Me._ChkB_ExcClk.Text = "クロックが起動中でも実行"
        Me._ChkB_ExcClk.UseVisualStyleBackColor = True
        '
        '_ChkB_FrcDft
        '
        Me._ChkB_FrcDft.AutoSize = True
        Me._ChkB_FrcDft.Location = New System.Drawing.Point(8, 42)
        Me._ChkB_FrcDft.Name = "_ChkB_FrcDft"
        Me._ChkB_FrcDft.Size = New System.Drawing.Size(180, 16)
        Me._ChkB_FrcDft.TabIndex = 4
        Me._ChkB_FrcDft.Text = "デフォルトテンプレートで強制登録"
        Me._ChkB_FrcDft.UseVisualStyleBackColor = True
        '
        '_ChkB_Holiday_Task
        '
        Me._ChkB_Holiday_Task.AutoSize = True
        Me._ChkB_Holiday_Task.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ChkB_Holiday_Task.ForeColor = System.Drawing.Color.Maroon
        Me._ChkB_Holiday_Task.Location = New System.Drawing.Point(6, 29)
        Me._ChkB_Holiday_Task.Name = "_ChkB_Holiday_Task"
        Me._ChkB_Holiday_Task.Size = New System.Drawing.Size(50, 16)
        Me._ChkB_Holiday_Task.TabIndex = 3
        Me._ChkB_Holiday_Task.Text = "休日"
        Me._ChkB_Holiday_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_ItemIcon
        '
        Me._ChkB_ItemIcon.AutoSize = True
        Me._ChkB_ItemIcon.Location = New System.Drawing.Point(8, 138)
        Me._ChkB_ItemIcon.Name = "_ChkB_ItemIcon"
        Me._ChkB_ItemIcon.Size = New System.Drawing.Size(200, 16)
        Me._ChkB_ItemIcon.TabIndex = 10
        Me._ChkB_ItemIcon.Text = "ブロックにアイテムのアイコンを使用する"
        Me._ChkB_ItemIcon.UseVisualStyleBackColor = True
        '
        '_ChkB_ItemRead
        '
        Me._ChkB_ItemRead.AutoSize = True
        Me._ChkB_ItemRead.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_ItemRead.Location = New System.Drawing.Point(8, 26)
        Me._ChkB_ItemRead.Name = "_ChkB_ItemRead"
        Me._ChkB_ItemRead.Size = New System.Drawing.Size(130, 16)
        Me._ChkB_ItemRead.TabIndex = 2
        Me._ChkB_ItemRead.Text = "予定アイテム読み上げ"
        Me._ChkB_ItemRead.UseVisualStyleBackColor = True
        '
        '_ChkB_JCal
        '
        Me._ChkB_JCal.AutoSize = True
        Me._ChkB_JCal.Location = New System.Drawing.Point(6, 16)
        Me._ChkB_JCal.Name = "_ChkB_JCal"
        Me._ChkB_JCal.Size = New System.Drawing.Size(72, 16)
        Me._ChkB_JCal.TabIndex = 0
        Me._ChkB_JCal.Text = "年月和暦"
        Me._ChkB_JCal.UseVisualStyleBackColor = True
        '
        '_ChkB_JHdr
        '
        Me._ChkB_JHdr.AutoSize = True
        Me._ChkB_JHdr.Location = New System.Drawing.Point(155, 16)
        Me._ChkB_JHdr.Name = "_ChkB_JHdr"
        Me._ChkB_JHdr.Size = New System.Drawing.Size(114, 16)
        Me._ChkB_JHdr.TabIndex = 2
        Me._ChkB_JHdr.Text = "日本語曜日 ヘッダ"
        Me._ChkB_JHdr.UseVisualStyleBackColor = True
        '
        '_ChkB_LastDay_Task
        '
        Me._ChkB_LastDay_Task.AutoSize = True
        Me._ChkB_LastDay_Task.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ChkB_LastDay_Task.ForeColor = System.Drawing.Color.Maroon
        Me._ChkB_LastDay_Task.Location = New System.Drawing.Point(116, 29)
        Me._ChkB_LastDay_Task.Name = "_ChkB_LastDay_Task"
        Me._ChkB_LastDay_Task.Size = New System.Drawing.Size(50, 16)
        Me._ChkB_LastDay_Task.TabIndex = 5
        Me._ChkB_LastDay_Task.Text = "月末"
        Me._ChkB_LastDay_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_NoAsk
        '
        Me._ChkB_NoAsk.AutoSize = True
        Me._ChkB_NoAsk.Location = New System.Drawing.Point(8, 58)
        Me._ChkB_NoAsk.Name = "_ChkB_NoAsk"
        Me._ChkB_NoAsk.Size = New System.Drawing.Size(190, 16)
        Me._ChkB_NoAsk.TabIndex = 5
        Me._ChkB_NoAsk.Text = "テンプレートを使うか問い合わせない"
        Me._ChkB_NoAsk.UseVisualStyleBackColor = True
        '
        '_ChkB_NoticeTime
        '
        Me._ChkB_NoticeTime.AutoSize = True
        Me._ChkB_NoticeTime.Location = New System.Drawing.Point(8, 154)
        Me._ChkB_NoticeTime.Name = "_ChkB_NoticeTime"
        Me._ChkB_NoticeTime.Size = New System.Drawing.Size(91, 16)
        Me._ChkB_NoticeTime.TabIndex = 11
        Me._ChkB_NoticeTime.Text = "時報予告する"
        Me._ChkB_NoticeTime.UseVisualStyleBackColor = True
        '
        '_ChkB_OutSQL
        '
        Me._ChkB_OutSQL.AutoSize = True
        Me._ChkB_OutSQL.Location = New System.Drawing.Point(8, 202)
        Me._ChkB_OutSQL.Name = "_ChkB_OutSQL"
        Me._ChkB_OutSQL.Size = New System.Drawing.Size(111, 16)
        Me._ChkB_OutSQL.TabIndex = 14
        Me._ChkB_OutSQL.Text = "更新SQL書き出し"
        Me._ChkB_OutSQL.UseVisualStyleBackColor = True
        '
        '_ChkB_RPain
        '
        Me._ChkB_RPain.AutoSize = True
        Me._ChkB_RPain.Location = New System.Drawing.Point(8, 186)
        Me._ChkB_RPain.Name = "_ChkB_RPain"
        Me._ChkB_RPain.Size = New System.Drawing.Size(164, 16)
        Me._ChkB_RPain.TabIndex = 13
        Me._ChkB_RPain.Text = "2ペインの時画像は右ペインで"
        Me._ChkB_RPain.UseVisualStyleBackColor = True
        '
        '_ChkB_SunStr
        '
        Me._ChkB_SunStr.AutoSize = True
        Me._ChkB_SunStr.Location = New System.Drawing.Point(78, 16)
        Me._ChkB_SunStr.Name = "_ChkB_SunStr"
        Me._ChkB_SunStr.Size = New System.Drawing.Size(77, 16)
        Me._ChkB_SunStr.TabIndex = 1
        Me._ChkB_SunStr.Text = "日曜始まり"
        Me._ChkB_SunStr.UseVisualStyleBackColor = True
        '
        '_ChkB_TrayStart
        '
        Me._ChkB_TrayStart.AutoSize = True
        Me._ChkB_TrayStart.Location = New System.Drawing.Point(8, 74)
        Me._ChkB_TrayStart.Name = "_ChkB_TrayStart"
        Me._ChkB_TrayStart.Size = New System.Drawing.Size(83, 16)
        Me._ChkB_TrayStart.TabIndex = 6
        Me._ChkB_TrayStart.Text = "トレイに起動"
        Me._ChkB_TrayStart.UseVisualStyleBackColor = True
        '
        '_ChkB_W1_Task
        '
        Me._ChkB_W1_Task.AutoSize = True
        Me._ChkB_W1_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_W1_Task.Location = New System.Drawing.Point(5, 115)
        Me._ChkB_W1_Task.Name = "_ChkB_W1_Task"
        Me._ChkB_W1_Task.Size = New System.Drawing.Size(42, 16)
        Me._ChkB_W1_Task.TabIndex = 10
        Me._ChkB_W1_Task.Text = "第1"
        Me._ChkB_W1_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_W2_Task
        '
        Me._ChkB_W2_Task.AutoSize = True
        Me._ChkB_W2_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_W2_Task.Location = New System.Drawing.Point(5, 132)
        Me._ChkB_W2_Task.Name = "_ChkB_W2_Task"
        Me._ChkB_W2_Task.Size = New System.Drawing.Size(42, 16)
        Me._ChkB_W2_Task.TabIndex = 11
        Me._ChkB_W2_Task.Text = "第2"
        Me._ChkB_W2_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_W3_Task
        '
        Me._ChkB_W3_Task.AutoSize = True
        Me._ChkB_W3_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_W3_Task.Location = New System.Drawing.Point(5, 148)
        Me._ChkB_W3_Task.Name = "_ChkB_W3_Task"
        Me._ChkB_W3_Task.Size = New System.Drawing.Size(42, 16)
        Me._ChkB_W3_Task.TabIndex = 12
        Me._ChkB_W3_Task.Text = "第3"
        Me._ChkB_W3_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_W4_Task
        '
        Me._ChkB_W4_Task.AutoSize = True
        Me._ChkB_W4_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_W4_Task.Location = New System.Drawing.Point(46, 115)
        Me._ChkB_W4_Task.Name = "_ChkB_W4_Task"
        Me._ChkB_W4_Task.Size = New System.Drawing.Size(42, 16)
        Me._ChkB_W4_Task.TabIndex = 13
        Me._ChkB_W4_Task.Text = "第4"
        Me._ChkB_W4_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_W5_Task
        '
        Me._ChkB_W5_Task.AutoSize = True
        Me._ChkB_W5_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_W5_Task.Location = New System.Drawing.Point(46, 132)
        Me._ChkB_W5_Task.Name = "_ChkB_W5_Task"
        Me._ChkB_W5_Task.Size = New System.Drawing.Size(42, 16)
        Me._ChkB_W5_Task.TabIndex = 14
        Me._ChkB_W5_Task.Text = "第5"
        Me._ChkB_W5_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_WallPaper
        '
        Me._ChkB_WallPaper.AutoSize = True
        Me._ChkB_WallPaper.Location = New System.Drawing.Point(8, 106)
        Me._ChkB_WallPaper.Name = "_ChkB_WallPaper"
        Me._ChkB_WallPaper.Size = New System.Drawing.Size(128, 16)
        Me._ChkB_WallPaper.TabIndex = 8
        Me._ChkB_WallPaper.Text = "円グラフを壁紙へ表示"
        Me._ChkB_WallPaper.UseVisualStyleBackColor = True
        '
        '_ChkB_Weekday_Task
        '
        Me._ChkB_Weekday_Task.AutoSize = True
        Me._ChkB_Weekday_Task.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ChkB_Weekday_Task.ForeColor = System.Drawing.Color.Maroon
        Me._ChkB_Weekday_Task.Location = New System.Drawing.Point(61, 29)
        Me._ChkB_Weekday_Task.Name = "_ChkB_Weekday_Task"
        Me._ChkB_Weekday_Task.Size = New System.Drawing.Size(50, 16)
        Me._ChkB_Weekday_Task.TabIndex = 4
        Me._ChkB_Weekday_Task.Text = "平日"
        Me._ChkB_Weekday_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_WithCal
        '
        Me._ChkB_WithCal.AutoSize = True
        Me._ChkB_WithCal.Enabled = False
        Me._ChkB_WithCal.Location = New System.Drawing.Point(8, 122)
        Me._ChkB_WithCal.Name = "_ChkB_WithCal"
        Me._ChkB_WithCal.Size = New System.Drawing.Size(136, 16)
        Me._ChkB_WithCal.TabIndex = 9
        Me._ChkB_WithCal.Text = "壁紙にカレンダーも表示"
        Me._ChkB_WithCal.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_1_Task
        '
        Me._ChkB_Y_1_Task.AutoSize = True
        Me._ChkB_Y_1_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_1_Task.Location = New System.Drawing.Point(26, 5)
        Me._ChkB_Y_1_Task.Name = "_ChkB_Y_1_Task"
        Me._ChkB_Y_1_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_1_Task.TabIndex = 1
        Me._ChkB_Y_1_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_2_Task
        '
        Me._ChkB_Y_2_Task.AutoSize = True
        Me._ChkB_Y_2_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_2_Task.Location = New System.Drawing.Point(26, 20)
        Me._ChkB_Y_2_Task.Name = "_ChkB_Y_2_Task"
        Me._ChkB_Y_2_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_2_Task.TabIndex = 2
        Me._ChkB_Y_2_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_3_Task
        '
        Me._ChkB_Y_3_Task.AutoSize = True
        Me._ChkB_Y_3_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_3_Task.Location = New System.Drawing.Point(26, 35)
        Me._ChkB_Y_3_Task.Name = "_ChkB_Y_3_Task"
        Me._ChkB_Y_3_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_3_Task.TabIndex = 3
        Me._ChkB_Y_3_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_4_Task
        '
        Me._ChkB_Y_4_Task.AutoSize = True
        Me._ChkB_Y_4_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_4_Task.Location = New System.Drawing.Point(26, 50)
        Me._ChkB_Y_4_Task.Name = "_ChkB_Y_4_Task"
        Me._ChkB_Y_4_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_4_Task.TabIndex = 4
        Me._ChkB_Y_4_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_5_Task
        '
        Me._ChkB_Y_5_Task.AutoSize = True
        Me._ChkB_Y_5_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_5_Task.Location = New System.Drawing.Point(26, 65)
        Me._ChkB_Y_5_Task.Name = "_ChkB_Y_5_Task"
        Me._ChkB_Y_5_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_5_Task.TabIndex = 5
        Me._ChkB_Y_5_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_6_Task
        '
        Me._ChkB_Y_6_Task.AutoSize = True
        Me._ChkB_Y_6_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_6_Task.Location = New System.Drawing.Point(26, 80)
        Me._ChkB_Y_6_Task.Name = "_ChkB_Y_6_Task"
        Me._ChkB_Y_6_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_6_Task.TabIndex = 6
        Me._ChkB_Y_6_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_Y_7_Task
        '
        Me._ChkB_Y_7_Task.AutoSize = True
        Me._ChkB_Y_7_Task.ForeColor = System.Drawing.Color.Blue
        Me._ChkB_Y_7_Task.Location = New System.Drawing.Point(26, 95)
        Me._ChkB_Y_7_Task.Name = "_ChkB_Y_7_Task"
        Me._ChkB_Y_7_Task.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Y_7_Task.TabIndex = 7
        Me._ChkB_Y_7_Task.UseVisualStyleBackColor = True
        '
        '_CH_Memo1
        '
        Me._CH_Memo1.Text = "No."
        Me._CH_Memo1.Width = 10
        '
        '_CH_Memo2
        '
        Me._CH_Memo2.Text = "メモ"
        Me._CH_Memo2.Width = 300
        '
        '_CH_Memo3
        '
        Me._CH_Memo3.Text = "データ"
        Me._CH_Memo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Memo3.Width = 0
        '
        '_CH_Scd01
        '
        Me._CH_Scd01.Text = "開始"
        Me._CH_Scd01.Width = 0
        '
        '_CH_Scd02
        '
        Me._CH_Scd02.Text = "動作"
        Me._CH_Scd02.Width = 0
        '
        '_CH_Scd03
        '
        Me._CH_Scd03.Text = "データ"
        Me._CH_Scd03.Width = 0
        '
        '_CH_Scd04
        '
        Me._CH_Scd04.Text = "予告"
        Me._CH_Scd04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd04.Width = 30
        '
        '_CH_Scd05
        '
        Me._CH_Scd05.Text = "終了"
        Me._CH_Scd05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd05.Width = 30
        '
        '_CH_Scd06
        '
        Me._CH_Scd06.Text = "動作"
        Me._CH_Scd06.Width = 30
        '
        '_CH_Scd07
        '
        Me._CH_Scd07.Text = "データ"
        Me._CH_Scd07.Width = 30
        '
        '_CH_Scd08
        '
        Me._CH_Scd08.Text = "アイテム"
        Me._CH_Scd08.Width = 30
        '
        '_CH_Scd09
        '
        Me._CH_Scd09.Text = "コメント"
        Me._CH_Scd09.Width = 30
        '
        '_CH_Scd10
        '
        Me._CH_Scd10.Text = ""
        Me._CH_Scd10.Width = 0
        '
        '_DGV_Item
        '
        Me._DGV_Item.AllowUserToAddRows = False
        Me._DGV_Item.AllowUserToDeleteRows = False
        Me._DGV_Item.AllowUserToResizeColumns = False
        Me._DGV_Item.AllowUserToResizeRows = False
        Me._DGV_Item.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me._DGV_Item.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me._DGV_Item.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me._DGV_Item.DefaultCellStyle = DataGridViewCellStyle2
        Me._DGV_Item.Dock = System.Windows.Forms.DockStyle.Fill
        Me._DGV_Item.Location = New System.Drawing.Point(0, 0)
        Me._DGV_Item.Name = "_DGV_Item"
        Me._DGV_Item.RowHeadersVisible = False
        Me._DGV_Item.RowTemplate.Height = 21
        Me._DGV_Item.Size = New System.Drawing.Size(594, 426)
        Me._DGV_Item.TabIndex = 3
        '
        '_GB_1P
        '
        Me._GB_1P.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._GB_1P.Controls.Add(Me._RB_Graf1P)
        Me._GB_1P.Controls.Add(Me._RB_List1P)
        Me._GB_1P.Controls.Add(Me._RB_Opt1P)
        Me._GB_1P.Controls.Add(Me._RB_Cal1P)
        Me._GB_1P.Location = New System.Drawing.Point(86, 8)
        Me._GB_1P.Name = "_GB_1P"
        Me._GB_1P.Size = New System.Drawing.Size(89, 81)
        Me._GB_1P.TabIndex = 39
        Me._GB_1P.TabStop = False
        Me._GB_1P.Text = "1ペイン"
        '
        '_RB_Graf1P
        '
        Me._RB_Graf1P.AutoSize = True
        Me._RB_Graf1P.Checked = True
        Me._RB_Graf1P.Location = New System.Drawing.Point(9, 14)
        Me._RB_Graf1P.Name = "_RB_Graf1P"
        Me._RB_Graf1P.Size = New System.Drawing.Size(60, 16)
        Me._RB_Graf1P.TabIndex = 10
        Me._RB_Graf1P.TabStop = True
        Me._RB_Graf1P.Text = "円グラフ"
        Me._RB_Graf1P.UseVisualStyleBackColor = True
        '
        '_RB_List1P
        '
        Me._RB_List1P.AutoSize = True
        Me._RB_List1P.Location = New System.Drawing.Point(9, 62)
        Me._RB_List1P.Name = "_RB_List1P"
        Me._RB_List1P.Size = New System.Drawing.Size(47, 16)
        Me._RB_List1P.TabIndex = 13
        Me._RB_List1P.Text = "リスト"
        Me._RB_List1P.UseVisualStyleBackColor = True
        '
        '_RB_Opt1P
        '
        Me._RB_Opt1P.AutoSize = True
        Me._RB_Opt1P.Location = New System.Drawing.Point(9, 30)
        Me._RB_Opt1P.Name = "_RB_Opt1P"
        Me._RB_Opt1P.Size = New System.Drawing.Size(47, 16)
        Me._RB_Opt1P.TabIndex = 11
        Me._RB_Opt1P.Text = "設定"
        Me._RB_Opt1P.UseVisualStyleBackColor = True
        '
        '_RB_Cal1P
        '
        Me._RB_Cal1P.AutoSize = True
        Me._RB_Cal1P.Location = New System.Drawing.Point(9, 46)
        Me._RB_Cal1P.Name = "_RB_Cal1P"
        Me._RB_Cal1P.Size = New System.Drawing.Size(69, 16)
        Me._RB_Cal1P.TabIndex = 12
        Me._RB_Cal1P.Text = "カレンダー"
        Me._RB_Cal1P.UseVisualStyleBackColor = True
        '
        '_GB_2P
        '
        Me._GB_2P.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._GB_2P.Controls.Add(Me._GB_2P_1)
        Me._GB_2P.Controls.Add(Me._GB_2P_2)
        Me._GB_2P.Location = New System.Drawing.Point(190, 8)
        Me._GB_2P.Name = "_GB_2P"
        Me._GB_2P.Size = New System.Drawing.Size(142, 81)
        Me._GB_2P.TabIndex = 0
        Me._GB_2P.TabStop = False
        Me._GB_2P.Text = "2ペイン"
        '
        '_GB_2P_1
        '
        Me._GB_2P_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_2P_1.Controls.Add(Me._RB_Graf2P)
        Me._GB_2P_1.Controls.Add(Me._RB_Opt2P)
        Me._GB_2P_1.Location = New System.Drawing.Point(6, 13)
        Me._GB_2P_1.Name = "_GB_2P_1"
        Me._GB_2P_1.Size = New System.Drawing.Size(122, 30)
        Me._GB_2P_1.TabIndex = 1
        Me._GB_2P_1.TabStop = False
        '
        '_RB_Graf2P
        '
        Me._RB_Graf2P.AutoSize = True
        Me._RB_Graf2P.Checked = True
        Me._RB_Graf2P.Location = New System.Drawing.Point(6, 11)
        Me._RB_Graf2P.Name = "_RB_Graf2P"
        Me._RB_Graf2P.Size = New System.Drawing.Size(60, 16)
        Me._RB_Graf2P.TabIndex = 1
        Me._RB_Graf2P.TabStop = True
        Me._RB_Graf2P.Text = "円グラフ"
        Me._RB_Graf2P.UseVisualStyleBackColor = True
        '
        '_RB_Opt2P
        '
        Me._RB_Opt2P.AutoSize = True
        Me._RB_Opt2P.Location = New System.Drawing.Point(66, 11)
        Me._RB_Opt2P.Name = "_RB_Opt2P"
        Me._RB_Opt2P.Size = New System.Drawing.Size(47, 16)
        Me._RB_Opt2P.TabIndex = 2
        Me._RB_Opt2P.Text = "設定"
        Me._RB_Opt2P.UseVisualStyleBackColor = True
        '
        '_GB_2P_2
        '
        Me._GB_2P_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_2P_2.Controls.Add(Me._RB_Cal2P)
        Me._GB_2P_2.Controls.Add(Me._RB_List2P)
        Me._GB_2P_2.Location = New System.Drawing.Point(6, 45)
        Me._GB_2P_2.Name = "_GB_2P_2"
        Me._GB_2P_2.Size = New System.Drawing.Size(130, 30)
        Me._GB_2P_2.TabIndex = 2
        Me._GB_2P_2.TabStop = False
        '
        '_RB_Cal2P
        '
        Me._RB_Cal2P.AutoSize = True
        Me._RB_Cal2P.Checked = True
        Me._RB_Cal2P.Location = New System.Drawing.Point(6, 11)
        Me._RB_Cal2P.Name = "_RB_Cal2P"
        Me._RB_Cal2P.Size = New System.Drawing.Size(69, 16)
        Me._RB_Cal2P.TabIndex = 1
        Me._RB_Cal2P.TabStop = True
        Me._RB_Cal2P.Text = "カレンダー"
        Me._RB_Cal2P.UseVisualStyleBackColor = True
        '
        '_RB_List2P
        '
        Me._RB_List2P.AutoSize = True
        Me._RB_List2P.Location = New System.Drawing.Point(75, 11)
        Me._RB_List2P.Name = "_RB_List2P"
        Me._RB_List2P.Size = New System.Drawing.Size(47, 16)
        Me._RB_List2P.TabIndex = 2
        Me._RB_List2P.Text = "リスト"
        Me._RB_List2P.UseVisualStyleBackColor = True
        '
        '_GB_Adjust
        '
        Me._GB_Adjust.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_Adjust.Controls.Add(Me._RB_None)
        Me._GB_Adjust.Controls.Add(Me._RB_E30)
        Me._GB_Adjust.Controls.Add(Me._RB_E20)
        Me._GB_Adjust.Controls.Add(Me._RB_E15)
        Me._GB_Adjust.Controls.Add(Me._RB_E10)
        Me._GB_Adjust.Controls.Add(Me._RB_E5)
        Me._GB_Adjust.Location = New System.Drawing.Point(223, 300)
        Me._GB_Adjust.Name = "_GB_Adjust"
        Me._GB_Adjust.Size = New System.Drawing.Size(374, 40)
        Me._GB_Adjust.TabIndex = 70
        Me._GB_Adjust.TabStop = False
        Me._GB_Adjust.Text = "時間調整(切捨て)"
        '
        '_RB_None
        '
        Me._RB_None.AutoSize = True
        Me._RB_None.Location = New System.Drawing.Point(237, 16)
        Me._RB_None.Name = "_RB_None"
        Me._RB_None.Size = New System.Drawing.Size(76, 16)
        Me._RB_None.TabIndex = 26
        Me._RB_None.Text = "調整しない"
        Me._RB_None.UseVisualStyleBackColor = True
        '
        '_RB_E30
        '
        Me._RB_E30.AutoSize = True
        Me._RB_E30.Location = New System.Drawing.Point(190, 16)
        Me._RB_E30.Name = "_RB_E30"
        Me._RB_E30.Size = New System.Drawing.Size(47, 16)
        Me._RB_E30.TabIndex = 25
        Me._RB_E30.Text = "30分"
        Me._RB_E30.UseVisualStyleBackColor = True
        '
        '_RB_E20
        '
        Me._RB_E20.AutoSize = True
        Me._RB_E20.Location = New System.Drawing.Point(143, 16)
        Me._RB_E20.Name = "_RB_E20"
        Me._RB_E20.Size = New System.Drawing.Size(47, 16)
        Me._RB_E20.TabIndex = 24
        Me._RB_E20.Text = "20分"
        Me._RB_E20.UseVisualStyleBackColor = True
        '
        '_RB_E15
        '
        Me._RB_E15.AutoSize = True
        Me._RB_E15.Location = New System.Drawing.Point(96, 16)
        Me._RB_E15.Name = "_RB_E15"
        Me._RB_E15.Size = New System.Drawing.Size(47, 16)
        Me._RB_E15.TabIndex = 23
        Me._RB_E15.Text = "15分"
        Me._RB_E15.UseVisualStyleBackColor = True
        '
        '_RB_E10
        '
        Me._RB_E10.AutoSize = True
        Me._RB_E10.Location = New System.Drawing.Point(49, 16)
        Me._RB_E10.Name = "_RB_E10"
        Me._RB_E10.Size = New System.Drawing.Size(47, 16)
        Me._RB_E10.TabIndex = 22
        Me._RB_E10.Text = "10分"
        Me._RB_E10.UseVisualStyleBackColor = True
        '
        '_RB_E5
        '
        Me._RB_E5.AutoSize = True
        Me._RB_E5.Checked = True
        Me._RB_E5.Location = New System.Drawing.Point(8, 16)
        Me._RB_E5.Name = "_RB_E5"
        Me._RB_E5.Size = New System.Drawing.Size(41, 16)
        Me._RB_E5.TabIndex = 21
        Me._RB_E5.TabStop = True
        Me._RB_E5.Text = "5分"
        Me._RB_E5.UseVisualStyleBackColor = True
        '
        '_GB_BaseWeekday
        '
        Me._GB_BaseWeekday.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Sat)
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Fri)
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Thu)
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Wed)
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Tue)
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Mon)
        Me._GB_BaseWeekday.Controls.Add(Me._RB_BaseWeekday_Task_Sun)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Sat)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Fri)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Thu)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Wed)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Tue)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Mon)
        Me._GB_BaseWeekday.Controls.Add(Me._ChkB_BaseWeekday_Task_Sun)
        Me._GB_BaseWeekday.Controls.Add(Me._L_10)
        Me._GB_BaseWeekday.Controls.Add(Me._L_11)
        Me._GB_BaseWeekday.Location = New System.Drawing.Point(342, 223)
        Me._GB_BaseWeekday.Name = "_GB_BaseWeekday"
        Me._GB_BaseWeekday.Size = New System.Drawing.Size(219, 71)
        Me._GB_BaseWeekday.TabIndex = 30
        Me._GB_BaseWeekday.TabStop = False
        Me._GB_BaseWeekday.Text = "平日"
        Me._TT_Opt.SetToolTip(Me._GB_BaseWeekday, "ここで指定した曜日が平日及び週の始まりになります")
        '
        '_RB_BaseWeekday_Task_Sat
        '
        Me._RB_BaseWeekday_Task_Sat.AutoSize = True
        Me._RB_BaseWeekday_Task_Sat.Location = New System.Drawing.Point(192, 49)
        Me._RB_BaseWeekday_Task_Sat.Name = "_RB_BaseWeekday_Task_Sat"
        Me._RB_BaseWeekday_Task_Sat.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Sat.TabIndex = 17
        Me._RB_BaseWeekday_Task_Sat.UseVisualStyleBackColor = True
        '
        '_RB_BaseWeekday_Task_Fri
        '
        Me._RB_BaseWeekday_Task_Fri.AutoSize = True
        Me._RB_BaseWeekday_Task_Fri.Location = New System.Drawing.Point(172, 49)
        Me._RB_BaseWeekday_Task_Fri.Name = "_RB_BaseWeekday_Task_Fri"
        Me._RB_BaseWeekday_Task_Fri.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Fri.TabIndex = 16
        Me._RB_BaseWeekday_Task_Fri.UseVisualStyleBackColor = True
        '
        '_RB_BaseWeekday_Task_Thu
        '
        Me._RB_BaseWeekday_Task_Thu.AutoSize = True
        Me._RB_BaseWeekday_Task_Thu.Location = New System.Drawing.Point(152, 49)
        Me._RB_BaseWeekday_Task_Thu.Name = "_RB_BaseWeekday_Task_Thu"
        Me._RB_BaseWeekday_Task_Thu.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Thu.TabIndex = 15
        Me._RB_BaseWeekday_Task_Thu.UseVisualStyleBackColor = True
        '
        '_RB_BaseWeekday_Task_Wed
        '
        Me._RB_BaseWeekday_Task_Wed.AutoSize = True
        Me._RB_BaseWeekday_Task_Wed.Location = New System.Drawing.Point(132, 49)
        Me._RB_BaseWeekday_Task_Wed.Name = "_RB_BaseWeekday_Task_Wed"
        Me._RB_BaseWeekday_Task_Wed.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Wed.TabIndex = 14
        Me._RB_BaseWeekday_Task_Wed.UseVisualStyleBackColor = True
        '
        '_RB_BaseWeekday_Task_Tue
        '
        Me._RB_BaseWeekday_Task_Tue.AutoSize = True
        Me._RB_BaseWeekday_Task_Tue.Location = New System.Drawing.Point(112, 49)
        Me._RB_BaseWeekday_Task_Tue.Name = "_RB_BaseWeekday_Task_Tue"
        Me._RB_BaseWeekday_Task_Tue.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Tue.TabIndex = 13
        Me._RB_BaseWeekday_Task_Tue.UseVisualStyleBackColor = True
        '
        '_RB_BaseWeekday_Task_Mon
        '
        Me._RB_BaseWeekday_Task_Mon.AutoSize = True
        Me._RB_BaseWeekday_Task_Mon.Location = New System.Drawing.Point(92, 49)
        Me._RB_BaseWeekday_Task_Mon.Name = "_RB_BaseWeekday_Task_Mon"
        Me._RB_BaseWeekday_Task_Mon.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Mon.TabIndex = 12
        Me._RB_BaseWeekday_Task_Mon.UseVisualStyleBackColor = True
        '
        '_RB_BaseWeekday_Task_Sun
        '
        Me._RB_BaseWeekday_Task_Sun.AutoSize = True
        Me._RB_BaseWeekday_Task_Sun.Checked = True
        Me._RB_BaseWeekday_Task_Sun.Location = New System.Drawing.Point(72, 49)
        Me._RB_BaseWeekday_Task_Sun.Name = "_RB_BaseWeekday_Task_Sun"
        Me._RB_BaseWeekday_Task_Sun.Size = New System.Drawing.Size(14, 13)
        Me._RB_BaseWeekday_Task_Sun.TabIndex = 11
        Me._RB_BaseWeekday_Task_Sun.TabStop = True
        Me._RB_BaseWeekday_Task_Sun.UseVisualStyleBackColor = True
        '
        '_L_10
        '
        Me._L_10.AutoSize = True
        Me._L_10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_10.ForeColor = System.Drawing.Color.Blue
        Me._L_10.Location = New System.Drawing.Point(67, 12)
        Me._L_10.Name = "_L_10"
        Me._L_10.Size = New System.Drawing.Size(142, 15)
        Me._L_10.TabIndex = 39
        Me._L_10.Text = "日 月 火 水 木 金 土"
        '
        '_L_11
        '
        Me._L_11.AutoSize = True
        Me._L_11.Location = New System.Drawing.Point(13, 48)
        Me._L_11.Name = "_L_11"
        Me._L_11.Size = New System.Drawing.Size(51, 12)
        Me._L_11.TabIndex = 77
        Me._L_11.Text = "週の開始"
        '
        '_GB_Cal
        '
        Me._GB_Cal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._GB_Cal.Controls.Add(Me._UD_CalOpa)
        Me._GB_Cal.Controls.Add(Me._ChkB_SunStr)
        Me._GB_Cal.Controls.Add(Me._ChkB_JCal)
        Me._GB_Cal.Controls.Add(Me._B_FCol_Cal)
        Me._GB_Cal.Controls.Add(Me._B_BCol_Cal)
        Me._GB_Cal.Controls.Add(Me._ChkB_JHdr)
        Me._GB_Cal.Controls.Add(Me._L_08)
        Me._GB_Cal.Controls.Add(Me._L_14)
        Me._GB_Cal.Location = New System.Drawing.Point(223, 93)
        Me._GB_Cal.Name = "_GB_Cal"
        Me._GB_Cal.Size = New System.Drawing.Size(374, 66)
        Me._GB_Cal.TabIndex = 40
        Me._GB_Cal.TabStop = False
        Me._GB_Cal.Text = "カレンダー"
        '
        '_UD_CalOpa
        '
        Me._UD_CalOpa.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_CalOpa.AllowKeyInput = True
        Me._UD_CalOpa.AutoIncrement = True
        Me._UD_CalOpa.BackColor = System.Drawing.SystemColors.Window
        Me._UD_CalOpa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_CalOpa.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.LeftMost
        Me._UD_CalOpa.DecimalPlaces = 0
        Me._UD_CalOpa.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_CalOpa.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_CalOpa.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_CalOpa.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_CalOpa.InputType = OzUD.OzUD.EnumInputType.Int
        Me._UD_CalOpa.InsertMode = False
        Me._UD_CalOpa.IntDate = 0
        Me._UD_CalOpa.IntTime = 0
        Me._UD_CalOpa.Location = New System.Drawing.Point(84, 36)
        Me._UD_CalOpa.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_CalOpa.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me._UD_CalOpa.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_CalOpa.Name = "_UD_CalOpa"
        Me._UD_CalOpa.PaddingZeroLength = 0
        Me._UD_CalOpa.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_CalOpa.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_CalOpa.Size = New System.Drawing.Size(57, 24)
        Me._UD_CalOpa.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_CalOpa.TabIndex = 81
        Me._UD_CalOpa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_CalOpa.ThousandsSeparator = False
        Me._UD_CalOpa.Value = New Decimal(New Integer() {15, 0, 0, 0})
        Me._UD_CalOpa.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoChange
        '
        '_L_08
        '
        Me._L_08.AutoSize = True
        Me._L_08.Location = New System.Drawing.Point(7, 42)
        Me._L_08.Name = "_L_08"
        Me._L_08.Size = New System.Drawing.Size(77, 12)
        Me._L_08.TabIndex = 80
        Me._L_08.Text = "背景色透明度"
        '
        '_L_14
        '
        Me._L_14.AutoSize = True
        Me._L_14.Location = New System.Drawing.Point(141, 42)
        Me._L_14.Name = "_L_14"
        Me._L_14.Size = New System.Drawing.Size(77, 12)
        Me._L_14.TabIndex = 82
        Me._L_14.Text = "(100で不透明)"
        '
        '_GB_Date_Lim_Task
        '
        Me._GB_Date_Lim_Task.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_Date_Lim_Task.Controls.Add(Me._ChkB_Enable_Day_Task)
        Me._GB_Date_Lim_Task.Controls.Add(Me._ChkB_Enable_DoW_Task)
        Me._GB_Date_Lim_Task.Controls.Add(Me._ChkB_Holiday_Task)
        Me._GB_Date_Lim_Task.Controls.Add(Me._ChkB_LastDay_Task)
        Me._GB_Date_Lim_Task.Controls.Add(Me._ChkB_Weekday_Task)
        Me._GB_Date_Lim_Task.Location = New System.Drawing.Point(8, 178)
        Me._GB_Date_Lim_Task.Name = "_GB_Date_Lim_Task"
        Me._GB_Date_Lim_Task.Size = New System.Drawing.Size(172, 50)
        Me._GB_Date_Lim_Task.TabIndex = 5
        Me._GB_Date_Lim_Task.TabStop = False
        Me._TT_Opt.SetToolTip(Me._GB_Date_Lim_Task, "｢曜日指定｣と｢平日｣をチェックし､実際の曜日を指定しなかった場合､｢週の最初の平日｣になります")
        '
        '_GB_Date_Task
        '
        Me._GB_Date_Task.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_Date_Task.Controls.Add(Me._ChkB_01_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_02_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_03_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_04_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_05_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_06_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_07_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_08_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_09_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_10_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_11_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_12_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_13_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_14_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_15_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_16_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_17_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_18_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_19_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_20_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_21_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_22_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_23_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_24_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_25_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_26_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_27_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_28_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_29_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_30_Task)
        Me._GB_Date_Task.Controls.Add(Me._ChkB_31_Task)
        Me._GB_Date_Task.Controls.Add(Me._P_Week_Task)
        Me._GB_Date_Task.Location = New System.Drawing.Point(342, 10)
        Me._GB_Date_Task.Name = "_GB_Date_Task"
        Me._GB_Date_Task.Size = New System.Drawing.Size(250, 208)
        Me._GB_Date_Task.TabIndex = 20
        Me._GB_Date_Task.TabStop = False
        Me._TT_Opt.SetToolTip(Me._GB_Date_Task, "日付指定する場合ここでします")
        '
        '_P_Week_Task
        '
        Me._P_Week_Task.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._P_Week_Task.Controls.Add(Me._ChkB_W1_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_W2_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_W3_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_W4_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_W5_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_1_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_2_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_3_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_4_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_5_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_6_Task)
        Me._P_Week_Task.Controls.Add(Me._ChkB_Y_7_Task)
        Me._P_Week_Task.Controls.Add(Me._L_26)
        Me._P_Week_Task.Location = New System.Drawing.Point(155, 25)
        Me._P_Week_Task.Name = "_P_Week_Task"
        Me._P_Week_Task.Size = New System.Drawing.Size(89, 173)
        Me._P_Week_Task.TabIndex = 32
        Me._TT_Opt.SetToolTip(Me._P_Week_Task, "曜日指定する場合ここでします")
        '
        '_L_26
        '
        Me._L_26.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_26.ForeColor = System.Drawing.Color.Blue
        Me._L_26.Location = New System.Drawing.Point(3, 3)
        Me._L_26.Name = "_L_26"

    End Sub

End Class
