Partial Class Form_Opt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me._B_Add_MTmp = New System.Windows.Forms.Button
        Me._B_Add_STmp = New System.Windows.Forms.Button
        Me._B_Add_TMst = New System.Windows.Forms.Button
        Me._B_BCol_Cal = New System.Windows.Forms.Button
        Me._B_Clr_MTmp = New System.Windows.Forms.Button
        Me._B_Clr_STmp = New System.Windows.Forms.Button
        Me._B_DBPlace = New System.Windows.Forms.Button
        Me._B_Del_MTmp = New System.Windows.Forms.Button
        Me._B_Del_STmp = New System.Windows.Forms.Button
        Me._B_Del_Task = New System.Windows.Forms.Button
        Me._B_Del_TMst = New System.Windows.Forms.Button
        Me._B_FCol_Cal = New System.Windows.Forms.Button
        Me._B_Folder_Act_Task = New System.Windows.Forms.Button
        Me._B_Mak_NextY = New System.Windows.Forms.Button
        Me._B_MP3Folder = New System.Windows.Forms.Button
        Me._B_Upd_DftMemo = New System.Windows.Forms.Button
        Me._B_Upd_HoliD = New System.Windows.Forms.Button
        Me._B_Upd_Item = New System.Windows.Forms.Button
        Me._B_Upd_MTmp = New System.Windows.Forms.Button
        Me._B_Upd_SplD = New System.Windows.Forms.Button
        Me._B_Upd_STmp = New System.Windows.Forms.Button
        Me._B_Upd_Task = New System.Windows.Forms.Button
        Me._B_Upd_TMst = New System.Windows.Forms.Button
        Me._CbBx_Item_STmp = New System.Windows.Forms.ComboBox
        Me._CbBx_TMst = New System.Windows.Forms.ComboBox
        Me._ChkB_01_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_02_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_03_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_04_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_05_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_06_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_07_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_08_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_09_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_10_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_11_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_12_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_13_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_14_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_15_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_16_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_17_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_18_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_19_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_20_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_21_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_22_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_23_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_24_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_25_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_26_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_27_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_28_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_29_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_30_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_31_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_AutoShift = New System.Windows.Forms.CheckBox
        Me._ChkB_BackFromTray = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Fri = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Mon = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Sat = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Sun = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Thu = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Tue = New System.Windows.Forms.CheckBox
        Me._ChkB_BaseWeekday_Task_Wed = New System.Windows.Forms.CheckBox
        Me._ChkB_CommentRead = New System.Windows.Forms.CheckBox
        Me._ChkB_Dft_TMst = New System.Windows.Forms.CheckBox
        Me._ChkB_Enable_Day_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Enable_DoW_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Enable_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_ExcClk = New System.Windows.Forms.CheckBox
        Me._ChkB_FrcDft = New System.Windows.Forms.CheckBox
        Me._ChkB_Holiday_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_ItemIcon = New System.Windows.Forms.CheckBox
        Me._ChkB_ItemRead = New System.Windows.Forms.CheckBox
        Me._ChkB_JCal = New System.Windows.Forms.CheckBox
        Me._ChkB_JHdr = New System.Windows.Forms.CheckBox
        Me._ChkB_LastDay_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_NoAsk = New System.Windows.Forms.CheckBox
        Me._ChkB_NoticeTime = New System.Windows.Forms.CheckBox
        Me._ChkB_OutSQL = New System.Windows.Forms.CheckBox
        Me._ChkB_RPain = New System.Windows.Forms.CheckBox
        Me._ChkB_SunStr = New System.Windows.Forms.CheckBox
        Me._ChkB_TrayStart = New System.Windows.Forms.CheckBox
        Me._ChkB_W1_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_W2_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_W3_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_W4_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_W5_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_WallPaper = New System.Windows.Forms.CheckBox
        Me._ChkB_Weekday_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_WithCal = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_1_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_2_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_3_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_4_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_5_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_6_Task = New System.Windows.Forms.CheckBox
        Me._ChkB_Y_7_Task = New System.Windows.Forms.CheckBox
        Me._CH_Memo1 = New System.Windows.Forms.ColumnHeader
        Me._CH_Memo2 = New System.Windows.Forms.ColumnHeader
        Me._CH_Memo3 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd01 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd02 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd03 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd04 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd05 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd06 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd07 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd08 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd09 = New System.Windows.Forms.ColumnHeader
        Me._CH_Scd10 = New System.Windows.Forms.ColumnHeader
        Me._ColDlg = New System.Windows.Forms.ColorDialog
        Me._DGV_Item = New OzDGV.OzDGV
        Me._FBDlg = New System.Windows.Forms.FolderBrowserDialog
        Me._GB_1P = New System.Windows.Forms.GroupBox
        Me._RB_Graf1P = New System.Windows.Forms.RadioButton
        Me._RB_List1P = New System.Windows.Forms.RadioButton
        Me._RB_Opt1P = New System.Windows.Forms.RadioButton
        Me._RB_Cal1P = New System.Windows.Forms.RadioButton
        Me._GB_2P = New System.Windows.Forms.GroupBox
        Me._GB_2P_1 = New System.Windows.Forms.GroupBox
        Me._RB_Graf2P = New System.Windows.Forms.RadioButton
        Me._RB_Opt2P = New System.Windows.Forms.RadioButton
        Me._GB_2P_2 = New System.Windows.Forms.GroupBox
        Me._RB_Cal2P = New System.Windows.Forms.RadioButton
        Me._RB_List2P = New System.Windows.Forms.RadioButton
        Me._GB_Adjust = New System.Windows.Forms.GroupBox
        Me._RB_None = New System.Windows.Forms.RadioButton
        Me._RB_E30 = New System.Windows.Forms.RadioButton
        Me._RB_E20 = New System.Windows.Forms.RadioButton
        Me._RB_E15 = New System.Windows.Forms.RadioButton
        Me._RB_E10 = New System.Windows.Forms.RadioButton
        Me._RB_E5 = New System.Windows.Forms.RadioButton
        Me._GB_BaseWeekday = New System.Windows.Forms.GroupBox
        Me._RB_BaseWeekday_Task_Sat = New System.Windows.Forms.RadioButton
        Me._RB_BaseWeekday_Task_Fri = New System.Windows.Forms.RadioButton
        Me._RB_BaseWeekday_Task_Thu = New System.Windows.Forms.RadioButton
        Me._RB_BaseWeekday_Task_Wed = New System.Windows.Forms.RadioButton
        Me._RB_BaseWeekday_Task_Tue = New System.Windows.Forms.RadioButton
        Me._RB_BaseWeekday_Task_Mon = New System.Windows.Forms.RadioButton
        Me._RB_BaseWeekday_Task_Sun = New System.Windows.Forms.RadioButton
        Me._L_10 = New System.Windows.Forms.Label
        Me._L_11 = New System.Windows.Forms.Label
        Me._GB_Cal = New System.Windows.Forms.GroupBox
        Me._UD_CalOpa = New OzUD.OzUD
        Me._L_08 = New System.Windows.Forms.Label
        Me._L_14 = New System.Windows.Forms.Label
        Me._GB_Date_Lim_Task = New System.Windows.Forms.GroupBox
        Me._GB_Date_Task = New System.Windows.Forms.GroupBox
        Me._P_Week_Task = New System.Windows.Forms.Panel
        Me._L_26 = New System.Windows.Forms.Label
        Me._GB_DropPic = New System.Windows.Forms.GroupBox
        Me._RB_Ask = New System.Windows.Forms.RadioButton
        Me._RB_Link = New System.Windows.Forms.RadioButton
        Me._RB_Copy = New System.Windows.Forms.RadioButton
        Me._GB_MP3 = New System.Windows.Forms.GroupBox
        Me._UD_AlmTime = New OzUD.OzUD
        Me._UD_Vol = New OzUD.OzUD
        Me._UD_PlayTime = New OzUD.OzUD
        Me._TB_MP3Folder = New System.Windows.Forms.TextBox
        Me._L_01 = New System.Windows.Forms.Label
        Me._L_02 = New System.Windows.Forms.Label
        Me._L_03 = New System.Windows.Forms.Label
        Me._L_06 = New System.Windows.Forms.Label
        Me._GB_Pain = New System.Windows.Forms.GroupBox
        Me._RB_1P = New System.Windows.Forms.RadioButton
        Me._RB_2P = New System.Windows.Forms.RadioButton
        Me._GB_Start = New System.Windows.Forms.GroupBox
        Me._LB_Task_Set = New System.Windows.Forms.ListBox
        Me._LV_MTmp = New System.Windows.Forms.ListView
        Me._LV_STmp = New System.Windows.Forms.ListView
        Me._L_05 = New System.Windows.Forms.Label
        Me._L_07 = New System.Windows.Forms.Label
        Me._L_09 = New System.Windows.Forms.Label
        Me._L_12 = New System.Windows.Forms.Label
        Me._L_13 = New System.Windows.Forms.Label
        Me._L_15 = New System.Windows.Forms.Label
        Me._L_16 = New System.Windows.Forms.Label
        Me._L_17 = New System.Windows.Forms.Label
        Me._L_18 = New System.Windows.Forms.Label
        Me._L_19 = New System.Windows.Forms.Label
        Me._L_20 = New System.Windows.Forms.Label
        Me._L_21 = New System.Windows.Forms.Label
        Me._L_22 = New System.Windows.Forms.Label
        Me._L_23 = New System.Windows.Forms.Label
        Me._L_24 = New System.Windows.Forms.Label
        Me._L_25 = New System.Windows.Forms.Label
        Me._L_27 = New System.Windows.Forms.Label
        Me._L_28 = New System.Windows.Forms.Label
        Me._L_29 = New System.Windows.Forms.Label
        Me._L_30 = New System.Windows.Forms.Label
        Me._L_31 = New System.Windows.Forms.Label
        Me._L_32 = New System.Windows.Forms.Label
        Me._L_33 = New System.Windows.Forms.Label
        Me._L_34 = New System.Windows.Forms.Label
        Me._L_DB7 = New System.Windows.Forms.Label
        Me._L_DBVer = New System.Windows.Forms.Label
        Me._L_Done = New System.Windows.Forms.Label
        Me._OF_Dlg = New System.Windows.Forms.OpenFileDialog
        Me._SC_Cal = New System.Windows.Forms.SplitContainer
        Me._TB_HoliD = New System.Windows.Forms.TextBox
        Me._TB_Holiday_Year = New System.Windows.Forms.TextBox
        Me._SC_Item = New System.Windows.Forms.SplitContainer
        Me._SC_Memo = New System.Windows.Forms.SplitContainer
        Me._TB_DftMemo = New System.Windows.Forms.TextBox
        Me._SC_MTmp = New System.Windows.Forms.SplitContainer
        Me._TB_Memo_MTmp = New System.Windows.Forms.TextBox
        Me._SC_SplD = New System.Windows.Forms.SplitContainer
        Me._TB_SplD = New System.Windows.Forms.TextBox
        Me._SC_STmp = New System.Windows.Forms.SplitContainer
        Me._UD_Resume_STmp = New OzUD.OzUD
        Me._TB_No_STmp = New System.Windows.Forms.TextBox
        Me._CbBx_BgnAct_STmp = New ComboBoxEx
        Me._CbBx_EndAct_STmp = New ComboBoxEx
        Me._TB_BgnData_STmp = New System.Windows.Forms.TextBox
        Me._TB_Comment_STmp = New System.Windows.Forms.TextBox
        Me._TB_EndData_STmp = New System.Windows.Forms.TextBox
        Me._UD_EndTime_STmp = New OzUD.OzUD
        Me._UD_Notice_STmp = New OzUD.OzUD
        Me._UD_StartTime_STmp = New OzUD.OzUD
        Me._SC_TmpBase = New System.Windows.Forms.SplitContainer
        Me._B_Clr_TMst = New System.Windows.Forms.Button
        Me._TB_Name_TMst = New System.Windows.Forms.TextBox
        Me._TC_Tmplt = New System.Windows.Forms.TabControl
        Me._TP_STmp = New System.Windows.Forms.TabPage
        Me._TP_MTmp = New System.Windows.Forms.TabPage
        Me._TB_Data_Task = New System.Windows.Forms.TextBox
        Me._TB_DBPlace = New System.Windows.Forms.TextBox
        Me._TB_Title_Task = New System.Windows.Forms.TextBox
        Me._TB_WeatherPlace = New System.Windows.Forms.TextBox
        Me._TC = New System.Windows.Forms.TabControl
        Me._TP_Gen = New System.Windows.Forms.TabPage
        Me._UD_Alpha = New OzUD.OzUD
        Me._UD_ChsTime = New OzUD.OzUD
        Me._UD_MixTime = New OzUD.OzUD
        Me._UD_VoiceVol = New OzUD.OzUD
        Me._TP_Item = New System.Windows.Forms.TabPage
        Me._TP_Task = New System.Windows.Forms.TabPage
        Me._UD_Resume_Task = New OzUD.OzUD
        Me._UD_ST_Task = New OzUD.OzUD
        Me._CbBx_Act_Task = New ComboBoxEx
        Me._TP_Tmplt = New System.Windows.Forms.TabPage
        Me._TP_Memo = New System.Windows.Forms.TabPage
        Me._TP_Cal = New System.Windows.Forms.TabPage
        Me._TP_SplD = New System.Windows.Forms.TabPage
        Me._TP_ReadMe = New System.Windows.Forms.TabPage
        Me._SC_ReadMe = New System.Windows.Forms.SplitContainer
        Me._RTB_ReadMe = New System.Windows.Forms.RichTextBox
        Me._TB_Serch = New System.Windows.Forms.TextBox
        Me._L_35 = New System.Windows.Forms.Label
        Me._B_Serch_Prev = New System.Windows.Forms.Button
        Me._B_Serch_Nxt = New System.Windows.Forms.Button
        Me._TT_Opt = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me._DGV_Item, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._GB_1P.SuspendLayout()
        Me._GB_2P.SuspendLayout()
        Me._GB_2P_1.SuspendLayout()
        Me._GB_2P_2.SuspendLayout()
        Me._GB_Adjust.SuspendLayout()
        Me._GB_BaseWeekday.SuspendLayout()
        Me._GB_Cal.SuspendLayout()
        Me._GB_Date_Lim_Task.SuspendLayout()
        Me._GB_Date_Task.SuspendLayout()
        Me._P_Week_Task.SuspendLayout()
        Me._GB_DropPic.SuspendLayout()
        Me._GB_MP3.SuspendLayout()
        Me._GB_Pain.SuspendLayout()
        Me._GB_Start.SuspendLayout()
        Me._SC_Cal.Panel1.SuspendLayout()
        Me._SC_Cal.Panel2.SuspendLayout()
        Me._SC_Cal.SuspendLayout()
        Me._SC_Item.Panel1.SuspendLayout()
        Me._SC_Item.Panel2.SuspendLayout()
        Me._SC_Item.SuspendLayout()
        Me._SC_Memo.Panel1.SuspendLayout()
        Me._SC_Memo.Panel2.SuspendLayout()
        Me._SC_Memo.SuspendLayout()
        Me._SC_MTmp.Panel1.SuspendLayout()
        Me._SC_MTmp.Panel2.SuspendLayout()
        Me._SC_MTmp.SuspendLayout()
        Me._SC_SplD.Panel1.SuspendLayout()
        Me._SC_SplD.Panel2.SuspendLayout()
        Me._SC_SplD.SuspendLayout()
        Me._SC_STmp.Panel1.SuspendLayout()
        Me._SC_STmp.Panel2.SuspendLayout()
        Me._SC_STmp.SuspendLayout()
        Me._SC_TmpBase.Panel1.SuspendLayout()
        Me._SC_TmpBase.Panel2.SuspendLayout()
        Me._SC_TmpBase.SuspendLayout()
        Me._TC_Tmplt.SuspendLayout()
        Me._TP_STmp.SuspendLayout()
        Me._TP_MTmp.SuspendLayout()
        Me._TC.SuspendLayout()
        Me._TP_Gen.SuspendLayout()
        Me._TP_Item.SuspendLayout()
        Me._TP_Task.SuspendLayout()
        Me._TP_Tmplt.SuspendLayout()
        Me._TP_Memo.SuspendLayout()
        Me._TP_Cal.SuspendLayout()
        Me._TP_SplD.SuspendLayout()
        Me._TP_ReadMe.SuspendLayout()
        Me._SC_ReadMe.Panel1.SuspendLayout()
        Me._SC_ReadMe.Panel2.SuspendLayout()
        Me._SC_ReadMe.SuspendLayout()
        Me.SuspendLayout()
        '
        '_B_Add_MTmp
        '
        Me._B_Add_MTmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Add_MTmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Add_MTmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Add_MTmp.Location = New System.Drawing.Point(423, 39)
        Me._B_Add_MTmp.Name = "_B_Add_MTmp"
        Me._B_Add_MTmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Add_MTmp.TabIndex = 11
        Me._B_Add_MTmp.Text = "追加"
        Me._B_Add_MTmp.UseVisualStyleBackColor = False
        '
        '_B_Add_STmp
        '
        Me._B_Add_STmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Add_STmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Add_STmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Add_STmp.Location = New System.Drawing.Point(424, 99)
        Me._B_Add_STmp.Name = "_B_Add_STmp"
        Me._B_Add_STmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Add_STmp.TabIndex = 31
        Me._B_Add_STmp.Text = "追加"
        Me._B_Add_STmp.UseVisualStyleBackColor = False
        '
        '_B_Add_TMst
        '
        Me._B_Add_TMst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Add_TMst.BackColor = System.Drawing.SystemColors.Control
        Me._B_Add_TMst.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Add_TMst.Location = New System.Drawing.Point(435, 33)
        Me._B_Add_TMst.Name = "_B_Add_TMst"
        Me._B_Add_TMst.Size = New System.Drawing.Size(53, 23)
        Me._B_Add_TMst.TabIndex = 11
        Me._B_Add_TMst.Text = "追加"
        Me._B_Add_TMst.UseVisualStyleBackColor = False
        '
        '_B_BCol_Cal
        '
        Me._B_BCol_Cal.AutoSize = True
        Me._B_BCol_Cal.BackColor = System.Drawing.Color.Blue
        Me._B_BCol_Cal.ForeColor = System.Drawing.Color.White
        Me._B_BCol_Cal.Location = New System.Drawing.Point(267, 10)
        Me._B_BCol_Cal.Name = "_B_BCol_Cal"
        Me._B_BCol_Cal.Size = New System.Drawing.Size(51, 24)
        Me._B_BCol_Cal.TabIndex = 25
        Me._B_BCol_Cal.Text = "背景色"
        Me._B_BCol_Cal.UseVisualStyleBackColor = False
        '
        '_B_Clr_MTmp
        '
        Me._B_Clr_MTmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Clr_MTmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Clr_MTmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Clr_MTmp.Location = New System.Drawing.Point(370, 39)
        Me._B_Clr_MTmp.Name = "_B_Clr_MTmp"
        Me._B_Clr_MTmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Clr_MTmp.TabIndex = 10
        Me._B_Clr_MTmp.Text = "クリア"
        Me._B_Clr_MTmp.UseVisualStyleBackColor = False
        '
        '_B_Clr_STmp
        '
        Me._B_Clr_STmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Clr_STmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Clr_STmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Clr_STmp.Location = New System.Drawing.Point(370, 99)
        Me._B_Clr_STmp.Name = "_B_Clr_STmp"
        Me._B_Clr_STmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Clr_STmp.TabIndex = 30
        Me._B_Clr_STmp.Text = "クリア"
        Me._B_Clr_STmp.UseVisualStyleBackColor = False
        '
        '_B_DBPlace
        '
        Me._B_DBPlace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_DBPlace.BackColor = System.Drawing.SystemColors.Control
        Me._B_DBPlace.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._B_DBPlace.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_DBPlace.ForeColor = System.Drawing.Color.Black
        Me._B_DBPlace.Location = New System.Drawing.Point(580, 347)
        Me._B_DBPlace.Name = "_B_DBPlace"
        Me._B_DBPlace.Size = New System.Drawing.Size(17, 18)
        Me._B_DBPlace.TabIndex = 18
        Me._B_DBPlace.Text = ".."
        Me._B_DBPlace.UseVisualStyleBackColor = False
        '
        '_B_Del_MTmp
        '
        Me._B_Del_MTmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Del_MTmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Del_MTmp.Enabled = False
        Me._B_Del_MTmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Del_MTmp.Location = New System.Drawing.Point(529, 39)
        Me._B_Del_MTmp.Name = "_B_Del_MTmp"
        Me._B_Del_MTmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Del_MTmp.TabIndex = 13
        Me._B_Del_MTmp.Text = "削除"
        Me._B_Del_MTmp.UseVisualStyleBackColor = False
        '
        '_B_Del_STmp
        '
        Me._B_Del_STmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Del_STmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Del_STmp.Enabled = False
        Me._B_Del_STmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Del_STmp.Location = New System.Drawing.Point(530, 99)
        Me._B_Del_STmp.Name = "_B_Del_STmp"
        Me._B_Del_STmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Del_STmp.TabIndex = 33
        Me._B_Del_STmp.Text = "削除"
        Me._B_Del_STmp.UseVisualStyleBackColor = False
        '
        '_B_Del_Task
        '
        Me._B_Del_Task.BackColor = System.Drawing.SystemColors.Control
        Me._B_Del_Task.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Del_Task.Location = New System.Drawing.Point(400, 300)
        Me._B_Del_Task.Name = "_B_Del_Task"
        Me._B_Del_Task.Size = New System.Drawing.Size(56, 26)
        Me._B_Del_Task.TabIndex = 41
        Me._B_Del_Task.TabStop = False
        Me._B_Del_Task.Text = "削除"
        Me._B_Del_Task.UseVisualStyleBackColor = False
        '
        '_B_Del_TMst
        '
        Me._B_Del_TMst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Del_TMst.BackColor = System.Drawing.SystemColors.Control
        Me._B_Del_TMst.Enabled = False
        Me._B_Del_TMst.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Del_TMst.Location = New System.Drawing.Point(541, 33)
        Me._B_Del_TMst.Name = "_B_Del_TMst"
        Me._B_Del_TMst.Size = New System.Drawing.Size(53, 23)
        Me._B_Del_TMst.TabIndex = 13
        Me._B_Del_TMst.Text = "削除"
        Me._B_Del_TMst.UseVisualStyleBackColor = False
        '
        '_B_FCol_Cal
        '
        Me._B_FCol_Cal.AutoSize = True
        Me._B_FCol_Cal.BackColor = System.Drawing.Color.White
        Me._B_FCol_Cal.ForeColor = System.Drawing.Color.Black
        Me._B_FCol_Cal.Location = New System.Drawing.Point(318, 10)
        Me._B_FCol_Cal.Name = "_B_FCol_Cal"
        Me._B_FCol_Cal.Size = New System.Drawing.Size(51, 24)
        Me._B_FCol_Cal.TabIndex = 26
        Me._B_FCol_Cal.Text = "文字色"
        Me._B_FCol_Cal.UseVisualStyleBackColor = False
        '
        '_B_Folder_Act_Task
        '
        Me._B_Folder_Act_Task.AllowDrop = True
        Me._B_Folder_Act_Task.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Folder_Act_Task.BackColor = System.Drawing.Color.LightGray
        Me._B_Folder_Act_Task.Enabled = False
        Me._B_Folder_Act_Task.Location = New System.Drawing.Point(309, 239)
        Me._B_Folder_Act_Task.Name = "_B_Folder_Act_Task"
        Me._B_Folder_Act_Task.Size = New System.Drawing.Size(21, 21)
        Me._B_Folder_Act_Task.TabIndex = 8
        Me._B_Folder_Act_Task.Text = "・"
        Me._B_Folder_Act_Task.UseVisualStyleBackColor = False
        '
        '_B_Mak_NextY
        '
        Me._B_Mak_NextY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Mak_NextY.BackColor = System.Drawing.SystemColors.Control
        Me._B_Mak_NextY.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Mak_NextY.Location = New System.Drawing.Point(410, 4)
        Me._B_Mak_NextY.Name = "_B_Mak_NextY"
        Me._B_Mak_NextY.Size = New System.Drawing.Size(96, 23)
        Me._B_Mak_NextY.TabIndex = 3
        Me._B_Mak_NextY.TabStop = False
        Me._B_Mak_NextY.Text = "来年分を作る"
        Me._B_Mak_NextY.UseVisualStyleBackColor = False
        '
        '_B_MP3Folder
        '
        Me._B_MP3Folder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_MP3Folder.BackColor = System.Drawing.SystemColors.Control
        Me._B_MP3Folder.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._B_MP3Folder.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_MP3Folder.ForeColor = System.Drawing.Color.Black
        Me._B_MP3Folder.Location = New System.Drawing.Point(353, 26)
        Me._B_MP3Folder.Name = "_B_MP3Folder"
        Me._B_MP3Folder.Size = New System.Drawing.Size(17, 18)
        Me._B_MP3Folder.TabIndex = 42
        Me._B_MP3Folder.Text = ".."
        Me._B_MP3Folder.UseVisualStyleBackColor = False
        '
        '_B_Upd_DftMemo
        '
        Me._B_Upd_DftMemo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_DftMemo.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_DftMemo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_DftMemo.Location = New System.Drawing.Point(512, 4)
        Me._B_Upd_DftMemo.Name = "_B_Upd_DftMemo"
        Me._B_Upd_DftMemo.Size = New System.Drawing.Size(88, 23)
        Me._B_Upd_DftMemo.TabIndex = 2
        Me._B_Upd_DftMemo.Text = "更新"
        Me._B_Upd_DftMemo.UseVisualStyleBackColor = False
        '
        '_B_Upd_HoliD
        '
        Me._B_Upd_HoliD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_HoliD.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_HoliD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_HoliD.Location = New System.Drawing.Point(512, 4)
        Me._B_Upd_HoliD.Name = "_B_Upd_HoliD"
        Me._B_Upd_HoliD.Size = New System.Drawing.Size(88, 23)
        Me._B_Upd_HoliD.TabIndex = 2
        Me._B_Upd_HoliD.Text = "更新"
        Me._B_Upd_HoliD.UseVisualStyleBackColor = False
        '
        '_B_Upd_Item
        '
        Me._B_Upd_Item.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_Item.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_Item.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_Item.Location = New System.Drawing.Point(504, 3)
        Me._B_Upd_Item.Name = "_B_Upd_Item"
        Me._B_Upd_Item.Size = New System.Drawing.Size(88, 23)
        Me._B_Upd_Item.TabIndex = 1
        Me._B_Upd_Item.Text = "更新"
        Me._B_Upd_Item.UseVisualStyleBackColor = False
        '
        '_B_Upd_MTmp
        '
        Me._B_Upd_MTmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_MTmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_MTmp.Enabled = False
        Me._B_Upd_MTmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_MTmp.Location = New System.Drawing.Point(476, 39)
        Me._B_Upd_MTmp.Name = "_B_Upd_MTmp"
        Me._B_Upd_MTmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Upd_MTmp.TabIndex = 12
        Me._B_Upd_MTmp.Text = "更新"
        Me._B_Upd_MTmp.UseVisualStyleBackColor = False
        '
        '_B_Upd_SplD
        '
        Me._B_Upd_SplD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_SplD.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_SplD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_SplD.Location = New System.Drawing.Point(511, 4)
        Me._B_Upd_SplD.Name = "_B_Upd_SplD"
        Me._B_Upd_SplD.Size = New System.Drawing.Size(88, 23)
        Me._B_Upd_SplD.TabIndex = 3
        Me._B_Upd_SplD.Text = "更新"
        Me._B_Upd_SplD.UseVisualStyleBackColor = False
        '
        '_B_Upd_STmp
        '
        Me._B_Upd_STmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_STmp.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_STmp.Enabled = False
        Me._B_Upd_STmp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_STmp.Location = New System.Drawing.Point(477, 99)
        Me._B_Upd_STmp.Name = "_B_Upd_STmp"
        Me._B_Upd_STmp.Size = New System.Drawing.Size(53, 23)
        Me._B_Upd_STmp.TabIndex = 32
        Me._B_Upd_STmp.Text = "更新"
        Me._B_Upd_STmp.UseVisualStyleBackColor = False
        '
        '_B_Upd_Task
        '
        Me._B_Upd_Task.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_Task.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_Task.ForeColor = System.Drawing.Color.Red
        Me._B_Upd_Task.Location = New System.Drawing.Point(344, 300)
        Me._B_Upd_Task.Name = "_B_Upd_Task"
        Me._B_Upd_Task.Size = New System.Drawing.Size(56, 26)
        Me._B_Upd_Task.TabIndex = 40
        Me._B_Upd_Task.TabStop = False
        Me._B_Upd_Task.Text = "更新"
        Me._B_Upd_Task.UseVisualStyleBackColor = False
        '
        '_B_Upd_TMst
        '
        Me._B_Upd_TMst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_TMst.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_TMst.Enabled = False
        Me._B_Upd_TMst.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_TMst.Location = New System.Drawing.Point(488, 33)
        Me._B_Upd_TMst.Name = "_B_Upd_TMst"
        Me._B_Upd_TMst.Size = New System.Drawing.Size(53, 23)
        Me._B_Upd_TMst.TabIndex = 12
        Me._B_Upd_TMst.Text = "更新"
        Me._B_Upd_TMst.UseVisualStyleBackColor = False
        '
        '_CbBx_Item_STmp
        '
        Me._CbBx_Item_STmp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CbBx_Item_STmp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbBx_Item_STmp.FormattingEnabled = True
        Me._CbBx_Item_STmp.Items.AddRange(New Object() {"何もしない", "MP3", "ファイル実行", "メール", "シャットダウン", "再起動", "～分前に予告", "", "", "", "", ""})
        Me._CbBx_Item_STmp.Location = New System.Drawing.Point(434, 16)
        Me._CbBx_Item_STmp.MaxDropDownItems = 20
        Me._CbBx_Item_STmp.Name = "_CbBx_Item_STmp"
        Me._CbBx_Item_STmp.Size = New System.Drawing.Size(148, 24)
        Me._CbBx_Item_STmp.TabIndex = 6
        '
        '_CbBx_TMst
        '
        Me._CbBx_TMst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CbBx_TMst.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbBx_TMst.FormattingEnabled = True
        Me._CbBx_TMst.Location = New System.Drawing.Point(3, 3)
        Me._CbBx_TMst.MaxDropDownItems = 20
        Me._CbBx_TMst.Name = "_CbBx_TMst"
        Me._CbBx_TMst.Size = New System.Drawing.Size(594, 27)
        Me._CbBx_TMst.TabIndex = 1
        '
        '_ChkB_01_Task
        '
        Me._ChkB_01_Task.AutoSize = True
        Me._ChkB_01_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_01_Task.Location = New System.Drawing.Point(9, 8)
        Me._ChkB_01_Task.Name = "_ChkB_01_Task"
        Me._ChkB_01_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_01_Task.TabIndex = 1
        Me._ChkB_01_Task.Text = "1"
        Me._ChkB_01_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_02_Task
        '
        Me._ChkB_02_Task.AutoSize = True
        Me._ChkB_02_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_02_Task.Location = New System.Drawing.Point(9, 28)
        Me._ChkB_02_Task.Name = "_ChkB_02_Task"
        Me._ChkB_02_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_02_Task.TabIndex = 2
        Me._ChkB_02_Task.Text = "2"
        Me._ChkB_02_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_03_Task
        '
        Me._ChkB_03_Task.AutoSize = True
        Me._ChkB_03_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_03_Task.Location = New System.Drawing.Point(9, 48)
        Me._ChkB_03_Task.Name = "_ChkB_03_Task"
        Me._ChkB_03_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_03_Task.TabIndex = 3
        Me._ChkB_03_Task.Text = "3"
        Me._ChkB_03_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_04_Task
        '
        Me._ChkB_04_Task.AutoSize = True
        Me._ChkB_04_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_04_Task.Location = New System.Drawing.Point(9, 68)
        Me._ChkB_04_Task.Name = "_ChkB_04_Task"
        Me._ChkB_04_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_04_Task.TabIndex = 4
        Me._ChkB_04_Task.Text = "4"
        Me._ChkB_04_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_05_Task
        '
        Me._ChkB_05_Task.AutoSize = True
        Me._ChkB_05_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_05_Task.Location = New System.Drawing.Point(9, 88)
        Me._ChkB_05_Task.Name = "_ChkB_05_Task"
        Me._ChkB_05_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_05_Task.TabIndex = 5
        Me._ChkB_05_Task.Text = "5"
        Me._ChkB_05_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_06_Task
        '
        Me._ChkB_06_Task.AutoSize = True
        Me._ChkB_06_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_06_Task.Location = New System.Drawing.Point(9, 108)
        Me._ChkB_06_Task.Name = "_ChkB_06_Task"
        Me._ChkB_06_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_06_Task.TabIndex = 6
        Me._ChkB_06_Task.Text = "6"
        Me._ChkB_06_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_07_Task
        '
        Me._ChkB_07_Task.AutoSize = True
        Me._ChkB_07_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_07_Task.Location = New System.Drawing.Point(9, 128)
        Me._ChkB_07_Task.Name = "_ChkB_07_Task"
        Me._ChkB_07_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_07_Task.TabIndex = 7
        Me._ChkB_07_Task.Text = "7"
        Me._ChkB_07_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_08_Task
        '
        Me._ChkB_08_Task.AutoSize = True
        Me._ChkB_08_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_08_Task.Location = New System.Drawing.Point(9, 148)
        Me._ChkB_08_Task.Name = "_ChkB_08_Task"
        Me._ChkB_08_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_08_Task.TabIndex = 8
        Me._ChkB_08_Task.Text = "8"
        Me._ChkB_08_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_09_Task
        '
        Me._ChkB_09_Task.AutoSize = True
        Me._ChkB_09_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_09_Task.Location = New System.Drawing.Point(9, 168)
        Me._ChkB_09_Task.Name = "_ChkB_09_Task"
        Me._ChkB_09_Task.Size = New System.Drawing.Size(30, 16)
        Me._ChkB_09_Task.TabIndex = 9
        Me._ChkB_09_Task.Text = "9"
        Me._ChkB_09_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_10_Task
        '
        Me._ChkB_10_Task.AutoSize = True
        Me._ChkB_10_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_10_Task.Location = New System.Drawing.Point(9, 188)
        Me._ChkB_10_Task.Name = "_ChkB_10_Task"
        Me._ChkB_10_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_10_Task.TabIndex = 10
        Me._ChkB_10_Task.Text = "10"
        Me._ChkB_10_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_11_Task
        '
        Me._ChkB_11_Task.AutoSize = True
        Me._ChkB_11_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_11_Task.Location = New System.Drawing.Point(57, 8)
        Me._ChkB_11_Task.Name = "_ChkB_11_Task"
        Me._ChkB_11_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_11_Task.TabIndex = 11
        Me._ChkB_11_Task.Text = "11"
        Me._ChkB_11_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_12_Task
        '
        Me._ChkB_12_Task.AutoSize = True
        Me._ChkB_12_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_12_Task.Location = New System.Drawing.Point(57, 28)
        Me._ChkB_12_Task.Name = "_ChkB_12_Task"
        Me._ChkB_12_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_12_Task.TabIndex = 12
        Me._ChkB_12_Task.Text = "12"
        Me._ChkB_12_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_13_Task
        '
        Me._ChkB_13_Task.AutoSize = True
        Me._ChkB_13_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_13_Task.Location = New System.Drawing.Point(57, 48)
        Me._ChkB_13_Task.Name = "_ChkB_13_Task"
        Me._ChkB_13_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_13_Task.TabIndex = 13
        Me._ChkB_13_Task.Text = "13"
        Me._ChkB_13_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_14_Task
        '
        Me._ChkB_14_Task.AutoSize = True
        Me._ChkB_14_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_14_Task.Location = New System.Drawing.Point(57, 68)
        Me._ChkB_14_Task.Name = "_ChkB_14_Task"
        Me._ChkB_14_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_14_Task.TabIndex = 14
        Me._ChkB_14_Task.Text = "14"
        Me._ChkB_14_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_15_Task
        '
        Me._ChkB_15_Task.AutoSize = True
        Me._ChkB_15_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_15_Task.Location = New System.Drawing.Point(57, 88)
        Me._ChkB_15_Task.Name = "_ChkB_15_Task"
        Me._ChkB_15_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_15_Task.TabIndex = 15
        Me._ChkB_15_Task.Text = "15"
        Me._ChkB_15_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_16_Task
        '
        Me._ChkB_16_Task.AutoSize = True
        Me._ChkB_16_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_16_Task.Location = New System.Drawing.Point(57, 108)
        Me._ChkB_16_Task.Name = "_ChkB_16_Task"
        Me._ChkB_16_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_16_Task.TabIndex = 16
        Me._ChkB_16_Task.Text = "16"
        Me._ChkB_16_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_17_Task
        '
        Me._ChkB_17_Task.AutoSize = True
        Me._ChkB_17_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_17_Task.Location = New System.Drawing.Point(57, 128)
        Me._ChkB_17_Task.Name = "_ChkB_17_Task"
        Me._ChkB_17_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_17_Task.TabIndex = 17
        Me._ChkB_17_Task.Text = "17"
        Me._ChkB_17_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_18_Task
        '
        Me._ChkB_18_Task.AutoSize = True
        Me._ChkB_18_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_18_Task.Location = New System.Drawing.Point(57, 148)
        Me._ChkB_18_Task.Name = "_ChkB_18_Task"
        Me._ChkB_18_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_18_Task.TabIndex = 18
        Me._ChkB_18_Task.Text = "18"
        Me._ChkB_18_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_19_Task
        '
        Me._ChkB_19_Task.AutoSize = True
        Me._ChkB_19_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_19_Task.Location = New System.Drawing.Point(57, 168)
        Me._ChkB_19_Task.Name = "_ChkB_19_Task"
        Me._ChkB_19_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_19_Task.TabIndex = 19
        Me._ChkB_19_Task.Text = "19"
        Me._ChkB_19_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_20_Task
        '
        Me._ChkB_20_Task.AutoSize = True
        Me._ChkB_20_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_20_Task.Location = New System.Drawing.Point(57, 188)
        Me._ChkB_20_Task.Name = "_ChkB_20_Task"
        Me._ChkB_20_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_20_Task.TabIndex = 20
        Me._ChkB_20_Task.Text = "20"
        Me._ChkB_20_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_21_Task
        '
        Me._ChkB_21_Task.AutoSize = True
        Me._ChkB_21_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_21_Task.Location = New System.Drawing.Point(108, 8)
        Me._ChkB_21_Task.Name = "_ChkB_21_Task"
        Me._ChkB_21_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_21_Task.TabIndex = 21
        Me._ChkB_21_Task.Text = "21"
        Me._ChkB_21_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_22_Task
        '
        Me._ChkB_22_Task.AutoSize = True
        Me._ChkB_22_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_22_Task.Location = New System.Drawing.Point(108, 28)
        Me._ChkB_22_Task.Name = "_ChkB_22_Task"
        Me._ChkB_22_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_22_Task.TabIndex = 22
        Me._ChkB_22_Task.Text = "22"
        Me._ChkB_22_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_23_Task
        '
        Me._ChkB_23_Task.AutoSize = True
        Me._ChkB_23_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_23_Task.Location = New System.Drawing.Point(108, 48)
        Me._ChkB_23_Task.Name = "_ChkB_23_Task"
        Me._ChkB_23_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_23_Task.TabIndex = 23
        Me._ChkB_23_Task.Text = "23"
        Me._ChkB_23_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_24_Task
        '
        Me._ChkB_24_Task.AutoSize = True
        Me._ChkB_24_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_24_Task.Location = New System.Drawing.Point(108, 68)
        Me._ChkB_24_Task.Name = "_ChkB_24_Task"
        Me._ChkB_24_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_24_Task.TabIndex = 24
        Me._ChkB_24_Task.Text = "24"
        Me._ChkB_24_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_25_Task
        '
        Me._ChkB_25_Task.AutoSize = True
        Me._ChkB_25_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_25_Task.Location = New System.Drawing.Point(108, 88)
        Me._ChkB_25_Task.Name = "_ChkB_25_Task"
        Me._ChkB_25_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_25_Task.TabIndex = 25
        Me._ChkB_25_Task.Text = "25"
        Me._ChkB_25_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_26_Task
        '
        Me._ChkB_26_Task.AutoSize = True
        Me._ChkB_26_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_26_Task.Location = New System.Drawing.Point(108, 108)
        Me._ChkB_26_Task.Name = "_ChkB_26_Task"
        Me._ChkB_26_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_26_Task.TabIndex = 26
        Me._ChkB_26_Task.Text = "26"
        Me._ChkB_26_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_27_Task
        '
        Me._ChkB_27_Task.AutoSize = True
        Me._ChkB_27_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_27_Task.Location = New System.Drawing.Point(108, 128)
        Me._ChkB_27_Task.Name = "_ChkB_27_Task"
        Me._ChkB_27_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_27_Task.TabIndex = 27
        Me._ChkB_27_Task.Text = "27"
        Me._ChkB_27_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_28_Task
        '
        Me._ChkB_28_Task.AutoSize = True
        Me._ChkB_28_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_28_Task.Location = New System.Drawing.Point(108, 148)
        Me._ChkB_28_Task.Name = "_ChkB_28_Task"
        Me._ChkB_28_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_28_Task.TabIndex = 28
        Me._ChkB_28_Task.Text = "28"
        Me._ChkB_28_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_29_Task
        '
        Me._ChkB_29_Task.AutoSize = True
        Me._ChkB_29_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_29_Task.Location = New System.Drawing.Point(108, 168)
        Me._ChkB_29_Task.Name = "_ChkB_29_Task"
        Me._ChkB_29_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_29_Task.TabIndex = 29
        Me._ChkB_29_Task.Text = "29"
        Me._ChkB_29_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_30_Task
        '
        Me._ChkB_30_Task.AutoSize = True
        Me._ChkB_30_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_30_Task.Location = New System.Drawing.Point(108, 188)
        Me._ChkB_30_Task.Name = "_ChkB_30_Task"
        Me._ChkB_30_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_30_Task.TabIndex = 30
        Me._ChkB_30_Task.Text = "30"
        Me._ChkB_30_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_31_Task
        '
        Me._ChkB_31_Task.AutoSize = True
        Me._ChkB_31_Task.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._ChkB_31_Task.Location = New System.Drawing.Point(162, 8)
        Me._ChkB_31_Task.Name = "_ChkB_31_Task"
        Me._ChkB_31_Task.Size = New System.Drawing.Size(36, 16)
        Me._ChkB_31_Task.TabIndex = 31
        Me._ChkB_31_Task.Text = "31"
        Me._ChkB_31_Task.UseVisualStyleBackColor = True
        '
        '_ChkB_AutoShift
        '
        Me._ChkB_AutoShift.AutoSize = True
        Me._ChkB_AutoShift.ForeColor = System.Drawing.Color.Maroon
        Me._ChkB_AutoShift.Location = New System.Drawing.Point(8, 218)
        Me._ChkB_AutoShift.Name = "_ChkB_AutoShift"
        Me._ChkB_AutoShift.Size = New System.Drawing.Size(118, 16)
        Me._ChkB_AutoShift.TabIndex = 15
        Me._ChkB_AutoShift.Text = "自動Mixモード移行"
        Me._ChkB_AutoShift.UseVisualStyleBackColor = True
        '
        '_ChkB_BackFromTray
        '
        Me._ChkB_BackFromTray.AutoSize = True
        Me._ChkB_BackFromTray.Location = New System.Drawing.Point(8, 90)
        Me._ChkB_BackFromTray.Name = "_ChkB_BackFromTray"
        Me._ChkB_BackFromTray.Size = New System.Drawing.Size(173, 16)
        Me._ChkB_BackFromTray.TabIndex = 7
        Me._ChkB_BackFromTray.Text = "メッセージ表示時トレイから復帰"
        Me._ChkB_BackFromTray.UseVisualStyleBackColor = True
        '
        '_ChkB_BaseWeekday_Task_Fri
        '
        Me._ChkB_BaseWeekday_Task_Fri.AutoSize = True
        Me._ChkB_BaseWeekday_Task_Fri.Checked = True
        Me._ChkB_BaseWeekday_Task_Fri.CheckState = System.Windows.Forms.CheckState.Checked
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()

    End Sub

End Class
