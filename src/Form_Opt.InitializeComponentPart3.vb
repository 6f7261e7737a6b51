Partial Class Form_Opt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '_L_26
        '
        Me._L_26.Size = New System.Drawing.Size(24, 115)
        Me._L_26.TabIndex = 38
        Me._L_26.Text = "日月火水木金土"
        '
        '_GB_DropPic
        '
        Me._GB_DropPic.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_DropPic.Controls.Add(Me._RB_Ask)
        Me._GB_DropPic.Controls.Add(Me._RB_Link)
        Me._GB_DropPic.Controls.Add(Me._RB_Copy)
        Me._GB_DropPic.Location = New System.Drawing.Point(223, 260)
        Me._GB_DropPic.Name = "_GB_DropPic"
        Me._GB_DropPic.Size = New System.Drawing.Size(374, 38)
        Me._GB_DropPic.TabIndex = 60
        Me._GB_DropPic.TabStop = False
        Me._GB_DropPic.Text = "画像ドロップ時"
        '
        '_RB_Ask
        '
        Me._RB_Ask.AutoSize = True
        Me._RB_Ask.Location = New System.Drawing.Point(180, 15)
        Me._RB_Ask.Name = "_RB_Ask"
        Me._RB_Ask.Size = New System.Drawing.Size(90, 16)
        Me._RB_Ask.TabIndex = 2
        Me._RB_Ask.Text = "その都度確認"
        Me._RB_Ask.UseVisualStyleBackColor = True
        '
        '_RB_Link
        '
        Me._RB_Link.AutoSize = True
        Me._RB_Link.Location = New System.Drawing.Point(78, 15)
        Me._RB_Link.Name = "_RB_Link"
        Me._RB_Link.Size = New System.Drawing.Size(102, 16)
        Me._RB_Link.TabIndex = 1
        Me._RB_Link.Text = "常にショートカット"
        Me._RB_Link.UseVisualStyleBackColor = True
        '
        '_RB_Copy
        '
        Me._RB_Copy.AutoSize = True
        Me._RB_Copy.Checked = True
        Me._RB_Copy.Location = New System.Drawing.Point(7, 15)
        Me._RB_Copy.Name = "_RB_Copy"
        Me._RB_Copy.Size = New System.Drawing.Size(71, 16)
        Me._RB_Copy.TabIndex = 0
        Me._RB_Copy.TabStop = True
        Me._RB_Copy.Text = "常にコピー"
        Me._RB_Copy.UseVisualStyleBackColor = True
        '
        '_GB_MP3
        '
        Me._GB_MP3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_MP3.Controls.Add(Me._UD_AlmTime)
        Me._GB_MP3.Controls.Add(Me._B_MP3Folder)
        Me._GB_MP3.Controls.Add(Me._UD_Vol)
        Me._GB_MP3.Controls.Add(Me._UD_PlayTime)
        Me._GB_MP3.Controls.Add(Me._TB_MP3Folder)
        Me._GB_MP3.Controls.Add(Me._L_01)
        Me._GB_MP3.Controls.Add(Me._L_02)
        Me._GB_MP3.Controls.Add(Me._L_03)
        Me._GB_MP3.Controls.Add(Me._L_06)
        Me._GB_MP3.Location = New System.Drawing.Point(223, 7)
        Me._GB_MP3.Name = "_GB_MP3"
        Me._GB_MP3.Size = New System.Drawing.Size(374, 83)
        Me._GB_MP3.TabIndex = 30
        Me._GB_MP3.TabStop = False
        Me._GB_MP3.Text = "MP3関係"
        '
        '_UD_AlmTime
        '
        Me._UD_AlmTime.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_AlmTime.AllowKeyInput = True
        Me._UD_AlmTime.AutoIncrement = True
        Me._UD_AlmTime.BackColor = System.Drawing.SystemColors.Window
        Me._UD_AlmTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_AlmTime.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Start
        Me._UD_AlmTime.DecimalPlaces = 0
        Me._UD_AlmTime.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_AlmTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_AlmTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_AlmTime.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_AlmTime.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_AlmTime.InsertMode = False
        Me._UD_AlmTime.IntDate = 0
        Me._UD_AlmTime.IntTime = 0
        Me._UD_AlmTime.Location = New System.Drawing.Point(296, 51)
        Me._UD_AlmTime.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_AlmTime.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me._UD_AlmTime.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_AlmTime.Name = "_UD_AlmTime"
        Me._UD_AlmTime.PaddingZeroLength = 0
        Me._UD_AlmTime.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_AlmTime.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_AlmTime.Size = New System.Drawing.Size(57, 24)
        Me._UD_AlmTime.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_AlmTime.TabIndex = 82
        Me._UD_AlmTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_AlmTime.ThousandsSeparator = False
        Me._UD_AlmTime.Value = New Decimal(New Integer() {15, 0, 0, 0})
        Me._UD_AlmTime.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_UD_Vol
        '
        Me._UD_Vol.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Vol.AllowKeyInput = True
        Me._UD_Vol.AutoIncrement = True
        Me._UD_Vol.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Vol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Vol.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Start
        Me._UD_Vol.DecimalPlaces = 0
        Me._UD_Vol.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Vol.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Vol.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Vol.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Vol.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_Vol.InsertMode = False
        Me._UD_Vol.IntDate = 0
        Me._UD_Vol.IntTime = 0
        Me._UD_Vol.Location = New System.Drawing.Point(175, 51)
        Me._UD_Vol.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Vol.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me._UD_Vol.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Vol.Name = "_UD_Vol"
        Me._UD_Vol.PaddingZeroLength = 0
        Me._UD_Vol.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Vol.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Vol.Size = New System.Drawing.Size(58, 24)
        Me._UD_Vol.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Vol.TabIndex = 80
        Me._UD_Vol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Vol.ThousandsSeparator = False
        Me._UD_Vol.Value = New Decimal(New Integer() {20, 0, 0, 0})
        Me._UD_Vol.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_UD_PlayTime
        '
        Me._UD_PlayTime.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_PlayTime.AllowKeyInput = True
        Me._UD_PlayTime.AutoIncrement = True
        Me._UD_PlayTime.BackColor = System.Drawing.SystemColors.Window
        Me._UD_PlayTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_PlayTime.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Start
        Me._UD_PlayTime.DecimalPlaces = 0
        Me._UD_PlayTime.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_PlayTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_PlayTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_PlayTime.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_PlayTime.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_PlayTime.InsertMode = False
        Me._UD_PlayTime.IntDate = 0
        Me._UD_PlayTime.IntTime = 0
        Me._UD_PlayTime.Location = New System.Drawing.Point(64, 51)
        Me._UD_PlayTime.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_PlayTime.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me._UD_PlayTime.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_PlayTime.Name = "_UD_PlayTime"
        Me._UD_PlayTime.PaddingZeroLength = 0
        Me._UD_PlayTime.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_PlayTime.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_PlayTime.Size = New System.Drawing.Size(57, 24)
        Me._UD_PlayTime.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_PlayTime.TabIndex = 79
        Me._UD_PlayTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_PlayTime.ThousandsSeparator = False
        Me._UD_PlayTime.Value = New Decimal(New Integer() {15, 0, 0, 0})
        Me._UD_PlayTime.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_TB_MP3Folder
        '
        Me._TB_MP3Folder.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_MP3Folder.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._TB_MP3Folder.Location = New System.Drawing.Point(6, 26)
        Me._TB_MP3Folder.Margin = New System.Windows.Forms.Padding(0)
        Me._TB_MP3Folder.Name = "_TB_MP3Folder"
        Me._TB_MP3Folder.Size = New System.Drawing.Size(347, 20)
        Me._TB_MP3Folder.TabIndex = 41
        '
        '_L_01
        '
        Me._L_01.AutoSize = True
        Me._L_01.Location = New System.Drawing.Point(8, 14)
        Me._L_01.Name = "_L_01"
        Me._L_01.Size = New System.Drawing.Size(96, 12)
        Me._L_01.TabIndex = 20
        Me._L_01.Text = "MP3フォルダの場所"
        '
        '_L_02
        '
        Me._L_02.AutoSize = True
        Me._L_02.Location = New System.Drawing.Point(11, 57)
        Me._L_02.Name = "_L_02"
        Me._L_02.Size = New System.Drawing.Size(53, 12)
        Me._L_02.TabIndex = 22
        Me._L_02.Text = "演奏時間"
        '
        '_L_03
        '
        Me._L_03.AutoSize = True
        Me._L_03.Location = New System.Drawing.Point(125, 57)
        Me._L_03.Name = "_L_03"
        Me._L_03.Size = New System.Drawing.Size(50, 12)
        Me._L_03.TabIndex = 24
        Me._L_03.Text = "ボリューム"
        '
        '_L_06
        '
        Me._L_06.AutoSize = True
        Me._L_06.Location = New System.Drawing.Point(237, 57)
        Me._L_06.Name = "_L_06"
        Me._L_06.Size = New System.Drawing.Size(59, 12)
        Me._L_06.TabIndex = 81
        Me._L_06.Text = "ｱﾗｰﾑ時間"
        '
        '_GB_Pain
        '
        Me._GB_Pain.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._GB_Pain.Controls.Add(Me._RB_1P)
        Me._GB_Pain.Controls.Add(Me._RB_2P)
        Me._GB_Pain.Location = New System.Drawing.Point(10, 13)
        Me._GB_Pain.Name = "_GB_Pain"
        Me._GB_Pain.Size = New System.Drawing.Size(58, 47)
        Me._GB_Pain.TabIndex = 1
        Me._GB_Pain.TabStop = False
        '
        '_RB_1P
        '
        Me._RB_1P.AutoSize = True
        Me._RB_1P.Location = New System.Drawing.Point(3, 8)
        Me._RB_1P.Name = "_RB_1P"
        Me._RB_1P.Size = New System.Drawing.Size(53, 16)
        Me._RB_1P.TabIndex = 1
        Me._RB_1P.Text = "1ﾍﾟｲﾝ"
        Me._RB_1P.UseVisualStyleBackColor = True
        '
        '_RB_2P
        '
        Me._RB_2P.AutoSize = True
        Me._RB_2P.Checked = True
        Me._RB_2P.Location = New System.Drawing.Point(3, 24)
        Me._RB_2P.Name = "_RB_2P"
        Me._RB_2P.Size = New System.Drawing.Size(53, 16)
        Me._RB_2P.TabIndex = 2
        Me._RB_2P.TabStop = True
        Me._RB_2P.Text = "2ﾍﾟｲﾝ"
        Me._RB_2P.UseVisualStyleBackColor = True
        '
        '_GB_Start
        '
        Me._GB_Start.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._GB_Start.Controls.Add(Me._GB_1P)
        Me._GB_Start.Controls.Add(Me._GB_2P)
        Me._GB_Start.Controls.Add(Me._GB_Pain)
        Me._GB_Start.Location = New System.Drawing.Point(223, 163)
        Me._GB_Start.Name = "_GB_Start"
        Me._GB_Start.Size = New System.Drawing.Size(374, 94)
        Me._GB_Start.TabIndex = 50
        Me._GB_Start.TabStop = False
        Me._GB_Start.Text = "起動時の状態"
        '
        '_LB_Task_Set
        '
        Me._LB_Task_Set.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._LB_Task_Set.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LB_Task_Set.FormattingEnabled = True
        Me._LB_Task_Set.IntegralHeight = False
        Me._LB_Task_Set.ItemHeight = 19
        Me._LB_Task_Set.Location = New System.Drawing.Point(8, 13)
        Me._LB_Task_Set.Name = "_LB_Task_Set"
        Me._LB_Task_Set.Size = New System.Drawing.Size(324, 131)
        Me._LB_Task_Set.TabIndex = 1
        '
        '_LV_MTmp
        '
        Me._LV_MTmp.BackColor = System.Drawing.SystemColors.Window
        Me._LV_MTmp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._CH_Memo1, Me._CH_Memo2, Me._CH_Memo3})
        Me._LV_MTmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LV_MTmp.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LV_MTmp.FullRowSelect = True
        Me._LV_MTmp.GridLines = True
        Me._LV_MTmp.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me._LV_MTmp.HideSelection = False
        Me._LV_MTmp.Location = New System.Drawing.Point(0, 0)
        Me._LV_MTmp.MultiSelect = False
        Me._LV_MTmp.Name = "_LV_MTmp"
        Me._LV_MTmp.Size = New System.Drawing.Size(586, 297)
        Me._LV_MTmp.TabIndex = 1
        Me._LV_MTmp.UseCompatibleStateImageBehavior = False
        Me._LV_MTmp.View = System.Windows.Forms.View.Details
        '
        '_LV_STmp
        '
        Me._LV_STmp.BackColor = System.Drawing.SystemColors.Window
        Me._LV_STmp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._CH_Scd01, Me._CH_Scd02, Me._CH_Scd03, Me._CH_Scd04, Me._CH_Scd05, Me._CH_Scd06, Me._CH_Scd07, Me._CH_Scd08, Me._CH_Scd09, Me._CH_Scd10})
        Me._LV_STmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LV_STmp.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LV_STmp.FullRowSelect = True
        Me._LV_STmp.GridLines = True
        Me._LV_STmp.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me._LV_STmp.HideSelection = False
        Me._LV_STmp.Location = New System.Drawing.Point(0, 0)
        Me._LV_STmp.MultiSelect = False
        Me._LV_STmp.Name = "_LV_STmp"
        Me._LV_STmp.Size = New System.Drawing.Size(586, 235)
        Me._LV_STmp.TabIndex = 1
        Me._LV_STmp.UseCompatibleStateImageBehavior = False
        Me._LV_STmp.View = System.Windows.Forms.View.Details
        '
        '_L_05
        '
        Me._L_05.AutoSize = True
        Me._L_05.Location = New System.Drawing.Point(226, 386)
        Me._L_05.Name = "_L_05"
        Me._L_05.Size = New System.Drawing.Size(87, 12)
        Me._L_05.TabIndex = 30
        Me._L_05.Text = "天気予報の地域"
        Me._L_05.Visible = False
        '
        '_L_07
        '
        Me._L_07.AutoSize = True
        Me._L_07.Location = New System.Drawing.Point(6, 262)
        Me._L_07.Name = "_L_07"
        Me._L_07.Size = New System.Drawing.Size(115, 12)
        Me._L_07.TabIndex = 95
        Me._L_07.Text = "追尾モードの過去時間"
        '
        '_L_09
        '
        Me._L_09.AutoSize = True
        Me._L_09.ForeColor = System.Drawing.Color.Blue
        Me._L_09.Location = New System.Drawing.Point(146, 5)
        Me._L_09.Name = "_L_09"
        Me._L_09.Size = New System.Drawing.Size(50, 12)
        Me._L_09.TabIndex = 82
        Me._L_09.Text = "ボリューム"
        '
        '_L_12
        '
        Me._L_12.AutoSize = True
        Me._L_12.Location = New System.Drawing.Point(226, 350)
        Me._L_12.Name = "_L_12"
        Me._L_12.Size = New System.Drawing.Size(55, 12)
        Me._L_12.TabIndex = 85
        Me._L_12.Text = "DBの場所"
        '
        '_L_13
        '
        Me._L_13.AutoSize = True
        Me._L_13.ForeColor = System.Drawing.Color.Black
        Me._L_13.Location = New System.Drawing.Point(76, 282)
        Me._L_13.Name = "_L_13"
        Me._L_13.Size = New System.Drawing.Size(29, 12)
        Me._L_13.TabIndex = 94
        Me._L_13.Text = "時間"
        '
        '_L_15
        '
        Me._L_15.AutoSize = True
        Me._L_15.ForeColor = System.Drawing.Color.Maroon
        Me._L_15.Location = New System.Drawing.Point(74, 241)
        Me._L_15.Name = "_L_15"
        Me._L_15.Size = New System.Drawing.Size(29, 12)
        Me._L_15.TabIndex = 37
        Me._L_15.Text = "時間"
        '
        '_L_16
        '
        Me._L_16.AutoSize = True
        Me._L_16.Location = New System.Drawing.Point(10, 237)
        Me._L_16.Name = "_L_16"
        Me._L_16.Size = New System.Drawing.Size(29, 12)
        Me._L_16.TabIndex = 73
        Me._L_16.Text = "動作"
        '
        '_L_17
        '
        Me._L_17.AutoSize = True
        Me._L_17.Location = New System.Drawing.Point(6, 3)
        Me._L_17.Name = "_L_17"
        Me._L_17.Size = New System.Drawing.Size(29, 12)
        Me._L_17.TabIndex = 26
        Me._L_17.Text = "開始"
        '
        '_L_18
        '
        Me._L_18.AutoSize = True
        Me._L_18.Location = New System.Drawing.Point(8, 44)
        Me._L_18.Name = "_L_18"
        Me._L_18.Size = New System.Drawing.Size(29, 12)
        Me._L_18.TabIndex = 27
        Me._L_18.Text = "終了"
        '
        '_L_19
        '
        Me._L_19.AutoSize = True
        Me._L_19.Location = New System.Drawing.Point(437, 4)
        Me._L_19.Name = "_L_19"
        Me._L_19.Size = New System.Drawing.Size(34, 12)
        Me._L_19.TabIndex = 28
        Me._L_19.Text = "ｱｲﾃﾑ"
        '
        '_L_20
        '
        Me._L_20.AutoSize = True
        Me._L_20.Location = New System.Drawing.Point(100, 3)
        Me._L_20.Name = "_L_20"
        Me._L_20.Size = New System.Drawing.Size(29, 12)
        Me._L_20.TabIndex = 29
        Me._L_20.Text = "動作"
        '
        '_L_21
        '
        Me._L_21.AutoSize = True
        Me._L_21.Location = New System.Drawing.Point(351, 3)
        Me._L_21.Name = "_L_21"
        Me._L_21.Size = New System.Drawing.Size(29, 12)
        Me._L_21.TabIndex = 30
        Me._L_21.Text = "予告"
        '
        '_L_22
        '
        Me._L_22.AutoSize = True
        Me._L_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me._L_22.Location = New System.Drawing.Point(221, 3)
        Me._L_22.Name = "_L_22"
        Me._L_22.Size = New System.Drawing.Size(35, 13)
        Me._L_22.TabIndex = 31
        Me._L_22.Text = "データ"
        '
        '_L_23
        '
        Me._L_23.AutoSize = True
        Me._L_23.Location = New System.Drawing.Point(100, 45)
        Me._L_23.Name = "_L_23"
        Me._L_23.Size = New System.Drawing.Size(29, 12)
        Me._L_23.TabIndex = 32
        Me._L_23.Text = "動作"
        '
        '_L_24
        '
        Me._L_24.AutoSize = True
        Me._L_24.Location = New System.Drawing.Point(221, 46)
        Me._L_24.Name = "_L_24"
        Me._L_24.Size = New System.Drawing.Size(33, 12)
        Me._L_24.TabIndex = 34
        Me._L_24.Text = "データ"
        '
        '_L_25
        '
        Me._L_25.AutoSize = True
        Me._L_25.Location = New System.Drawing.Point(378, 45)
        Me._L_25.Name = "_L_25"
        Me._L_25.Size = New System.Drawing.Size(50, 12)
        Me._L_25.TabIndex = 36
        Me._L_25.Text = "メッセージ"
        '
        '_L_27
        '
        Me._L_27.AutoSize = True
        Me._L_27.Location = New System.Drawing.Point(6, 9)
        Me._L_27.Name = "_L_27"
        Me._L_27.Size = New System.Drawing.Size(22, 12)
        Me._L_27.TabIndex = 40
        Me._L_27.Text = "メモ"
        '
        '_L_28
        '
        Me._L_28.AutoSize = True
        Me._L_28.Location = New System.Drawing.Point(6, 304)
        Me._L_28.Name = "_L_28"
        Me._L_28.Size = New System.Drawing.Size(100, 12)
        Me._L_28.TabIndex = 98
        Me._L_28.Text = "円グラフの不透明度"
        '
        '_L_29
        '
        Me._L_29.AutoSize = True
        Me._L_29.ForeColor = System.Drawing.Color.Black
        Me._L_29.Location = New System.Drawing.Point(76, 323)
        Me._L_29.Name = "_L_29"
        Me._L_29.Size = New System.Drawing.Size(93, 12)
        Me._L_29.TabIndex = 97
        Me._L_29.Text = "% (100%で不透明)"
        '
        '_L_30
        '
        Me._L_30.AutoSize = True
        Me._L_30.Location = New System.Drawing.Point(12, 376)
        Me._L_30.Name = "_L_30"
        Me._L_30.Size = New System.Drawing.Size(53, 12)
        Me._L_30.TabIndex = 76
        Me._L_30.Text = "復帰時刻"
        '
        '_L_31
        '
        Me._L_31.AutoSize = True
        Me._L_31.Location = New System.Drawing.Point(8, 83)
        Me._L_31.Name = "_L_31"
        Me._L_31.Size = New System.Drawing.Size(53, 12)
        Me._L_31.TabIndex = 39
        Me._L_31.Text = "復帰時刻"
        '
        '_L_32
        '
        Me._L_32.AutoSize = True
        Me._L_32.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_32.Location = New System.Drawing.Point(15, 9)
        Me._L_32.Name = "_L_32"
        Me._L_32.Size = New System.Drawing.Size(154, 13)
        Me._L_32.TabIndex = 4
        Me._L_32.Text = "書式: YYYY/MM/DD 名称"
        '
        '_L_33
        '
        Me._L_33.AutoSize = True
        Me._L_33.Location = New System.Drawing.Point(234, 8)
        Me._L_33.Name = "_L_33"
        Me._L_33.Size = New System.Drawing.Size(66, 12)
        Me._L_33.TabIndex = 6
        Me._L_33.Text = "年 (0は全て)"
        '
        '_L_34
        '
        Me._L_34.AutoSize = True
        Me._L_34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_34.Location = New System.Drawing.Point(8, 8)
        Me._L_34.Name = "_L_34"
        Me._L_34.Size = New System.Drawing.Size(238, 13)
        Me._L_34.TabIndex = 5
        Me._L_34.Text = "書式: MM/DD 名称 (|よみがな 任意)"
        '
        '_L_DB7
        '
        Me._L_DB7.AutoSize = True
        Me._L_DB7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_DB7.Location = New System.Drawing.Point(64, 8)
        Me._L_DB7.Name = "_L_DB7"
        Me._L_DB7.Size = New System.Drawing.Size(251, 12)
        Me._L_DB7.TabIndex = 25
        Me._L_DB7.Text = "補助データ  0:無し 1:Yes/No 2:数値 3:文字"
        Me._L_DB7.Visible = False
        '
        '_L_DBVer
        '
        Me._L_DBVer.AutoSize = True
        Me._L_DBVer.Location = New System.Drawing.Point(490, 368)
        Me._L_DBVer.Name = "_L_DBVer"
        Me._L_DBVer.Size = New System.Drawing.Size(53, 12)
        Me._L_DBVer.TabIndex = 92
        Me._L_DBVer.Text = "DB Ver ="
        '
        '_L_Done
        '
        Me._L_Done.AutoSize = True
        Me._L_Done.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L_Done.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_Done.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._L_Done.Location = New System.Drawing.Point(187, 184)
        Me._L_Done.Name = "_L_Done"
        Me._L_Done.Size = New System.Drawing.Size(42, 18)
        Me._L_Done.TabIndex = 78
        Me._L_Done.Text = "済み"
        Me._L_Done.Visible = False
        '
        '_OF_Dlg
        '
        Me._OF_Dlg.FileName = "OpenFileDialog1"
        '
        '_SC_Cal
        '
        Me._SC_Cal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._SC_Cal.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_Cal.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me._SC_Cal.IsSplitterFixed = True
        Me._SC_Cal.Location = New System.Drawing.Point(0, 0)
        Me._SC_Cal.Name = "_SC_Cal"
        Me._SC_Cal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_Cal.Panel1
        '
        Me._SC_Cal.Panel1.Controls.Add(Me._TB_HoliD)
        '
        '_SC_Cal.Panel2
        '
        Me._SC_Cal.Panel2.Controls.Add(Me._L_33)
        Me._SC_Cal.Panel2.Controls.Add(Me._TB_Holiday_Year)
        Me._SC_Cal.Panel2.Controls.Add(Me._L_32)
        Me._SC_Cal.Panel2.Controls.Add(Me._B_Mak_NextY)
        Me._SC_Cal.Panel2.Controls.Add(Me._B_Upd_HoliD)
        Me._SC_Cal.Panel2MinSize = 15
        Me._SC_Cal.Size = New System.Drawing.Size(600, 458)
        Me._SC_Cal.SplitterDistance = 442
        Me._SC_Cal.SplitterWidth = 1
        Me._SC_Cal.TabIndex = 1
        '
        '_TB_HoliD
        '
        Me._TB_HoliD.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TB_HoliD.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_HoliD.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_HoliD.Location = New System.Drawing.Point(0, 0)
        Me._TB_HoliD.Multiline = True
        Me._TB_HoliD.Name = "_TB_HoliD"
        Me._TB_HoliD.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me._TB_HoliD.Size = New System.Drawing.Size(600, 442)
        Me._TB_HoliD.TabIndex = 0
        Me._TB_HoliD.WordWrap = False
        '
        '_TB_Holiday_Year
        '
        Me._TB_Holiday_Year.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Holiday_Year.Location = New System.Drawing.Point(193, 2)
        Me._TB_Holiday_Year.Name = "_TB_Holiday_Year"
        Me._TB_Holiday_Year.Size = New System.Drawing.Size(41, 23)
        Me._TB_Holiday_Year.TabIndex = 5
        Me._TB_Holiday_Year.Text = "0"
        Me._TB_Holiday_Year.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_SC_Item
        '
        Me._SC_Item.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._SC_Item.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_Item.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me._SC_Item.IsSplitterFixed = True
        Me._SC_Item.Location = New System.Drawing.Point(3, 3)
        Me._SC_Item.Name = "_SC_Item"
        Me._SC_Item.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_Item.Panel1
        '
        Me._SC_Item.Panel1.Controls.Add(Me._DGV_Item)
        '
        '_SC_Item.Panel2
        '
        Me._SC_Item.Panel2.Controls.Add(Me._B_Upd_Item)
        Me._SC_Item.Panel2.Controls.Add(Me._L_DB7)
        Me._SC_Item.Size = New System.Drawing.Size(594, 452)
        Me._SC_Item.SplitterDistance = 426
        Me._SC_Item.SplitterWidth = 1
        Me._SC_Item.TabIndex = 0
        '
        '_SC_Memo
        '
        Me._SC_Memo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._SC_Memo.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_Memo.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me._SC_Memo.IsSplitterFixed = True
        Me._SC_Memo.Location = New System.Drawing.Point(0, 0)
        Me._SC_Memo.Name = "_SC_Memo"
        Me._SC_Memo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_Memo.Panel1
        '
        Me._SC_Memo.Panel1.Controls.Add(Me._TB_DftMemo)
        '
        '_SC_Memo.Panel2
        '
        Me._SC_Memo.Panel2.Controls.Add(Me._B_Upd_DftMemo)
        Me._SC_Memo.Panel2MinSize = 15
        Me._SC_Memo.Size = New System.Drawing.Size(600, 458)
        Me._SC_Memo.SplitterDistance = 442
        Me._SC_Memo.SplitterWidth = 1
        Me._SC_Memo.TabIndex = 1
        '
        '_TB_DftMemo
        '
        Me._TB_DftMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TB_DftMemo.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_DftMemo.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_DftMemo.Location = New System.Drawing.Point(0, 0)
        Me._TB_DftMemo.Multiline = True
        Me._TB_DftMemo.Name = "_TB_DftMemo"
        Me._TB_DftMemo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me._TB_DftMemo.Size = New System.Drawing.Size(600, 442)
        Me._TB_DftMemo.TabIndex = 0
        Me._TB_DftMemo.WordWrap = False
        '
        '_SC_MTmp
        '
        Me._SC_MTmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_MTmp.Location = New System.Drawing.Point(3, 3)
        Me._SC_MTmp.Name = "_SC_MTmp"
        Me._SC_MTmp.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_MTmp.Panel1
        '
        Me._SC_MTmp.Panel1.Controls.Add(Me._LV_MTmp)
        '
        '_SC_MTmp.Panel2
        '
        Me._SC_MTmp.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._SC_MTmp.Panel2.Controls.Add(Me._B_Clr_MTmp)
        Me._SC_MTmp.Panel2.Controls.Add(Me._B_Upd_MTmp)
        Me._SC_MTmp.Panel2.Controls.Add(Me._B_Del_MTmp)
        Me._SC_MTmp.Panel2.Controls.Add(Me._B_Add_MTmp)
        Me._SC_MTmp.Panel2.Controls.Add(Me._TB_Memo_MTmp)
        Me._SC_MTmp.Panel2.Controls.Add(Me._L_27)
        Me._SC_MTmp.Size = New System.Drawing.Size(586, 363)
        Me._SC_MTmp.SplitterDistance = 297
        Me._SC_MTmp.TabIndex = 31
        '
        '_TB_Memo_MTmp
        '
        Me._TB_Memo_MTmp.AcceptsReturn = True
        Me._TB_Memo_MTmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Memo_MTmp.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Memo_MTmp.Location = New System.Drawing.Point(31, 3)
        Me._TB_Memo_MTmp.Name = "_TB_Memo_MTmp"
        Me._TB_Memo_MTmp.Size = New System.Drawing.Size(549, 23)
        Me._TB_Memo_MTmp.TabIndex = 2
        '
        '_SC_SplD
        '
        Me._SC_SplD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._SC_SplD.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_SplD.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me._SC_SplD.IsSplitterFixed = True
        Me._SC_SplD.Location = New System.Drawing.Point(0, 0)
        Me._SC_SplD.Name = "_SC_SplD"
        Me._SC_SplD.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_SplD.Panel1
        '
        Me._SC_SplD.Panel1.Controls.Add(Me._TB_SplD)
        '
        '_SC_SplD.Panel2
        '
        Me._SC_SplD.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._SC_SplD.Panel2.Controls.Add(Me._L_34)
        Me._SC_SplD.Panel2.Controls.Add(Me._B_Upd_SplD)
        Me._SC_SplD.Panel2MinSize = 15
        Me._SC_SplD.Size = New System.Drawing.Size(600, 458)
        Me._SC_SplD.SplitterDistance = 442
        Me._SC_SplD.SplitterWidth = 1
        Me._SC_SplD.TabIndex = 2
        '
        '_TB_SplD
        '
        Me._TB_SplD.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TB_SplD.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_SplD.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_SplD.Location = New System.Drawing.Point(0, 0)
        Me._TB_SplD.Multiline = True
        Me._TB_SplD.Name = "_TB_SplD"
        Me._TB_SplD.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me._TB_SplD.Size = New System.Drawing.Size(600, 442)
        Me._TB_SplD.TabIndex = 1
        Me._TB_SplD.WordWrap = False
        '
        '_SC_STmp
        '
        Me._SC_STmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_STmp.Location = New System.Drawing.Point(3, 3)
        Me._SC_STmp.Name = "_SC_STmp"
        Me._SC_STmp.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_STmp.Panel1
        '
        Me._SC_STmp.Panel1.Controls.Add(Me._LV_STmp)
        '
        '_SC_STmp.Panel2
        '
        Me._SC_STmp.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._SC_STmp.Panel2.Controls.Add(Me._UD_Resume_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._TB_No_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._B_Add_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._B_Clr_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._B_Del_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._B_Upd_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._CbBx_BgnAct_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._CbBx_EndAct_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._CbBx_Item_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._TB_BgnData_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._TB_Comment_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._TB_EndData_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._UD_EndTime_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._UD_Notice_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._UD_StartTime_STmp)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_31)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_18)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_17)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_20)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_22)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_21)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_19)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_23)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_24)
        Me._SC_STmp.Panel2.Controls.Add(Me._L_25)
        Me._SC_STmp.Size = New System.Drawing.Size(586, 363)
        Me._SC_STmp.SplitterDistance = 235
        Me._SC_STmp.TabIndex = 2
        '
        '_UD_Resume_STmp
        '
        Me._UD_Resume_STmp.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Resume_STmp.AllowKeyInput = True
        Me._UD_Resume_STmp.AutoIncrement = True
        Me._UD_Resume_STmp.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Resume_STmp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Resume_STmp.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Start
        Me._UD_Resume_STmp.DecimalPlaces = 0
        Me._UD_Resume_STmp.Enabled = False
        Me._UD_Resume_STmp.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Resume_STmp.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Resume_STmp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Resume_STmp.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Resume_STmp.InputType = OzUD.OzUD.EnumInputType.HHMM
        Me._UD_Resume_STmp.InsertMode = False
        Me._UD_Resume_STmp.IntDate = 19000101
        Me._UD_Resume_STmp.IntTime = 0
        Me._UD_Resume_STmp.Location = New System.Drawing.Point(4, 96)
        Me._UD_Resume_STmp.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Resume_STmp.Maximum = New Decimal(New Integer() {720, 0, 0, 0})
        Me._UD_Resume_STmp.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Resume_STmp.Name = "_UD_Resume_STmp"
        Me._UD_Resume_STmp.PaddingZeroLength = 0
        Me._UD_Resume_STmp.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Resume_STmp.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Resume_STmp.Size = New System.Drawing.Size(91, 24)
        Me._UD_Resume_STmp.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Resume_STmp.TabIndex = 15
        Me._UD_Resume_STmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Resume_STmp.ThousandsSeparator = False
        Me._UD_Resume_STmp.Value = New Decimal(New Integer() {19000101, 0, 0, 0})
        Me._UD_Resume_STmp.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_TB_No_STmp
        '
        Me._TB_No_STmp.AcceptsReturn = True
        Me._TB_No_STmp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_No_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_No_STmp.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_No_STmp.Location = New System.Drawing.Point(280, 87)
        Me._TB_No_STmp.Name = "_TB_No_STmp"
        Me._TB_No_STmp.Size = New System.Drawing.Size(56, 23)
        Me._TB_No_STmp.TabIndex = 37
        Me._TB_No_STmp.Visible = False
        '
        '_CbBx_BgnAct_STmp
        '
        Me._CbBx_BgnAct_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbBx_BgnAct_STmp.FormattingEnabled = True
        Me._CbBx_BgnAct_STmp.Items.AddRange(New Object() {"何もしない", "MP3", "ファイル実行", "メール", "シャットダウン", "再起動", "～分前に予告"})
        Me._CbBx_BgnAct_STmp.Location = New System.Drawing.Point(95, 16)
        Me._CbBx_BgnAct_STmp.MaxDropDownItems = 20
        Me._CbBx_BgnAct_STmp.Name = "_CbBx_BgnAct_STmp"
        Me._CbBx_BgnAct_STmp.Size = New System.Drawing.Size(120, 24)
        Me._CbBx_BgnAct_STmp.TabIndex = 3
        Me._CbBx_BgnAct_STmp.Text = "何もしない"
        '
        '_CbBx_EndAct_STmp
        '
        Me._CbBx_EndAct_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbBx_EndAct_STmp.FormattingEnabled = True
        Me._CbBx_EndAct_STmp.Items.AddRange(New Object() {"何もしない", "MP3", "ファイル実行", "メール", "シャットダウン", "再起動", "～分前に予告"})
        Me._CbBx_EndAct_STmp.Location = New System.Drawing.Point(95, 57)
        Me._CbBx_EndAct_STmp.MaxDropDownItems = 20
        Me._CbBx_EndAct_STmp.Name = "_CbBx_EndAct_STmp"
        Me._CbBx_EndAct_STmp.Size = New System.Drawing.Size(120, 24)
        Me._CbBx_EndAct_STmp.TabIndex = 12
        Me._CbBx_EndAct_STmp.Text = "何もしない"
        '
        '_TB_BgnData_STmp
        '
        Me._TB_BgnData_STmp.AcceptsReturn = True
        Me._TB_BgnData_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_BgnData_STmp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._TB_BgnData_STmp.Location = New System.Drawing.Point(215, 17)
        Me._TB_BgnData_STmp.Name = "_TB_BgnData_STmp"
        Me._TB_BgnData_STmp.Size = New System.Drawing.Size(139, 23)
        Me._TB_BgnData_STmp.TabIndex = 4
        '
        '_TB_Comment_STmp
        '
        Me._TB_Comment_STmp.AcceptsReturn = True
        Me._TB_Comment_STmp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_Comment_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Comment_STmp.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Comment_STmp.Location = New System.Drawing.Point(372, 58)
        Me._TB_Comment_STmp.Name = "_TB_Comment_STmp"
        Me._TB_Comment_STmp.Size = New System.Drawing.Size(210, 23)
        Me._TB_Comment_STmp.TabIndex = 14
        '
        '_TB_EndData_STmp
        '
        Me._TB_EndData_STmp.AcceptsReturn = True
        Me._TB_EndData_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_EndData_STmp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._TB_EndData_STmp.Location = New System.Drawing.Point(215, 58)
        Me._TB_EndData_STmp.Name = "_TB_EndData_STmp"
        Me._TB_EndData_STmp.Size = New System.Drawing.Size(139, 23)
        Me._TB_EndData_STmp.TabIndex = 13
        '
        '_UD_EndTime_STmp
        '
        Me._UD_EndTime_STmp.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_EndTime_STmp.AllowKeyInput = True
        Me._UD_EndTime_STmp.AutoIncrement = True
        Me._UD_EndTime_STmp.BackColor = System.Drawing.SystemColors.Window
        Me._UD_EndTime_STmp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_EndTime_STmp.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Start
        Me._UD_EndTime_STmp.DecimalPlaces = 0
        Me._UD_EndTime_STmp.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_EndTime_STmp.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_EndTime_STmp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_EndTime_STmp.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_EndTime_STmp.InputType = OzUD.OzUD.EnumInputType.HHMM
        Me._UD_EndTime_STmp.InsertMode = False
        Me._UD_EndTime_STmp.IntDate = 19000101
        Me._UD_EndTime_STmp.IntTime = 0
        Me._UD_EndTime_STmp.Location = New System.Drawing.Point(4, 57)
        Me._UD_EndTime_STmp.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_EndTime_STmp.Maximum = New Decimal(New Integer() {720, 0, 0, 0})
        Me._UD_EndTime_STmp.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_EndTime_STmp.Name = "_UD_EndTime_STmp"
        Me._UD_EndTime_STmp.PaddingZeroLength = 0
        Me._UD_EndTime_STmp.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_EndTime_STmp.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_EndTime_STmp.Size = New System.Drawing.Size(91, 24)
        Me._UD_EndTime_STmp.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_EndTime_STmp.TabIndex = 11
        Me._UD_EndTime_STmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_EndTime_STmp.ThousandsSeparator = False
        Me._UD_EndTime_STmp.Value = New Decimal(New Integer() {19000101, 0, 0, 0})
        Me._UD_EndTime_STmp.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_UD_Notice_STmp
        '
        Me._UD_Notice_STmp.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Notice_STmp.AllowKeyInput = True
        Me._UD_Notice_STmp.AutoIncrement = True
        Me._UD_Notice_STmp.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Notice_STmp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Notice_STmp.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Start
        Me._UD_Notice_STmp.DecimalPlaces = 0
        Me._UD_Notice_STmp.Enabled = False
        Me._UD_Notice_STmp.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Notice_STmp.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Notice_STmp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Notice_STmp.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Notice_STmp.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_Notice_STmp.InsertMode = False
        Me._UD_Notice_STmp.IntDate = 0
        Me._UD_Notice_STmp.IntTime = 0
        Me._UD_Notice_STmp.Location = New System.Drawing.Point(357, 16)
        Me._UD_Notice_STmp.Margin = New System.Windows.Forms.Padding(0)
    End Sub

End Class
