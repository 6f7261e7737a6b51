Partial Class Form_Opt
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Opt))
        Me._UD_Notice_STmp.Maximum = New Decimal(New Integer() {720, 0, 0, 0})
        Me._UD_Notice_STmp.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Notice_STmp.Name = "_UD_Notice_STmp"
        Me._UD_Notice_STmp.PaddingZeroLength = 0
        Me._UD_Notice_STmp.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Notice_STmp.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Notice_STmp.Size = New System.Drawing.Size(63, 24)
        Me._UD_Notice_STmp.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Notice_STmp.TabIndex = 5
        Me._UD_Notice_STmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Notice_STmp.ThousandsSeparator = False
        Me._UD_Notice_STmp.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Notice_STmp.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_UD_StartTime_STmp
        '
        Me._UD_StartTime_STmp.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_StartTime_STmp.AllowKeyInput = True
        Me._UD_StartTime_STmp.AutoIncrement = True
        Me._UD_StartTime_STmp.BackColor = System.Drawing.SystemColors.Window
        Me._UD_StartTime_STmp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_StartTime_STmp.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_StartTime_STmp.DecimalPlaces = 0
        Me._UD_StartTime_STmp.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_StartTime_STmp.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_StartTime_STmp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_StartTime_STmp.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_StartTime_STmp.InputType = OzUD.OzUD.EnumInputType.HourMinusSec
        Me._UD_StartTime_STmp.InsertMode = False
        Me._UD_StartTime_STmp.IntDate = 19000101
        Me._UD_StartTime_STmp.IntTime = 0
        Me._UD_StartTime_STmp.Location = New System.Drawing.Point(4, 16)
        Me._UD_StartTime_STmp.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_StartTime_STmp.Maximum = New Decimal(New Integer() {720, 0, 0, 0})
        Me._UD_StartTime_STmp.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_StartTime_STmp.Name = "_UD_StartTime_STmp"
        Me._UD_StartTime_STmp.PaddingZeroLength = 0
        Me._UD_StartTime_STmp.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_StartTime_STmp.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_StartTime_STmp.Size = New System.Drawing.Size(91, 24)
        Me._UD_StartTime_STmp.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_StartTime_STmp.TabIndex = 2
        Me._UD_StartTime_STmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_StartTime_STmp.ThousandsSeparator = False
        Me._UD_StartTime_STmp.Value = New Decimal(New Integer() {19000101, 0, 0, 0})
        Me._UD_StartTime_STmp.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_SC_TmpBase
        '
        Me._SC_TmpBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_TmpBase.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me._SC_TmpBase.IsSplitterFixed = True
        Me._SC_TmpBase.Location = New System.Drawing.Point(0, 0)
        Me._SC_TmpBase.Name = "_SC_TmpBase"
        Me._SC_TmpBase.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_TmpBase.Panel1
        '
        Me._SC_TmpBase.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._SC_TmpBase.Panel1.Controls.Add(Me._B_Clr_TMst)
        Me._SC_TmpBase.Panel1.Controls.Add(Me._B_Upd_TMst)
        Me._SC_TmpBase.Panel1.Controls.Add(Me._B_Del_TMst)
        Me._SC_TmpBase.Panel1.Controls.Add(Me._B_Add_TMst)
        Me._SC_TmpBase.Panel1.Controls.Add(Me._CbBx_TMst)
        Me._SC_TmpBase.Panel1.Controls.Add(Me._TB_Name_TMst)
        Me._SC_TmpBase.Panel1.Controls.Add(Me._ChkB_Dft_TMst)
        '
        '_SC_TmpBase.Panel2
        '
        Me._SC_TmpBase.Panel2.Controls.Add(Me._TC_Tmplt)
        Me._SC_TmpBase.Size = New System.Drawing.Size(600, 458)
        Me._SC_TmpBase.SplitterDistance = 62
        Me._SC_TmpBase.SplitterWidth = 1
        Me._SC_TmpBase.TabIndex = 1
        '
        '_B_Clr_TMst
        '
        Me._B_Clr_TMst.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Clr_TMst.BackColor = System.Drawing.SystemColors.Control
        Me._B_Clr_TMst.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Clr_TMst.Location = New System.Drawing.Point(382, 33)
        Me._B_Clr_TMst.Name = "_B_Clr_TMst"
        Me._B_Clr_TMst.Size = New System.Drawing.Size(53, 23)
        Me._B_Clr_TMst.TabIndex = 10
        Me._B_Clr_TMst.Text = "クリア"
        Me._B_Clr_TMst.UseVisualStyleBackColor = False
        '
        '_TB_Name_TMst
        '
        Me._TB_Name_TMst.AcceptsReturn = True
        Me._TB_Name_TMst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_Name_TMst.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Name_TMst.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Name_TMst.Location = New System.Drawing.Point(4, 33)
        Me._TB_Name_TMst.Name = "_TB_Name_TMst"
        Me._TB_Name_TMst.Size = New System.Drawing.Size(301, 23)
        Me._TB_Name_TMst.TabIndex = 2
        '
        '_TC_Tmplt
        '
        Me._TC_Tmplt.Controls.Add(Me._TP_STmp)
        Me._TC_Tmplt.Controls.Add(Me._TP_MTmp)
        Me._TC_Tmplt.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TC_Tmplt.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TC_Tmplt.Location = New System.Drawing.Point(0, 0)
        Me._TC_Tmplt.Name = "_TC_Tmplt"
        Me._TC_Tmplt.SelectedIndex = 0
        Me._TC_Tmplt.Size = New System.Drawing.Size(600, 395)
        Me._TC_Tmplt.TabIndex = 13
        '
        '_TP_STmp
        '
        Me._TP_STmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TP_STmp.Controls.Add(Me._SC_STmp)
        Me._TP_STmp.Location = New System.Drawing.Point(4, 22)
        Me._TP_STmp.Name = "_TP_STmp"
        Me._TP_STmp.Padding = New System.Windows.Forms.Padding(3)
        Me._TP_STmp.Size = New System.Drawing.Size(592, 369)
        Me._TP_STmp.TabIndex = 0
        Me._TP_STmp.Text = "予定"
        Me._TP_STmp.UseVisualStyleBackColor = True
        '
        '_TP_MTmp
        '
        Me._TP_MTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TP_MTmp.Controls.Add(Me._SC_MTmp)
        Me._TP_MTmp.Location = New System.Drawing.Point(4, 22)
        Me._TP_MTmp.Name = "_TP_MTmp"
        Me._TP_MTmp.Padding = New System.Windows.Forms.Padding(3)
        Me._TP_MTmp.Size = New System.Drawing.Size(592, 369)
        Me._TP_MTmp.TabIndex = 1
        Me._TP_MTmp.Text = "メモ"
        Me._TP_MTmp.UseVisualStyleBackColor = True
        '
        '_TB_Data_Task
        '
        Me._TB_Data_Task.AcceptsReturn = True
        Me._TB_Data_Task.AllowDrop = True
        Me._TB_Data_Task.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_Data_Task.BackColor = System.Drawing.Color.LightGray
        Me._TB_Data_Task.Enabled = False
        Me._TB_Data_Task.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Data_Task.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Data_Task.Location = New System.Drawing.Point(9, 259)
        Me._TB_Data_Task.Multiline = True
        Me._TB_Data_Task.Name = "_TB_Data_Task"
        Me._TB_Data_Task.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me._TB_Data_Task.Size = New System.Drawing.Size(323, 103)
        Me._TB_Data_Task.TabIndex = 7
        Me._TB_Data_Task.WordWrap = False
        '
        '_TB_DBPlace
        '
        Me._TB_DBPlace.BackColor = System.Drawing.Color.White
        Me._TB_DBPlace.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_DBPlace.ForeColor = System.Drawing.Color.Red
        Me._TB_DBPlace.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._TB_DBPlace.Location = New System.Drawing.Point(281, 346)
        Me._TB_DBPlace.Margin = New System.Windows.Forms.Padding(0)
        Me._TB_DBPlace.Name = "_TB_DBPlace"
        Me._TB_DBPlace.ReadOnly = True
        Me._TB_DBPlace.Size = New System.Drawing.Size(296, 20)
        Me._TB_DBPlace.TabIndex = 17
        '
        '_TB_Title_Task
        '
        Me._TB_Title_Task.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_Title_Task.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Title_Task.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Title_Task.Location = New System.Drawing.Point(135, 149)
        Me._TB_Title_Task.Name = "_TB_Title_Task"
        Me._TB_Title_Task.Size = New System.Drawing.Size(197, 26)
        Me._TB_Title_Task.TabIndex = 4
        Me._TT_Opt.SetToolTip(Me._TB_Title_Task, "タイトルを編集します")
        '
        '_TB_WeatherPlace
        '
        Me._TB_WeatherPlace.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_WeatherPlace.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._TB_WeatherPlace.Location = New System.Drawing.Point(313, 382)
        Me._TB_WeatherPlace.Margin = New System.Windows.Forms.Padding(0)
        Me._TB_WeatherPlace.Multiline = True
        Me._TB_WeatherPlace.Name = "_TB_WeatherPlace"
        Me._TB_WeatherPlace.Size = New System.Drawing.Size(284, 21)
        Me._TB_WeatherPlace.TabIndex = 19
        Me._TB_WeatherPlace.Text = "https://weather.goo.ne.jp/weather/"
        Me._TB_WeatherPlace.Visible = False
        '
        '_TC
        '
        Me._TC.Controls.Add(Me._TP_Gen)
        Me._TC.Controls.Add(Me._TP_Item)
        Me._TC.Controls.Add(Me._TP_Task)
        Me._TC.Controls.Add(Me._TP_Tmplt)
        Me._TC.Controls.Add(Me._TP_Memo)
        Me._TC.Controls.Add(Me._TP_Cal)
        Me._TC.Controls.Add(Me._TP_SplD)
        Me._TC.Controls.Add(Me._TP_ReadMe)
        Me._TC.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TC.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TC.Location = New System.Drawing.Point(0, 0)
        Me._TC.Name = "_TC"
        Me._TC.SelectedIndex = 0
        Me._TC.Size = New System.Drawing.Size(608, 484)
        Me._TC.TabIndex = 4
        '
        '_TP_Gen
        '
        Me._TP_Gen.Controls.Add(Me._GB_DropPic)
        Me._TP_Gen.Controls.Add(Me._UD_Alpha)
        Me._TP_Gen.Controls.Add(Me._UD_ChsTime)
        Me._TP_Gen.Controls.Add(Me._B_DBPlace)
        Me._TP_Gen.Controls.Add(Me._TB_DBPlace)
        Me._TP_Gen.Controls.Add(Me._TB_WeatherPlace)
        Me._TP_Gen.Controls.Add(Me._UD_MixTime)
        Me._TP_Gen.Controls.Add(Me._UD_VoiceVol)
        Me._TP_Gen.Controls.Add(Me._GB_Adjust)
        Me._TP_Gen.Controls.Add(Me._GB_Cal)
        Me._TP_Gen.Controls.Add(Me._GB_MP3)
        Me._TP_Gen.Controls.Add(Me._GB_Start)
        Me._TP_Gen.Controls.Add(Me._L_09)
        Me._TP_Gen.Controls.Add(Me._ChkB_OutSQL)
        Me._TP_Gen.Controls.Add(Me._ChkB_WithCal)
        Me._TP_Gen.Controls.Add(Me._ChkB_RPain)
        Me._TP_Gen.Controls.Add(Me._ChkB_ExcClk)
        Me._TP_Gen.Controls.Add(Me._ChkB_TrayStart)
        Me._TP_Gen.Controls.Add(Me._ChkB_NoticeTime)
        Me._TP_Gen.Controls.Add(Me._ChkB_BackFromTray)
        Me._TP_Gen.Controls.Add(Me._ChkB_CommentRead)
        Me._TP_Gen.Controls.Add(Me._ChkB_FrcDft)
        Me._TP_Gen.Controls.Add(Me._ChkB_ItemIcon)
        Me._TP_Gen.Controls.Add(Me._ChkB_ItemRead)
        Me._TP_Gen.Controls.Add(Me._ChkB_NoAsk)
        Me._TP_Gen.Controls.Add(Me._ChkB_WallPaper)
        Me._TP_Gen.Controls.Add(Me._ChkB_AutoShift)
        Me._TP_Gen.Controls.Add(Me._L_15)
        Me._TP_Gen.Controls.Add(Me._L_07)
        Me._TP_Gen.Controls.Add(Me._L_13)
        Me._TP_Gen.Controls.Add(Me._L_28)
        Me._TP_Gen.Controls.Add(Me._L_29)
        Me._TP_Gen.Controls.Add(Me._L_12)
        Me._TP_Gen.Controls.Add(Me._L_DBVer)
        Me._TP_Gen.Controls.Add(Me._L_05)
        Me._TP_Gen.Location = New System.Drawing.Point(4, 22)
        Me._TP_Gen.Name = "_TP_Gen"
        Me._TP_Gen.Padding = New System.Windows.Forms.Padding(3)
        Me._TP_Gen.Size = New System.Drawing.Size(600, 458)
        Me._TP_Gen.TabIndex = 0
        Me._TP_Gen.Text = "設定"
        Me._TP_Gen.UseVisualStyleBackColor = True
        '
        '_UD_Alpha
        '
        Me._UD_Alpha.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Alpha.AllowKeyInput = True
        Me._UD_Alpha.AutoIncrement = True
        Me._UD_Alpha.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Alpha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Alpha.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_Alpha.DecimalPlaces = 0
        Me._UD_Alpha.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Alpha.ForeColor = System.Drawing.Color.Black
        Me._UD_Alpha.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Alpha.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Alpha.InputType = OzUD.OzUD.EnumInputType.IntegerInput
        Me._UD_Alpha.InsertMode = False
        Me._UD_Alpha.IntDate = 0
        Me._UD_Alpha.IntTime = 0
        Me._UD_Alpha.Location = New System.Drawing.Point(21, 317)
        Me._UD_Alpha.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Alpha.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me._UD_Alpha.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Alpha.Name = "_UD_Alpha"
        Me._UD_Alpha.PaddingZeroLength = 0
        Me._UD_Alpha.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Alpha.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Alpha.Size = New System.Drawing.Size(53, 24)
        Me._UD_Alpha.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Alpha.TabIndex = 21
        Me._UD_Alpha.TabStop = False
        Me._UD_Alpha.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Alpha.ThousandsSeparator = False
        Me._UD_Alpha.Value = New Decimal(New Integer() {80, 0, 0, 0})
        Me._UD_Alpha.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_UD_ChsTime
        '
        Me._UD_ChsTime.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_ChsTime.AllowKeyInput = True
        Me._UD_ChsTime.AutoIncrement = True
        Me._UD_ChsTime.BackColor = System.Drawing.SystemColors.Window
        Me._UD_ChsTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_ChsTime.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_ChsTime.DecimalPlaces = 0
        Me._UD_ChsTime.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_ChsTime.ForeColor = System.Drawing.Color.Black
        Me._UD_ChsTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_ChsTime.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_ChsTime.InputType = OzUD.OzUD.EnumInputType.IntegerInput
        Me._UD_ChsTime.InsertMode = False
        Me._UD_ChsTime.IntDate = 0
        Me._UD_ChsTime.IntTime = 0
        Me._UD_ChsTime.Location = New System.Drawing.Point(21, 276)
        Me._UD_ChsTime.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_ChsTime.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me._UD_ChsTime.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_ChsTime.Name = "_UD_ChsTime"
        Me._UD_ChsTime.PaddingZeroLength = 0
        Me._UD_ChsTime.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_ChsTime.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_ChsTime.Size = New System.Drawing.Size(53, 24)
        Me._UD_ChsTime.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_ChsTime.TabIndex = 20
        Me._UD_ChsTime.TabStop = False
        Me._UD_ChsTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_ChsTime.ThousandsSeparator = False
        Me._UD_ChsTime.Value = New Decimal(New Integer() {6, 0, 0, 0})
        Me._UD_ChsTime.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_UD_MixTime
        '
        Me._UD_MixTime.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_MixTime.AllowKeyInput = True
        Me._UD_MixTime.AutoIncrement = True
        Me._UD_MixTime.BackColor = System.Drawing.SystemColors.Window
        Me._UD_MixTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_MixTime.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_MixTime.DecimalPlaces = 0
        Me._UD_MixTime.Enabled = False
        Me._UD_MixTime.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_MixTime.ForeColor = System.Drawing.Color.Maroon
        Me._UD_MixTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_MixTime.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_MixTime.InputType = OzUD.OzUD.EnumInputType.IntegerInput
        Me._UD_MixTime.InsertMode = False
        Me._UD_MixTime.IntDate = 0
        Me._UD_MixTime.IntTime = 0
        Me._UD_MixTime.Location = New System.Drawing.Point(21, 235)
        Me._UD_MixTime.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_MixTime.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me._UD_MixTime.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_MixTime.Name = "_UD_MixTime"
        Me._UD_MixTime.PaddingZeroLength = 0
        Me._UD_MixTime.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_MixTime.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_MixTime.Size = New System.Drawing.Size(53, 24)
        Me._UD_MixTime.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_MixTime.TabIndex = 16
        Me._UD_MixTime.TabStop = False
        Me._UD_MixTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_MixTime.ThousandsSeparator = False
        Me._UD_MixTime.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_MixTime.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_UD_VoiceVol
        '
        Me._UD_VoiceVol.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_VoiceVol.AllowKeyInput = True
        Me._UD_VoiceVol.AutoIncrement = True
        Me._UD_VoiceVol.BackColor = System.Drawing.SystemColors.Window
        Me._UD_VoiceVol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_VoiceVol.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_VoiceVol.DecimalPlaces = 0
        Me._UD_VoiceVol.Enabled = False
        Me._UD_VoiceVol.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_VoiceVol.ForeColor = System.Drawing.Color.Blue
        Me._UD_VoiceVol.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_VoiceVol.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_VoiceVol.InputType = OzUD.OzUD.EnumInputType.IntegerInput
        Me._UD_VoiceVol.InsertMode = False
        Me._UD_VoiceVol.IntDate = 0
        Me._UD_VoiceVol.IntTime = 0
        Me._UD_VoiceVol.Location = New System.Drawing.Point(143, 18)
        Me._UD_VoiceVol.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_VoiceVol.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me._UD_VoiceVol.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_VoiceVol.Name = "_UD_VoiceVol"
        Me._UD_VoiceVol.PaddingZeroLength = 0
        Me._UD_VoiceVol.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_VoiceVol.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_VoiceVol.Size = New System.Drawing.Size(58, 24)
        Me._UD_VoiceVol.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_VoiceVol.TabIndex = 3
        Me._UD_VoiceVol.TabStop = False
        Me._UD_VoiceVol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_VoiceVol.ThousandsSeparator = False
        Me._UD_VoiceVol.Value = New Decimal(New Integer() {20, 0, 0, 0})
        Me._UD_VoiceVol.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_TP_Item
        '
        Me._TP_Item.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TP_Item.Controls.Add(Me._SC_Item)
        Me._TP_Item.Location = New System.Drawing.Point(4, 22)
        Me._TP_Item.Name = "_TP_Item"
        Me._TP_Item.Padding = New System.Windows.Forms.Padding(3)
        Me._TP_Item.Size = New System.Drawing.Size(600, 458)
        Me._TP_Item.TabIndex = 1
        Me._TP_Item.Text = "アイテムマスター"
        Me._TP_Item.UseVisualStyleBackColor = True
        '
        '_TP_Task
        '
        Me._TP_Task.BackColor = System.Drawing.Color.PowderBlue
        Me._TP_Task.Controls.Add(Me._L_Done)
        Me._TP_Task.Controls.Add(Me._GB_BaseWeekday)
        Me._TP_Task.Controls.Add(Me._UD_Resume_Task)
        Me._TP_Task.Controls.Add(Me._B_Del_Task)
        Me._TP_Task.Controls.Add(Me._B_Folder_Act_Task)
        Me._TP_Task.Controls.Add(Me._B_Upd_Task)
        Me._TP_Task.Controls.Add(Me._LB_Task_Set)
        Me._TP_Task.Controls.Add(Me._TB_Data_Task)
        Me._TP_Task.Controls.Add(Me._TB_Title_Task)
        Me._TP_Task.Controls.Add(Me._UD_ST_Task)
        Me._TP_Task.Controls.Add(Me._GB_Date_Task)
        Me._TP_Task.Controls.Add(Me._GB_Date_Lim_Task)
        Me._TP_Task.Controls.Add(Me._L_30)
        Me._TP_Task.Controls.Add(Me._L_16)
        Me._TP_Task.Controls.Add(Me._ChkB_Enable_Task)
        Me._TP_Task.Controls.Add(Me._CbBx_Act_Task)
        Me._TP_Task.Location = New System.Drawing.Point(4, 22)
        Me._TP_Task.Name = "_TP_Task"
        Me._TP_Task.Size = New System.Drawing.Size(600, 458)
        Me._TP_Task.TabIndex = 6
        Me._TP_Task.Text = "タスク"
        Me._TP_Task.UseVisualStyleBackColor = True
        '
        '_UD_Resume_Task
        '
        Me._UD_Resume_Task.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Resume_Task.AllowKeyInput = False
        Me._UD_Resume_Task.AutoIncrement = True
        Me._UD_Resume_Task.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._UD_Resume_Task.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Resume_Task.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Resume_Task.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_Resume_Task.DecimalPlaces = 0
        Me._UD_Resume_Task.Enabled = False
        Me._UD_Resume_Task.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._UD_Resume_Task.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Resume_Task.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Resume_Task.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Resume_Task.InputType = OzUD.OzUD.EnumInputType.HourMinusSec
        Me._UD_Resume_Task.InsertMode = False
        Me._UD_Resume_Task.IntDate = 0
        Me._UD_Resume_Task.IntTime = 1
        Me._UD_Resume_Task.Location = New System.Drawing.Point(65, 369)
        Me._UD_Resume_Task.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Resume_Task.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_Resume_Task.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Resume_Task.Name = "_UD_Resume_Task"
        Me._UD_Resume_Task.PaddingZeroLength = 0
        Me._UD_Resume_Task.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Resume_Task.SelectionColor = System.Drawing.Color.Blue
        Me._UD_Resume_Task.Size = New System.Drawing.Size(92, 23)
        Me._UD_Resume_Task.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Resume_Task.TabIndex = 9
        Me._UD_Resume_Task.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._UD_Resume_Task.ThousandsSeparator = False
        Me._UD_Resume_Task.Value = New Decimal(New Integer() {1, 0, 0, 393216})
        Me._UD_Resume_Task.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_UD_ST_Task
        '
        Me._UD_ST_Task.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_ST_Task.AllowKeyInput = False
        Me._UD_ST_Task.AutoIncrement = True
        Me._UD_ST_Task.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._UD_ST_Task.BackColor = System.Drawing.SystemColors.Window
        Me._UD_ST_Task.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_ST_Task.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_ST_Task.DecimalPlaces = 0
        Me._UD_ST_Task.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._UD_ST_Task.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_ST_Task.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_ST_Task.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_ST_Task.InputType = OzUD.OzUD.EnumInputType.HourMinusSec
        Me._UD_ST_Task.InsertMode = False
        Me._UD_ST_Task.IntDate = 0
        Me._UD_ST_Task.IntTime = 1
        Me._UD_ST_Task.Location = New System.Drawing.Point(40, 151)
        Me._UD_ST_Task.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_ST_Task.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_ST_Task.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_ST_Task.Name = "_UD_ST_Task"
        Me._UD_ST_Task.PaddingZeroLength = 0
        Me._UD_ST_Task.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_ST_Task.SelectionColor = System.Drawing.Color.Blue
        Me._UD_ST_Task.Size = New System.Drawing.Size(92, 23)
        Me._UD_ST_Task.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_ST_Task.TabIndex = 3
        Me._UD_ST_Task.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._UD_ST_Task.ThousandsSeparator = False
        Me._UD_ST_Task.Value = New Decimal(New Integer() {1, 0, 0, 393216})
        Me._UD_ST_Task.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NoValueChange
        '
        '_CbBx_Act_Task
        '
        Me._CbBx_Act_Task.DisplayMember = "Text"
        Me._CbBx_Act_Task.DropDownWidth = 139
        Me._CbBx_Act_Task.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbBx_Act_Task.FormattingEnabled = True
        Me._CbBx_Act_Task.Location = New System.Drawing.Point(39, 232)
        Me._CbBx_Act_Task.MaxDropDownItems = 10
        Me._CbBx_Act_Task.Name = "_CbBx_Act_Task"
        Me._CbBx_Act_Task.Size = New System.Drawing.Size(141, 23)
        Me._CbBx_Act_Task.TabIndex = 6
        Me._CbBx_Act_Task.ValueMember = "Index"
        '
        '_TP_Tmplt
        '
        Me._TP_Tmplt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TP_Tmplt.Controls.Add(Me._SC_TmpBase)
        Me._TP_Tmplt.Location = New System.Drawing.Point(4, 22)
        Me._TP_Tmplt.Name = "_TP_Tmplt"
        Me._TP_Tmplt.Size = New System.Drawing.Size(600, 458)
        Me._TP_Tmplt.TabIndex = 3
        Me._TP_Tmplt.Text = "テンプレート"
        Me._TP_Tmplt.UseVisualStyleBackColor = True
        '
        '_TP_Memo
        '
        Me._TP_Memo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TP_Memo.Controls.Add(Me._SC_Memo)
        Me._TP_Memo.Location = New System.Drawing.Point(4, 22)
        Me._TP_Memo.Name = "_TP_Memo"
        Me._TP_Memo.Size = New System.Drawing.Size(600, 458)
        Me._TP_Memo.TabIndex = 2
        Me._TP_Memo.Text = "デフォルトメモ"
        Me._TP_Memo.UseVisualStyleBackColor = True
        '
        '_TP_Cal
        '
        Me._TP_Cal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TP_Cal.Controls.Add(Me._SC_Cal)
        Me._TP_Cal.Location = New System.Drawing.Point(4, 22)
        Me._TP_Cal.Name = "_TP_Cal"
        Me._TP_Cal.Size = New System.Drawing.Size(600, 458)
        Me._TP_Cal.TabIndex = 4
        Me._TP_Cal.Text = "祝日"
        Me._TP_Cal.UseVisualStyleBackColor = True
        '
        '_TP_SplD
        '
        Me._TP_SplD.Controls.Add(Me._SC_SplD)
        Me._TP_SplD.Location = New System.Drawing.Point(4, 22)
        Me._TP_SplD.Name = "_TP_SplD"
        Me._TP_SplD.Size = New System.Drawing.Size(600, 458)
        Me._TP_SplD.TabIndex = 5
        Me._TP_SplD.Text = "記念日等"
        Me._TP_SplD.UseVisualStyleBackColor = True
        '
        '_TP_ReadMe
        '
        Me._TP_ReadMe.Controls.Add(Me._SC_ReadMe)
        Me._TP_ReadMe.Location = New System.Drawing.Point(4, 22)
        Me._TP_ReadMe.Name = "_TP_ReadMe"
        Me._TP_ReadMe.Size = New System.Drawing.Size(600, 458)
        Me._TP_ReadMe.TabIndex = 7
        Me._TP_ReadMe.Text = "ReadMe"
        Me._TP_ReadMe.UseVisualStyleBackColor = True
        '
        '_SC_ReadMe
        '
        Me._SC_ReadMe.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_ReadMe.Location = New System.Drawing.Point(0, 0)
        Me._SC_ReadMe.Name = "_SC_ReadMe"
        Me._SC_ReadMe.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_ReadMe.Panel1
        '
        Me._SC_ReadMe.Panel1.Controls.Add(Me._RTB_ReadMe)
        '
        '_SC_ReadMe.Panel2
        '
        Me._SC_ReadMe.Panel2.Controls.Add(Me._TB_Serch)
        Me._SC_ReadMe.Panel2.Controls.Add(Me._L_35)
        Me._SC_ReadMe.Panel2.Controls.Add(Me._B_Serch_Prev)
        Me._SC_ReadMe.Panel2.Controls.Add(Me._B_Serch_Nxt)
        Me._SC_ReadMe.Size = New System.Drawing.Size(600, 458)
        Me._SC_ReadMe.SplitterDistance = 429
        Me._SC_ReadMe.TabIndex = 4
        '
        '_RTB_ReadMe
        '
        Me._RTB_ReadMe.BackColor = System.Drawing.Color.White
        Me._RTB_ReadMe.Dock = System.Windows.Forms.DockStyle.Fill
        Me._RTB_ReadMe.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._RTB_ReadMe.HideSelection = False
        Me._RTB_ReadMe.Location = New System.Drawing.Point(0, 0)
        Me._RTB_ReadMe.Name = "_RTB_ReadMe"
        Me._RTB_ReadMe.ReadOnly = True
        Me._RTB_ReadMe.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me._RTB_ReadMe.Size = New System.Drawing.Size(600, 429)
        Me._RTB_ReadMe.TabIndex = 10
        Me._RTB_ReadMe.TabStop = False
        Me._RTB_ReadMe.Text = ""
        '
        '_TB_Serch
        '
        Me._TB_Serch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_Serch.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Serch.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Serch.Location = New System.Drawing.Point(37, 1)
        Me._TB_Serch.Name = "_TB_Serch"
        Me._TB_Serch.Size = New System.Drawing.Size(496, 23)
        Me._TB_Serch.TabIndex = 1
        '
        '_L_35
        '
        Me._L_35.AutoSize = True
        Me._L_35.Location = New System.Drawing.Point(8, 6)
        Me._L_35.Name = "_L_35"
        Me._L_35.Size = New System.Drawing.Size(29, 12)
        Me._L_35.TabIndex = 5
        Me._L_35.Text = "検索"
        '
        '_B_Serch_Prev
        '
        Me._B_Serch_Prev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Serch_Prev.BackColor = System.Drawing.SystemColors.Control
        Me._B_Serch_Prev.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Serch_Prev.Location = New System.Drawing.Point(569, 1)
        Me._B_Serch_Prev.Name = "_B_Serch_Prev"
        Me._B_Serch_Prev.Size = New System.Drawing.Size(28, 23)
        Me._B_Serch_Prev.TabIndex = 3
        Me._B_Serch_Prev.Text = "▲"
        Me._B_Serch_Prev.UseVisualStyleBackColor = False
        '
        '_B_Serch_Nxt
        '
        Me._B_Serch_Nxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Serch_Nxt.BackColor = System.Drawing.SystemColors.Control
        Me._B_Serch_Nxt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Serch_Nxt.Location = New System.Drawing.Point(539, 1)
        Me._B_Serch_Nxt.Name = "_B_Serch_Nxt"
        Me._B_Serch_Nxt.Size = New System.Drawing.Size(28, 23)
        Me._B_Serch_Nxt.TabIndex = 2
        Me._B_Serch_Nxt.Text = "▼"
        Me._B_Serch_Nxt.UseVisualStyleBackColor = False
        '
        'Form_Opt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(608, 484)
        Me.ControlBox = False
        Me.Controls.Add(Me._TC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Opt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.TopMost = True
        CType(Me._DGV_Item, System.ComponentModel.ISupportInitialize).EndInit()
        Me._GB_1P.ResumeLayout(False)
        Me._GB_1P.PerformLayout()
        Me._GB_2P.ResumeLayout(False)
        Me._GB_2P_1.ResumeLayout(False)
        Me._GB_2P_1.PerformLayout()
        Me._GB_2P_2.ResumeLayout(False)
        Me._GB_2P_2.PerformLayout()
        Me._GB_Adjust.ResumeLayout(False)
        Me._GB_Adjust.PerformLayout()
        Me._GB_BaseWeekday.ResumeLayout(False)
        Me._GB_BaseWeekday.PerformLayout()
        Me._GB_Cal.ResumeLayout(False)
        Me._GB_Cal.PerformLayout()
        Me._GB_Date_Lim_Task.ResumeLayout(False)
        Me._GB_Date_Lim_Task.PerformLayout()
        Me._GB_Date_Task.ResumeLayout(False)
        Me._GB_Date_Task.PerformLayout()
        Me._P_Week_Task.ResumeLayout(False)
        Me._P_Week_Task.PerformLayout()
        Me._GB_DropPic.ResumeLayout(False)
        Me._GB_DropPic.PerformLayout()
        Me._GB_MP3.ResumeLayout(False)
        Me._GB_MP3.PerformLayout()
        Me._GB_Pain.ResumeLayout(False)
        Me._GB_Pain.PerformLayout()
        Me._GB_Start.ResumeLayout(False)
        Me._SC_Cal.Panel1.ResumeLayout(False)
        Me._SC_Cal.Panel1.PerformLayout()
        Me._SC_Cal.Panel2.ResumeLayout(False)
        Me._SC_Cal.Panel2.PerformLayout()
        Me._SC_Cal.ResumeLayout(False)
        Me._SC_Item.Panel1.ResumeLayout(False)
        Me._SC_Item.Panel2.ResumeLayout(False)
        Me._SC_Item.Panel2.PerformLayout()
        Me._SC_Item.ResumeLayout(False)
        Me._SC_Memo.Panel1.ResumeLayout(False)
        Me._SC_Memo.Panel1.PerformLayout()
        Me._SC_Memo.Panel2.ResumeLayout(False)
        Me._SC_Memo.ResumeLayout(False)
        Me._SC_MTmp.Panel1.ResumeLayout(False)
        Me._SC_MTmp.Panel2.ResumeLayout(False)
        Me._SC_MTmp.Panel2.PerformLayout()
        Me._SC_MTmp.ResumeLayout(False)
        Me._SC_SplD.Panel1.ResumeLayout(False)
        Me._SC_SplD.Panel1.PerformLayout()
        Me._SC_SplD.Panel2.ResumeLayout(False)
        Me._SC_SplD.Panel2.PerformLayout()
        Me._SC_SplD.ResumeLayout(False)
        Me._SC_STmp.Panel1.ResumeLayout(False)
        Me._SC_STmp.Panel2.ResumeLayout(False)
        Me._SC_STmp.Panel2.PerformLayout()
        Me._SC_STmp.ResumeLayout(False)
        Me._SC_TmpBase.Panel1.ResumeLayout(False)
        Me._SC_TmpBase.Panel1.PerformLayout()
        Me._SC_TmpBase.Panel2.ResumeLayout(False)
        Me._SC_TmpBase.ResumeLayout(False)
        Me._TC_Tmplt.ResumeLayout(False)
        Me._TP_STmp.ResumeLayout(False)
        Me._TP_MTmp.ResumeLayout(False)
        Me._TC.ResumeLayout(False)
        Me._TP_Gen.ResumeLayout(False)
        Me._TP_Gen.PerformLayout()
        Me._TP_Item.ResumeLayout(False)
        Me._TP_Task.ResumeLayout(False)
        Me._TP_Task.PerformLayout()
        Me._TP_Tmplt.ResumeLayout(False)
        Me._TP_Memo.ResumeLayout(False)
        Me._TP_Cal.ResumeLayout(False)
        Me._TP_SplD.ResumeLayout(False)
        Me._TP_ReadMe.ResumeLayout(False)
        Me._SC_ReadMe.Panel1.ResumeLayout(False)
        Me._SC_ReadMe.Panel2.ResumeLayout(False)
        Me._SC_ReadMe.Panel2.PerformLayout()
        Me._SC_ReadMe.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
