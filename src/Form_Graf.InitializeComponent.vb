Imports System.Security.Permissions
Imports WMPLib
Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "

    'メモ： 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Graf))
        Me._BGW_Pnt = New System.ComponentModel.BackgroundWorker
        Me._B_ActFile_End = New System.Windows.Forms.Button
        Me._B_ActFile_Start = New System.Windows.Forms.Button
        Me._B_Add = New System.Windows.Forms.Button
        Me._B_Del = New System.Windows.Forms.Button
        Me._B_Next = New System.Windows.Forms.Button
        Me._B_Prv = New System.Windows.Forms.Button
        Me._B_SubData = New System.Windows.Forms.Button
        Me._B_Upd = New System.Windows.Forms.Button
        Me._CbBx_Act_End = New OzScheduler.ComboBoxEx
        Me._CbBx_Act_Start = New OzScheduler.ComboBoxEx
        Me._CMS_Dummy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_Dummy = New System.Windows.Forms.ToolStripMenuItem
        Me._CMS_Main = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_Base_SelBlock = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_09 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Base_Block = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_BlkCopy = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_BlkDel = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_Reverse = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_08 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_MrgPrv = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_MrgNxt = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_11 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Base_SelComment = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_04 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_SelPic = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_BlkPreview = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_16 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_FillGap = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_07 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Base_Day = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_CopyPrvD = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_CopyTmplt = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_15 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Paste = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_05 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_DayCopy = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_RegTmplt = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_06 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_DelAll = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_01 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_MemoEdit = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_Base_SelMemo1 = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_12 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_SelPicDay = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_DayPreview = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_AllPreview = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_13 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Base_Prt = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_PrtWk = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_OutFile = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_14 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_StopMP3 = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_02 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_SchComment = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_Base_Inport = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_SQL = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_17 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_CSV = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_CSV2 = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_03 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_End2 = New System.Windows.Forms.ToolStripMenuItem
        Me._CMS_TgB = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_MemoEdit2 = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_Base_SelMemo2 = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_10 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_MemoExec = New System.Windows.Forms.ToolStripMenuItem
        Me._CMS_Today = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_Today = New System.Windows.Forms.ToolStripMenuItem
        Me._L_01 = New System.Windows.Forms.Label
        Me._L_02 = New System.Windows.Forms.Label
        Me._L_03 = New System.Windows.Forms.Label
        Me._L_04 = New System.Windows.Forms.Label
        Me._L_05 = New System.Windows.Forms.Label
        Me._L_AllPic = New System.Windows.Forms.Label
        Me._L_DateDisp = New System.Windows.Forms.Label
        Me._L_NextDay = New System.Windows.Forms.Label
        Me._L_PrevDay = New System.Windows.Forms.Label
        Me._L_Sec = New System.Windows.Forms.Label
        Me._L_TimeDisp = New System.Windows.Forms.Label
        Me._L_WkDDisp = New System.Windows.Forms.Label
        Me._L_Year = New System.Windows.Forms.Label
        Me._PB = New OzPB
        Me._P_Setting = New System.Windows.Forms.Panel
        Me._TB_Comment = New System.Windows.Forms.TextBox
        Me._TglB_01 = New System.Windows.Forms.RadioButton
        Me._TglB_02 = New System.Windows.Forms.RadioButton
        Me._TglB_03 = New System.Windows.Forms.RadioButton
        Me._TglB_04 = New System.Windows.Forms.RadioButton
        Me._TglB_05 = New System.Windows.Forms.RadioButton
        Me._TglB_06 = New System.Windows.Forms.RadioButton
        Me._TglB_07 = New System.Windows.Forms.RadioButton
        Me._TglB_08 = New System.Windows.Forms.RadioButton
        Me._TglB_09 = New System.Windows.Forms.RadioButton
        Me._TglB_10 = New System.Windows.Forms.RadioButton
        Me._TglB_11 = New System.Windows.Forms.RadioButton
        Me._TglB_12 = New System.Windows.Forms.RadioButton
        Me._TglB_13 = New System.Windows.Forms.RadioButton
        Me._TglB_14 = New System.Windows.Forms.RadioButton
        Me._TglB_15 = New System.Windows.Forms.RadioButton
        Me._TglB_16 = New System.Windows.Forms.RadioButton
        Me._TglB_17 = New System.Windows.Forms.RadioButton
        Me._TglB_18 = New System.Windows.Forms.RadioButton
        Me._TglB_19 = New System.Windows.Forms.RadioButton
        Me._TglB_20 = New System.Windows.Forms.RadioButton
        Me._UD_EndTime = New OzUD.OzUD
        Me._UD_Preset = New OzUD.OzUD
        Me._UD_Resume = New OzUD.OzUD
        Me._UD_StartTime = New OzUD.OzUD
        Me._TglB_Chase = New System.Windows.Forms.CheckBox
        Me._TglB_SftNxt = New System.Windows.Forms.CheckBox
        Me._TglB_SftPrv = New System.Windows.Forms.CheckBox
        Me._Tim_Hov = New System.Windows.Forms.Timer(Me.components)
        Me._TT_Graf = New System.Windows.Forms.ToolTip(Me.components)
        Me._CMS_Dummy.SuspendLayout()
        Me._CMS_Main.SuspendLayout()
        Me._CMS_TgB.SuspendLayout()
        Me._CMS_Today.SuspendLayout()
        CType(Me._PB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._P_Setting.SuspendLayout()
        Me.SuspendLayout()
        '
        '_BGW_Pnt
        '
        Me._BGW_Pnt.WorkerReportsProgress = True
        Me._BGW_Pnt.WorkerSupportsCancellation = True
        '
        '_B_ActFile_End
        '
        Me._B_ActFile_End.AllowDrop = True
        Me._B_ActFile_End.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._B_ActFile_End.Enabled = False
        Me._B_ActFile_End.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_ActFile_End.Location = New System.Drawing.Point(126, 70)
        Me._B_ActFile_End.Margin = New System.Windows.Forms.Padding(1)
        Me._B_ActFile_End.Name = "_B_ActFile_End"
        Me._B_ActFile_End.Size = New System.Drawing.Size(20, 20)
        Me._B_ActFile_End.TabIndex = 16
        Me._B_ActFile_End.TabStop = False
        Me._B_ActFile_End.Text = "+"
        Me._TT_Graf.SetToolTip(Me._B_ActFile_End, "ファイル選択")
        Me._B_ActFile_End.UseVisualStyleBackColor = False
        '
        '_B_ActFile_Start
        '
        Me._B_ActFile_Start.AllowDrop = True
        Me._B_ActFile_Start.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._B_ActFile_Start.Enabled = False
        Me._B_ActFile_Start.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_ActFile_Start.Location = New System.Drawing.Point(126, 50)
        Me._B_ActFile_Start.Margin = New System.Windows.Forms.Padding(1)
        Me._B_ActFile_Start.Name = "_B_ActFile_Start"
        Me._B_ActFile_Start.Size = New System.Drawing.Size(20, 20)
        Me._B_ActFile_Start.TabIndex = 14
        Me._B_ActFile_Start.TabStop = False
        Me._B_ActFile_Start.Text = "+"
        Me._TT_Graf.SetToolTip(Me._B_ActFile_Start, "ファイル選択")
        Me._B_ActFile_Start.UseVisualStyleBackColor = False
        '
        '_B_Add
        '
        Me._B_Add.BackColor = System.Drawing.SystemColors.Control
        Me._B_Add.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Add.ForeColor = System.Drawing.Color.Blue
        Me._B_Add.Location = New System.Drawing.Point(7, 225)
        Me._B_Add.Margin = New System.Windows.Forms.Padding(1)
        Me._B_Add.Name = "_B_Add"
        Me._B_Add.Size = New System.Drawing.Size(46, 30)
        Me._B_Add.TabIndex = 21
        Me._B_Add.Text = "追加"
        Me._B_Add.UseVisualStyleBackColor = False
        '
        '_B_Del
        '
        Me._B_Del.BackColor = System.Drawing.SystemColors.Control
        Me._B_Del.Enabled = False
        Me._B_Del.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Del.ForeColor = System.Drawing.Color.Blue
        Me._B_Del.Location = New System.Drawing.Point(99, 225)
        Me._B_Del.Margin = New System.Windows.Forms.Padding(1)
        Me._B_Del.Name = "_B_Del"
        Me._B_Del.Size = New System.Drawing.Size(46, 30)
        Me._B_Del.TabIndex = 23
        Me._B_Del.Text = "削除"
        Me._B_Del.UseVisualStyleBackColor = False
        '
        '_B_Next
        '
        Me._B_Next.BackColor = System.Drawing.SystemColors.Control
        Me._B_Next.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Next.Location = New System.Drawing.Point(256, 220)
        Me._B_Next.Margin = New System.Windows.Forms.Padding(1)
        Me._B_Next.Name = "_B_Next"
        Me._B_Next.Size = New System.Drawing.Size(20, 20)
        Me._B_Next.TabIndex = 2
        Me._B_Next.Text = "→"
        Me._TT_Graf.SetToolTip(Me._B_Next, "翌日")
        Me._B_Next.UseVisualStyleBackColor = False
        '
        '_B_Prv
        '
        Me._B_Prv.BackColor = System.Drawing.SystemColors.Control
        Me._B_Prv.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Prv.Location = New System.Drawing.Point(177, 220)
        Me._B_Prv.Margin = New System.Windows.Forms.Padding(1)
        Me._B_Prv.Name = "_B_Prv"
        Me._B_Prv.Size = New System.Drawing.Size(20, 20)
        Me._B_Prv.TabIndex = 1
        Me._B_Prv.Text = "←"
        Me._TT_Graf.SetToolTip(Me._B_Prv, "前日")
        Me._B_Prv.UseVisualStyleBackColor = False
        '
        '_B_SubData
        '
        Me._B_SubData.BackColor = System.Drawing.SystemColors.Control
        Me._B_SubData.Location = New System.Drawing.Point(9, 95)
        Me._B_SubData.Name = "_B_SubData"
        Me._B_SubData.Size = New System.Drawing.Size(31, 21)
        Me._B_SubData.TabIndex = 17
        Me._B_SubData.TabStop = False
        Me._B_SubData.Text = "補"
        Me._B_SubData.UseVisualStyleBackColor = False
        Me._B_SubData.Visible = False
        '
        '_B_Upd
        '
        Me._B_Upd.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd.Enabled = False
        Me._B_Upd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd.ForeColor = System.Drawing.Color.Blue
        Me._B_Upd.Location = New System.Drawing.Point(53, 225)
        Me._B_Upd.Margin = New System.Windows.Forms.Padding(1)
        Me._B_Upd.Name = "_B_Upd"
        Me._B_Upd.Size = New System.Drawing.Size(46, 30)
        Me._B_Upd.TabIndex = 22
        Me._B_Upd.Text = "変更"
        Me._B_Upd.UseVisualStyleBackColor = False
        '
        '_CbBx_Act_End
        '
        Me._CbBx_Act_End.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._CbBx_Act_End.DropDownWidth = 120
        Me._CbBx_Act_End.FormattingEnabled = True
        Me._CbBx_Act_End.Items.AddRange(New Object() {"何もしない", "MP3", "ファイル実行", "メール", "シャットダウン", "再起動"})
        Me._CbBx_Act_End.Location = New System.Drawing.Point(40, 70)
        Me._CbBx_Act_End.Margin = New System.Windows.Forms.Padding(1)
        Me._CbBx_Act_End.MaxDropDownItems = 20
        Me._CbBx_Act_End.Name = "_CbBx_Act_End"
        Me._CbBx_Act_End.Size = New System.Drawing.Size(84, 20)
        Me._CbBx_Act_End.TabIndex = 15
        '
        '_CbBx_Act_Start
        '
        Me._CbBx_Act_Start.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._CbBx_Act_Start.DropDownWidth = 120
        Me._CbBx_Act_Start.FormattingEnabled = True
        Me._CbBx_Act_Start.Items.AddRange(New Object() {"何もしない", "MP3", "ファイル実行", "メール", "シャットダウン", "再起動", "～分前に予告"})
        Me._CbBx_Act_Start.Location = New System.Drawing.Point(40, 50)
        Me._CbBx_Act_Start.Margin = New System.Windows.Forms.Padding(1)
        Me._CbBx_Act_Start.MaxDropDownItems = 20
        Me._CbBx_Act_Start.Name = "_CbBx_Act_Start"
        Me._CbBx_Act_Start.Size = New System.Drawing.Size(84, 20)
        Me._CbBx_Act_Start.TabIndex = 13
        '
        '_CMS_Dummy
        '
        Me._CMS_Dummy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_Dummy})
        Me._CMS_Dummy.Name = "_CMS_Select"
        Me._CMS_Dummy.Size = New System.Drawing.Size(95, 26)
        '
        '_MI_Dummy
        '
        Me._MI_Dummy.Name = "_MI_Dummy"
        Me._MI_Dummy.Size = New System.Drawing.Size(94, 22)
        Me._MI_Dummy.Text = "今日"
        '
        '_CMS_Main
        '
        Me._CMS_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_Base_SelBlock, Me._Sep_09, Me._MI_Base_Block, Me._Sep_16, Me._MI_FillGap, Me._Sep_07, Me._MI_Base_Day, Me._Sep_13, Me._MI_Base_Prt, Me._Sep_14, Me._MI_StopMP3, Me._Sep_02, Me._MI_SchComment, Me._MI_Base_Inport, Me._Sep_03, Me._MI_End2})
        Me._CMS_Main.Name = "_CMS_Main"
        Me._CMS_Main.Size = New System.Drawing.Size(171, 244)
        '
        '_MI_Base_SelBlock
        '
        Me._MI_Base_SelBlock.Enabled = False
        Me._MI_Base_SelBlock.Name = "_MI_Base_SelBlock"
        Me._MI_Base_SelBlock.Size = New System.Drawing.Size(170, 22)
        Me._MI_Base_SelBlock.Text = "ブロック選択"
        '
        '_Sep_09
        '
        Me._Sep_09.Name = "_Sep_09"
        Me._Sep_09.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_Base_Block
        '
        Me._MI_Base_Block.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_BlkCopy, Me._MI_BlkDel, Me._MI_Reverse, Me._Sep_08, Me._MI_MrgPrv, Me._MI_MrgNxt, Me._Sep_11, Me._MI_Base_SelComment, Me._Sep_04, Me._MI_SelPic, Me._MI_BlkPreview})
        Me._MI_Base_Block.Enabled = False
        Me._MI_Base_Block.Name = "_MI_Base_Block"
        Me._MI_Base_Block.Size = New System.Drawing.Size(170, 22)
        Me._MI_Base_Block.Text = "現在のブロック"
        '
        '_MI_BlkCopy
        '
        Me._MI_BlkCopy.Enabled = False
        Me._MI_BlkCopy.Name = "_MI_BlkCopy"
        Me._MI_BlkCopy.ShortcutKeyDisplayString = ""
        Me._MI_BlkCopy.Size = New System.Drawing.Size(224, 22)
        Me._MI_BlkCopy.Text = "現在のブロックをコピー"
        '
        '_MI_BlkDel
        '
        Me._MI_BlkDel.Enabled = False
        Me._MI_BlkDel.Name = "_MI_BlkDel"
        Me._MI_BlkDel.ShortcutKeyDisplayString = ""
        Me._MI_BlkDel.Size = New System.Drawing.Size(224, 22)
        Me._MI_BlkDel.Text = "現在のブロックを削除"
        '
        '_MI_Reverse
        '
        Me._MI_Reverse.Enabled = False
        Me._MI_Reverse.Name = "_MI_Reverse"
        Me._MI_Reverse.Size = New System.Drawing.Size(224, 22)
        Me._MI_Reverse.Text = "現在のブロックを反転"
        '
        '_Sep_08
        '
        Me._Sep_08.Name = "_Sep_08"
        Me._Sep_08.Size = New System.Drawing.Size(221, 6)
        '
        '_MI_MrgPrv
        '
        Me._MI_MrgPrv.Enabled = False
        Me._MI_MrgPrv.Name = "_MI_MrgPrv"
        Me._MI_MrgPrv.Size = New System.Drawing.Size(224, 22)
        Me._MI_MrgPrv.Text = "前のブロックと結合"
        '
        '_MI_MrgNxt
        '
        Me._MI_MrgNxt.Enabled = False
        Me._MI_MrgNxt.Name = "_MI_MrgNxt"
        Me._MI_MrgNxt.Size = New System.Drawing.Size(224, 22)
        Me._MI_MrgNxt.Text = "次のブロックと結合"
        '
        '_Sep_11
        '
        Me._Sep_11.Name = "_Sep_11"
        Me._Sep_11.Size = New System.Drawing.Size(221, 6)
        '
        '_MI_Base_SelComment
        '
        Me._MI_Base_SelComment.Enabled = False
        Me._MI_Base_SelComment.Name = "_MI_Base_SelComment"
        Me._MI_Base_SelComment.Size = New System.Drawing.Size(224, 22)
        Me._MI_Base_SelComment.Text = "現在のブロックのコメントを選択"
        '
        '_Sep_04
        '
        Me._Sep_04.Name = "_Sep_04"
        Me._Sep_04.Size = New System.Drawing.Size(221, 6)
        '
        '_MI_SelPic
        '
        Me._MI_SelPic.Name = "_MI_SelPic"
        Me._MI_SelPic.Size = New System.Drawing.Size(224, 22)
        Me._MI_SelPic.Text = "現在のブロックの画像を選択"
        '
        '_MI_BlkPreview
        '
        Me._MI_BlkPreview.Enabled = False
        Me._MI_BlkPreview.Name = "_MI_BlkPreview"
        Me._MI_BlkPreview.Size = New System.Drawing.Size(224, 22)
        Me._MI_BlkPreview.Text = "現在のブロックの画像をプレビュー"
        '
        '_Sep_16
        '
        Me._Sep_16.Name = "_Sep_16"
        Me._Sep_16.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_FillGap
        '
        Me._MI_FillGap.Enabled = False
        Me._MI_FillGap.Name = "_MI_FillGap"
        Me._MI_FillGap.Size = New System.Drawing.Size(170, 22)
        Me._MI_FillGap.Text = "この隙間を埋める"
        '
        '_Sep_07
        '
        Me._Sep_07.Name = "_Sep_07"
        Me._Sep_07.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_Base_Day
        '
        Me._MI_Base_Day.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_CopyPrvD, Me._MI_CopyTmplt, Me._Sep_15, Me._MI_Paste, Me._Sep_05, Me._MI_DayCopy, Me._MI_RegTmplt, Me._Sep_06, Me._MI_DelAll, Me._Sep_01, Me._MI_MemoEdit, Me._MI_Base_SelMemo1, Me._Sep_12, Me._MI_SelPicDay, Me._MI_DayPreview, Me._MI_AllPreview})
        Me._MI_Base_Day.Name = "_MI_Base_Day"
        Me._MI_Base_Day.Size = New System.Drawing.Size(170, 22)
        Me._MI_Base_Day.Text = "この日"
        '
        '_MI_CopyPrvD
        '
        Me._MI_CopyPrvD.Enabled = False
        Me._MI_CopyPrvD.Name = "_MI_CopyPrvD"
        Me._MI_CopyPrvD.Size = New System.Drawing.Size(235, 22)
        Me._MI_CopyPrvD.Text = "前日のデータをコピーして上書き"
        '
        '_MI_CopyTmplt
        '
        Me._MI_CopyTmplt.Enabled = False
        Me._MI_CopyTmplt.Name = "_MI_CopyTmplt"
        Me._MI_CopyTmplt.Size = New System.Drawing.Size(235, 22)
        Me._MI_CopyTmplt.Text = "テンプレートをコピーして上書き"
        '
        '_Sep_15
        '
        Me._Sep_15.Name = "_Sep_15"
        Me._Sep_15.Size = New System.Drawing.Size(232, 6)
        '
        '_MI_Paste
        '
        Me._MI_Paste.Enabled = False
        Me._MI_Paste.Name = "_MI_Paste"
        Me._MI_Paste.Size = New System.Drawing.Size(235, 22)
        Me._MI_Paste.Text = "貼り付け"
        '
        '_Sep_05
        '
        Me._Sep_05.Name = "_Sep_05"
        Me._Sep_05.Size = New System.Drawing.Size(232, 6)
        '
        '_MI_DayCopy
        '
        Me._MI_DayCopy.Enabled = False
        Me._MI_DayCopy.Name = "_MI_DayCopy"
        Me._MI_DayCopy.Size = New System.Drawing.Size(235, 22)
        Me._MI_DayCopy.Text = "この日の分をコピーする"
        '
        '_MI_RegTmplt
        '
        Me._MI_RegTmplt.Enabled = False
        Me._MI_RegTmplt.Name = "_MI_RegTmplt"
        Me._MI_RegTmplt.Size = New System.Drawing.Size(235, 22)
        Me._MI_RegTmplt.Text = "この日の分をテンプレートとして登録"
        '
        '_Sep_06
        '
        Me._Sep_06.Name = "_Sep_06"
        Me._Sep_06.Size = New System.Drawing.Size(232, 6)
        '
        '_MI_DelAll
        '
        Me._MI_DelAll.Enabled = False
        Me._MI_DelAll.Name = "_MI_DelAll"
        Me._MI_DelAll.Size = New System.Drawing.Size(235, 22)
        Me._MI_DelAll.Text = "この日の分を削除"
        '
        '_Sep_01
        '
        Me._Sep_01.Name = "_Sep_01"
        Me._Sep_01.Size = New System.Drawing.Size(232, 6)
        '
        '_MI_MemoEdit
        '
        Me._MI_MemoEdit.Name = "_MI_MemoEdit"
        Me._MI_MemoEdit.Size = New System.Drawing.Size(235, 22)
        Me._MI_MemoEdit.Text = "メモ編集"
        '
        '_MI_Base_SelMemo1
        '
        Me._MI_Base_SelMemo1.Enabled = False
        Me._MI_Base_SelMemo1.Name = "_MI_Base_SelMemo1"
        Me._MI_Base_SelMemo1.Size = New System.Drawing.Size(235, 22)
        Me._MI_Base_SelMemo1.Text = "メモ選択"
        '
        '_Sep_12
        '
        Me._Sep_12.Name = "_Sep_12"
        Me._Sep_12.Size = New System.Drawing.Size(232, 6)
        '
        '_MI_SelPicDay
        '
        Me._MI_SelPicDay.Name = "_MI_SelPicDay"
        Me._MI_SelPicDay.Size = New System.Drawing.Size(235, 22)
        Me._MI_SelPicDay.Text = "この日の画像を選択"
        '
        '_MI_DayPreview
        '
        Me._MI_DayPreview.Enabled = False
        Me._MI_DayPreview.Name = "_MI_DayPreview"
        Me._MI_DayPreview.Size = New System.Drawing.Size(235, 22)
        Me._MI_DayPreview.Text = "この日の画像をプレビュー"
        '
        '_MI_AllPreview
        '
        Me._MI_AllPreview.Enabled = False
        Me._MI_AllPreview.Name = "_MI_AllPreview"
        Me._MI_AllPreview.Size = New System.Drawing.Size(235, 22)
        Me._MI_AllPreview.Text = "この日の全画像をプレビュー"
        '
        '_Sep_13
        '
        Me._Sep_13.Name = "_Sep_13"
        Me._Sep_13.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_Base_Prt
        '
        Me._MI_Base_Prt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_PrtWk, Me._MI_OutFile})
        Me._MI_Base_Prt.Name = "_MI_Base_Prt"
        Me._MI_Base_Prt.Size = New System.Drawing.Size(170, 22)
        Me._MI_Base_Prt.Text = "出力"
        '
        '_MI_PrtWk
        '
        Me._MI_PrtWk.Name = "_MI_PrtWk"
        Me._MI_PrtWk.Size = New System.Drawing.Size(161, 22)
        Me._MI_PrtWk.Text = "印刷"
        '
        '_MI_OutFile
        '
        Me._MI_OutFile.Name = "_MI_OutFile"
        Me._MI_OutFile.Size = New System.Drawing.Size(161, 22)
        Me._MI_OutFile.Text = "画像ファイルに出力"
        '
        '_Sep_14
        '
        Me._Sep_14.Name = "_Sep_14"
        Me._Sep_14.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_StopMP3
        '
        Me._MI_StopMP3.Enabled = False
        Me._MI_StopMP3.Name = "_MI_StopMP3"
        Me._MI_StopMP3.Size = New System.Drawing.Size(170, 22)
        Me._MI_StopMP3.Text = "MP3再生の停止"
        '
        '_Sep_02
        '
        Me._Sep_02.Name = "_Sep_02"
        Me._Sep_02.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_SchComment
        '
        Me._MI_SchComment.Name = "_MI_SchComment"
        Me._MI_SchComment.Size = New System.Drawing.Size(170, 22)
        Me._MI_SchComment.Text = "コメント/アイテム検索"
        '
        '_MI_Base_Inport
        '
        Me._MI_Base_Inport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_SQL, Me._Sep_17, Me._MI_CSV, Me._MI_CSV2})
        Me._MI_Base_Inport.Name = "_MI_Base_Inport"
        Me._MI_Base_Inport.Size = New System.Drawing.Size(170, 22)
        Me._MI_Base_Inport.Text = "外部データ取込み"
        '
        '_MI_SQL
        '
        Me._MI_SQL.Name = "_MI_SQL"
        Me._MI_SQL.Size = New System.Drawing.Size(148, 22)
        Me._MI_SQL.Text = "SQL取込み"
        '
        '_Sep_17
        '
        Me._Sep_17.Name = "_Sep_17"
        Me._Sep_17.Size = New System.Drawing.Size(145, 6)
        '
        '_MI_CSV
        '
        Me._MI_CSV.Name = "_MI_CSV"
        Me._MI_CSV.ShowShortcutKeys = False
        Me._MI_CSV.Size = New System.Drawing.Size(148, 22)
        Me._MI_CSV.Text = "CSV取込み"
        '
        '_MI_CSV2
        '
        Me._MI_CSV2.Name = "_MI_CSV2"
        Me._MI_CSV2.ShowShortcutKeys = False
        Me._MI_CSV2.Size = New System.Drawing.Size(148, 22)
        Me._MI_CSV2.Text = "CSV取込み(メモ)"
        '
        '_Sep_03
        '
        Me._Sep_03.Name = "_Sep_03"
        Me._Sep_03.Size = New System.Drawing.Size(167, 6)
        '
        '_MI_End2
        '
        Me._MI_End2.Name = "_MI_End2"
        Me._MI_End2.Size = New System.Drawing.Size(170, 22)
        Me._MI_End2.Text = "終了"
        '
        '_CMS_TgB
        '
        Me._CMS_TgB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_MemoEdit2, Me._MI_Base_SelMemo2, Me._Sep_10, Me._MI_MemoExec})
        Me._CMS_TgB.Name = "_CMS_NI"
        Me._CMS_TgB.Size = New System.Drawing.Size(112, 76)
        '
        '_MI_MemoEdit2
        '
        Me._MI_MemoEdit2.Name = "_MI_MemoEdit2"
        Me._MI_MemoEdit2.Size = New System.Drawing.Size(111, 22)
        Me._MI_MemoEdit2.Text = "メモ編集"
        '
        '_MI_Base_SelMemo2
        '
        Me._MI_Base_SelMemo2.Name = "_MI_Base_SelMemo2"
        Me._MI_Base_SelMemo2.Size = New System.Drawing.Size(111, 22)
        Me._MI_Base_SelMemo2.Text = "メモ選択"
        '
        '_Sep_10
        '
        Me._Sep_10.Name = "_Sep_10"
        Me._Sep_10.Size = New System.Drawing.Size(108, 6)
        '
        '_MI_MemoExec
        '
        Me._MI_MemoExec.Enabled = False
        Me._MI_MemoExec.Name = "_MI_MemoExec"
        Me._MI_MemoExec.Size = New System.Drawing.Size(111, 22)
        Me._MI_MemoExec.Text = "メモ実行"
        '
        '_CMS_Today
        '
        Me._CMS_Today.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_Today})
        Me._CMS_Today.Name = "_CMS_Select"
        Me._CMS_Today.Size = New System.Drawing.Size(95, 26)
        '
        '_MI_Today
        '
        Me._MI_Today.Name = "_MI_Today"
        Me._MI_Today.Size = New System.Drawing.Size(94, 22)
        Me._MI_Today.Text = "今日"
        '
        '_L_01
        '
        Me._L_01.AutoSize = True
        Me._L_01.ForeColor = System.Drawing.Color.Black
        Me._L_01.Location = New System.Drawing.Point(2, 9)
        Me._L_01.Margin = New System.Windows.Forms.Padding(0)
        Me._L_01.Name = "_L_01"
        Me._L_01.Size = New System.Drawing.Size(29, 12)
        Me._L_01.TabIndex = 3
        Me._L_01.Text = "開始"
        Me._L_01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_L_02
        '
        Me._L_02.AutoSize = True
        Me._L_02.ForeColor = System.Drawing.Color.Black
        Me._L_02.Location = New System.Drawing.Point(3, 32)
        Me._L_02.Margin = New System.Windows.Forms.Padding(0)
        Me._L_02.Name = "_L_02"
        Me._L_02.Size = New System.Drawing.Size(29, 12)
        Me._L_02.TabIndex = 4
        Me._L_02.Text = "終了"
        Me._L_02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_L_03
        '
        Me._L_03.AutoSize = True
        Me._L_03.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_03.ForeColor = System.Drawing.Color.Black
        Me._L_03.Location = New System.Drawing.Point(3, 56)
        Me._L_03.Margin = New System.Windows.Forms.Padding(0)
        Me._L_03.Name = "_L_03"
        Me._L_03.Size = New System.Drawing.Size(38, 11)
        Me._L_03.TabIndex = 1
        Me._L_03.Text = "開始時"
        '
        '_L_04
        '
        Me._L_04.AutoSize = True
        Me._L_04.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_04.ForeColor = System.Drawing.Color.Black
        Me._L_04.Location = New System.Drawing.Point(3, 76)
        Me._L_04.Margin = New System.Windows.Forms.Padding(0)
        Me._L_04.Name = "_L_04"
        Me._L_04.Size = New System.Drawing.Size(38, 11)
        Me._L_04.TabIndex = 2
        Me._L_04.Text = "終了時"
        '
        '_L_05
        '
        Me._L_05.AutoSize = True
        Me._L_05.Location = New System.Drawing.Point(117, 104)
        Me._L_05.Margin = New System.Windows.Forms.Padding(0)
        Me._L_05.Name = "_L_05"
        Me._L_05.Size = New System.Drawing.Size(29, 12)
        Me._L_05.TabIndex = 18
        Me._L_05.Text = "分前"
        '
        '_L_AllPic
        '
        Me._L_AllPic.AutoSize = True
        Me._L_AllPic.BackColor = System.Drawing.SystemColors.Control
        Me._L_AllPic.ContextMenuStrip = Me._CMS_Today
        Me._L_AllPic.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_AllPic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._L_AllPic.Location = New System.Drawing.Point(424, 401)
        Me._L_AllPic.Margin = New System.Windows.Forms.Padding(0)
        Me._L_AllPic.Name = "_L_AllPic"
        Me._L_AllPic.Size = New System.Drawing.Size(25, 16)
        Me._L_AllPic.TabIndex = 69
        Me._L_AllPic.Text = "★"
        Me._L_AllPic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._TT_Graf.SetToolTip(Me._L_AllPic, "この日の全ての画像プレビュー")
        Me._L_AllPic.Visible = False
        '
        '_L_DateDisp
        '
        Me._L_DateDisp.AutoSize = True
        Me._L_DateDisp.BackColor = System.Drawing.Color.LemonChiffon
        Me._L_DateDisp.ContextMenuStrip = Me._CMS_Today
        Me._L_DateDisp.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_DateDisp.Location = New System.Drawing.Point(183, 199)
        Me._L_DateDisp.Margin = New System.Windows.Forms.Padding(0)
        Me._L_DateDisp.Name = "_L_DateDisp"
        Me._L_DateDisp.Size = New System.Drawing.Size(93, 19)
        Me._L_DateDisp.TabIndex = 62
        Me._L_DateDisp.Text = "10月10日"
        Me._L_DateDisp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_L_NextDay
        '
        Me._L_NextDay.BackColor = System.Drawing.Color.Blue
        Me._L_NextDay.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_NextDay.ForeColor = System.Drawing.Color.White
        Me._L_NextDay.Location = New System.Drawing.Point(388, 420)
        Me._L_NextDay.Margin = New System.Windows.Forms.Padding(0)
        Me._L_NextDay.Name = "_L_NextDay"
        Me._L_NextDay.Size = New System.Drawing.Size(62, 34)
        Me._L_NextDay.TabIndex = 63
        Me._L_NextDay.Text = "こちら側は翌日"
        Me._L_NextDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._L_NextDay.Visible = False
        '
        '_L_PrevDay
        '
        Me._L_PrevDay.BackColor = System.Drawing.Color.Blue
        Me._L_PrevDay.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_PrevDay.ForeColor = System.Drawing.Color.White
        Me._L_PrevDay.Location = New System.Drawing.Point(6, 420)
        Me._L_PrevDay.Margin = New System.Windows.Forms.Padding(0)
        Me._L_PrevDay.Name = "_L_PrevDay"
        Me._L_PrevDay.Size = New System.Drawing.Size(62, 34)
        Me._L_PrevDay.TabIndex = 62
        Me._L_PrevDay.Text = "こちら側は前日"
        Me._L_PrevDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._L_PrevDay.Visible = False
        '
        '_L_Sec
        '
        Me._L_Sec.AutoSize = True
        Me._L_Sec.BackColor = System.Drawing.Color.LemonChiffon
        Me._L_Sec.ContextMenuStrip = Me._CMS_Today
        Me._L_Sec.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_Sec.ForeColor = System.Drawing.Color.Blue
        Me._L_Sec.Location = New System.Drawing.Point(217, 259)
        Me._L_Sec.Margin = New System.Windows.Forms.Padding(0)
        Me._L_Sec.Name = "_L_Sec"
        Me._L_Sec.Size = New System.Drawing.Size(26, 16)
        Me._L_Sec.TabIndex = 67
        Me._L_Sec.Text = "00"
        Me._L_Sec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_L_TimeDisp
        '
        Me._L_TimeDisp.AutoSize = True
        Me._L_TimeDisp.BackColor = System.Drawing.Color.LemonChiffon
        Me._L_TimeDisp.ContextMenuStrip = Me._CMS_Today
        Me._L_TimeDisp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_TimeDisp.ForeColor = System.Drawing.Color.Blue
        Me._L_TimeDisp.Location = New System.Drawing.Point(191, 243)
        Me._L_TimeDisp.Margin = New System.Windows.Forms.Padding(0)
        Me._L_TimeDisp.Name = "_L_TimeDisp"
        Me._L_TimeDisp.Size = New System.Drawing.Size(78, 16)
        Me._L_TimeDisp.TabIndex = 66
        Me._L_TimeDisp.Text = "00時00分"
        Me._L_TimeDisp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_L_WkDDisp
        '
        Me._L_WkDDisp.AutoSize = True
        Me._L_WkDDisp.BackColor = System.Drawing.Color.LemonChiffon
        Me._L_WkDDisp.ContextMenuStrip = Me._CMS_Today
        Me._L_WkDDisp.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_WkDDisp.Location = New System.Drawing.Point(207, 220)
        Me._L_WkDDisp.Margin = New System.Windows.Forms.Padding(0)
        Me._L_WkDDisp.Name = "_L_WkDDisp"
        Me._L_WkDDisp.Size = New System.Drawing.Size(43, 19)
        Me._L_WkDDisp.TabIndex = 64
        Me._L_WkDDisp.Text = "(日)"
        Me._L_WkDDisp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_L_Year
        '
        Me._L_Year.AutoSize = True
        Me._L_Year.BackColor = System.Drawing.Color.LemonChiffon
        Me._L_Year.ContextMenuStrip = Me._CMS_Today
        Me._L_Year.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_Year.Location = New System.Drawing.Point(198, 182)
        Me._L_Year.Margin = New System.Windows.Forms.Padding(0)
        Me._L_Year.Name = "_L_Year"
        Me._L_Year.Size = New System.Drawing.Size(61, 16)
        Me._L_Year.TabIndex = 68
        Me._L_Year.Text = "0000年"
        Me._L_Year.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_PB
        '
        Me._PB.AllowDrop = True
        Me._PB.BackColor = System.Drawing.SystemColors.Control
        Me._PB.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._PB.Dock = System.Windows.Forms.DockStyle.Fill
        Me._PB.Location = New System.Drawing.Point(0, 0)
        Me._PB.Margin = New System.Windows.Forms.Padding(1)
        Me._PB.Name = "_PB"
        Me._PB.OzAlignBottom = False
        Me._PB.OzAlignHightCenter = True
        Me._PB.OzAlignLeft = False
        Me._PB.OzAlignRight = False
        Me._PB.OzAlignTop = False
        Me._PB.OzAlignWidthCenter = True
        Me._PB.OzAllowClear = False
        Me._PB.OzAllowCopyClipBoard = False
        Me._PB.OzAllowKeyMove = False
        Me._PB.OzAllowMenu = False
        Me._PB.OzAllowOuterDrag = False
        Me._PB.OzAllowPaste = False
        Me._PB.OzAllowReset = False
        Me._PB.OzAllowSelect = False
        Me._PB.OzAllowWheel = False
        Me._PB.OzAllowZip = False
        Me._PB.OzAlpha = 1.0!
        Me._PB.OzAspectRatio = 0.0!
        Me._PB.OzCommentColor = System.Drawing.Color.Empty
        Me._PB.OzCommentFont = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._PB.OzCommentText = ""
        Me._PB.OzCurrentScale = 1.0!
        Me._PB.OzDisplayRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me._PB.OzDotLine = True
        Me._PB.OzDragOuter = False
        Me._PB.OzEnableComment = False
        Me._PB.OzEnableTooltip = False
        Me._PB.OzFlipHorizontal = False
        Me._PB.OzFlipVertical = False
        Me._PB.OzGripHandleColor = System.Drawing.Color.Red
        Me._PB.OzImageFile = ""
        Me._PB.OzInnerFit = False
        Me._PB.OzMaximumHeight = 0
        Me._PB.OzMaximumWidth = 0
        Me._PB.OzMinimumHeight = 0
        Me._PB.OzMinimumWidth = 0
        Me._PB.OzNormalDrop = True
        Me._PB.OzNoRotation = False
        Me._PB.OzOuterFit = False
        Me._PB.OzRotateLeft = False
        Me._PB.OzRotateRight = False
        Me._PB.OzSelectedRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me._PB.OzSelectedRectangleColor = System.Drawing.Color.Yellow
        Me._PB.OzSelectedRectangleWidth = 1
        Me._PB.OzSelectMode = OzPB._EnumSelMode.None
        Me._PB.OzSrcBitmap = Nothing
        Me._PB.Size = New System.Drawing.Size(456, 486)
        Me._PB.TabIndex = 43
        Me._PB.TabStop = False
        '
        '_P_Setting
        '
        Me._P_Setting.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._P_Setting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._P_Setting.Controls.Add(Me._B_ActFile_End)
        Me._P_Setting.Controls.Add(Me._B_ActFile_Start)
        Me._P_Setting.Controls.Add(Me._B_Add)
        Me._P_Setting.Controls.Add(Me._B_Del)
        Me._P_Setting.Controls.Add(Me._B_SubData)
        Me._P_Setting.Controls.Add(Me._B_Upd)
        Me._P_Setting.Controls.Add(Me._CbBx_Act_End)
        Me._P_Setting.Controls.Add(Me._CbBx_Act_Start)
        Me._P_Setting.Controls.Add(Me._TB_Comment)
        Me._P_Setting.Controls.Add(Me._TglB_01)
        Me._P_Setting.Controls.Add(Me._TglB_02)
        Me._P_Setting.Controls.Add(Me._TglB_03)
        Me._P_Setting.Controls.Add(Me._TglB_04)
        Me._P_Setting.Controls.Add(Me._TglB_05)
        Me._P_Setting.Controls.Add(Me._TglB_06)
        Me._P_Setting.Controls.Add(Me._TglB_07)
        Me._P_Setting.Controls.Add(Me._TglB_08)
        Me._P_Setting.Controls.Add(Me._TglB_09)
        Me._P_Setting.Controls.Add(Me._TglB_10)
        Me._P_Setting.Controls.Add(Me._TglB_11)
        Me._P_Setting.Controls.Add(Me._TglB_12)
        Me._P_Setting.Controls.Add(Me._TglB_13)
        Me._P_Setting.Controls.Add(Me._TglB_14)
        Me._P_Setting.Controls.Add(Me._TglB_15)
        Me._P_Setting.Controls.Add(Me._TglB_16)
        Me._P_Setting.Controls.Add(Me._TglB_17)
        Me._P_Setting.Controls.Add(Me._TglB_18)
        Me._P_Setting.Controls.Add(Me._TglB_19)
        Me._P_Setting.Controls.Add(Me._TglB_20)
        Me._P_Setting.Controls.Add(Me._UD_EndTime)
        Me._P_Setting.Controls.Add(Me._UD_Preset)
        Me._P_Setting.Controls.Add(Me._UD_Resume)
        Me._P_Setting.Controls.Add(Me._UD_StartTime)
        Me._P_Setting.Controls.Add(Me._L_01)
        Me._P_Setting.Controls.Add(Me._L_02)
        Me._P_Setting.Controls.Add(Me._L_03)
        Me._P_Setting.Controls.Add(Me._L_04)
        Me._P_Setting.Controls.Add(Me._L_05)
        Me._P_Setting.Dock = System.Windows.Forms.DockStyle.Right
        Me._P_Setting.Location = New System.Drawing.Point(456, 0)
        Me._P_Setting.Name = "_P_Setting"
        Me._P_Setting.Size = New System.Drawing.Size(152, 486)
        Me._P_Setting.TabIndex = 51
        '
        '_TB_Comment
        '
        Me._TB_Comment.AllowDrop = True
        Me._TB_Comment.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Comment.HideSelection = False
        Me._TB_Comment.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Comment.Location = New System.Drawing.Point(5, 117)
        Me._TB_Comment.Margin = New System.Windows.Forms.Padding(1)
        Me._TB_Comment.Multiline = True
        Me._TB_Comment.Name = "_TB_Comment"
        Me._TB_Comment.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me._TB_Comment.Size = New System.Drawing.Size(140, 80)
        Me._TB_Comment.TabIndex = 19
        Me._TT_Graf.SetToolTip(Me._TB_Comment, "ｺﾒﾝﾄ")
        Me._TB_Comment.WordWrap = False
        '
        '_TglB_01
        '
        Me._TglB_01.AllowDrop = True
        Me._TglB_01.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_01.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_01.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_01.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_01.Location = New System.Drawing.Point(5, 258)
        Me._TglB_01.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_01.Name = "_TglB_01"
        Me._TglB_01.Size = New System.Drawing.Size(70, 22)
        Me._TglB_01.TabIndex = 31
        Me._TglB_01.TabStop = True
        Me._TglB_01.UseVisualStyleBackColor = False
        '
        '_TglB_02
        '
        Me._TglB_02.AllowDrop = True
        Me._TglB_02.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_02.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_02.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_02.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_02.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_02.Location = New System.Drawing.Point(5, 280)
        Me._TglB_02.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_02.Name = "_TglB_02"
        Me._TglB_02.Size = New System.Drawing.Size(70, 22)
        Me._TglB_02.TabIndex = 32
        Me._TglB_02.TabStop = True
        Me._TglB_02.UseVisualStyleBackColor = False
        '
        '_TglB_03
        '
        Me._TglB_03.AllowDrop = True
        Me._TglB_03.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_03.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_03.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_03.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_03.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_03.Location = New System.Drawing.Point(5, 302)
        Me._TglB_03.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_03.Name = "_TglB_03"
        Me._TglB_03.Size = New System.Drawing.Size(70, 22)
        Me._TglB_03.TabIndex = 33
        Me._TglB_03.TabStop = True
        Me._TglB_03.UseVisualStyleBackColor = False
        '
        '_TglB_04
        '
        Me._TglB_04.AllowDrop = True
        Me._TglB_04.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_04.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_04.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_04.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_04.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_04.Location = New System.Drawing.Point(5, 324)
        Me._TglB_04.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_04.Name = "_TglB_04"
        Me._TglB_04.Size = New System.Drawing.Size(70, 22)
        Me._TglB_04.TabIndex = 34
        Me._TglB_04.TabStop = True
        Me._TglB_04.UseVisualStyleBackColor = False
        '
        '_TglB_05
        '
        Me._TglB_05.AllowDrop = True
        Me._TglB_05.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_05.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_05.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_05.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_05.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_05.Location = New System.Drawing.Point(5, 346)
        Me._TglB_05.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_05.Name = "_TglB_05"
        Me._TglB_05.Size = New System.Drawing.Size(70, 22)
        Me._TglB_05.TabIndex = 35
        Me._TglB_05.TabStop = True
        Me._TglB_05.UseVisualStyleBackColor = False
        '
        '_TglB_06
        '
        Me._TglB_06.AllowDrop = True
        Me._TglB_06.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_06.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_06.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_06.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_06.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_06.Location = New System.Drawing.Point(5, 368)
        Me._TglB_06.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_06.Name = "_TglB_06"
        Me._TglB_06.Size = New System.Drawing.Size(70, 22)
        Me._TglB_06.TabIndex = 36
        Me._TglB_06.TabStop = True
        Me._TglB_06.UseVisualStyleBackColor = False
        '
        '_TglB_07
        '
        Me._TglB_07.AllowDrop = True
        Me._TglB_07.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_07.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_07.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_07.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_07.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_07.Location = New System.Drawing.Point(5, 390)
        Me._TglB_07.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_07.Name = "_TglB_07"
        Me._TglB_07.Size = New System.Drawing.Size(70, 22)
        Me._TglB_07.TabIndex = 37
        Me._TglB_07.TabStop = True
        Me._TglB_07.UseVisualStyleBackColor = False
        '
        '_TglB_08
        '
        Me._TglB_08.AllowDrop = True
        Me._TglB_08.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_08.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_08.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_08.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_08.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_08.Location = New System.Drawing.Point(5, 412)
        Me._TglB_08.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_08.Name = "_TglB_08"
        Me._TglB_08.Size = New System.Drawing.Size(70, 22)
        Me._TglB_08.TabIndex = 38
        Me._TglB_08.TabStop = True
        Me._TglB_08.UseVisualStyleBackColor = False
        '
        '_TglB_09
        '
        Me._TglB_09.AllowDrop = True
        Me._TglB_09.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_09.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_09.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_09.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_09.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_09.Location = New System.Drawing.Point(5, 434)
        Me._TglB_09.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_09.Name = "_TglB_09"
        Me._TglB_09.Size = New System.Drawing.Size(70, 22)
        Me._TglB_09.TabIndex = 39
        Me._TglB_09.TabStop = True
        Me._TglB_09.UseVisualStyleBackColor = False
        '
        '_TglB_10
        '
        Me._TglB_10.AllowDrop = True
        Me._TglB_10.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_10.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_10.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_10.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_10.Location = New System.Drawing.Point(5, 456)
        Me._TglB_10.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_10.Name = "_TglB_10"
        Me._TglB_10.Size = New System.Drawing.Size(70, 22)
        Me._TglB_10.TabIndex = 40
        Me._TglB_10.TabStop = True
        Me._TglB_10.UseVisualStyleBackColor = False
        '
        '_TglB_11
        '
        Me._TglB_11.AllowDrop = True
        Me._TglB_11.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_11.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_11.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_11.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_11.Location = New System.Drawing.Point(75, 258)
        Me._TglB_11.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_11.Name = "_TglB_11"
        Me._TglB_11.Size = New System.Drawing.Size(70, 22)
        Me._TglB_11.TabIndex = 41
        Me._TglB_11.TabStop = True
        Me._TglB_11.UseVisualStyleBackColor = False
        '
        '_TglB_12
        '
        Me._TglB_12.AllowDrop = True
        Me._TglB_12.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_12.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_12.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_12.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_12.Location = New System.Drawing.Point(75, 280)
        Me._TglB_12.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_12.Name = "_TglB_12"
        Me._TglB_12.Size = New System.Drawing.Size(70, 22)
        Me._TglB_12.TabIndex = 42
        Me._TglB_12.TabStop = True
        Me._TglB_12.UseVisualStyleBackColor = False
        '
        '_TglB_13
        '
        Me._TglB_13.AllowDrop = True
        Me._TglB_13.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_13.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_13.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_13.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_13.Location = New System.Drawing.Point(75, 302)
        Me._TglB_13.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_13.Name = "_TglB_13"
        Me._TglB_13.Size = New System.Drawing.Size(70, 22)
        Me._TglB_13.TabIndex = 43
        Me._TglB_13.TabStop = True
        Me._TglB_13.UseVisualStyleBackColor = False
        '
        '_TglB_14
        '
        Me._TglB_14.AllowDrop = True
        Me._TglB_14.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_14.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_14.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_14.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_14.Location = New System.Drawing.Point(75, 324)
        Me._TglB_14.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_14.Name = "_TglB_14"
        Me._TglB_14.Size = New System.Drawing.Size(70, 22)
        Me._TglB_14.TabIndex = 44
        Me._TglB_14.TabStop = True
        Me._TglB_14.UseVisualStyleBackColor = False
        '
        '_TglB_15
        '
        Me._TglB_15.AllowDrop = True
        Me._TglB_15.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_15.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_15.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_15.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_15.Location = New System.Drawing.Point(75, 346)
        Me._TglB_15.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_15.Name = "_TglB_15"
        Me._TglB_15.Size = New System.Drawing.Size(70, 22)
        Me._TglB_15.TabIndex = 45
        Me._TglB_15.TabStop = True
        Me._TglB_15.UseVisualStyleBackColor = False
        '
        '_TglB_16
        '
        Me._TglB_16.AllowDrop = True
        Me._TglB_16.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_16.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_16.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_16.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_16.Location = New System.Drawing.Point(75, 368)
        Me._TglB_16.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_16.Name = "_TglB_16"
        Me._TglB_16.Size = New System.Drawing.Size(70, 22)
        Me._TglB_16.TabIndex = 46
        Me._TglB_16.TabStop = True
        Me._TglB_16.UseVisualStyleBackColor = False
        '
        '_TglB_17
        '
        Me._TglB_17.AllowDrop = True
        Me._TglB_17.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_17.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_17.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_17.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_17.Location = New System.Drawing.Point(75, 390)
        Me._TglB_17.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_17.Name = "_TglB_17"
        Me._TglB_17.Size = New System.Drawing.Size(70, 22)
        Me._TglB_17.TabIndex = 47
        Me._TglB_17.TabStop = True
        Me._TglB_17.UseVisualStyleBackColor = False
        '
        '_TglB_18
        '
        Me._TglB_18.AllowDrop = True
        Me._TglB_18.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_18.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_18.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_18.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_18.Location = New System.Drawing.Point(75, 412)
        Me._TglB_18.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_18.Name = "_TglB_18"
        Me._TglB_18.Size = New System.Drawing.Size(70, 22)
        Me._TglB_18.TabIndex = 48
        Me._TglB_18.TabStop = True
        Me._TglB_18.UseVisualStyleBackColor = False
        '
        '_TglB_19
        '
        Me._TglB_19.AllowDrop = True
        Me._TglB_19.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_19.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_19.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_19.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_19.Location = New System.Drawing.Point(75, 434)
        Me._TglB_19.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_19.Name = "_TglB_19"
        Me._TglB_19.Size = New System.Drawing.Size(70, 22)
        Me._TglB_19.TabIndex = 49
        Me._TglB_19.TabStop = True
        Me._TglB_19.UseVisualStyleBackColor = False
        '
        '_TglB_20
        '
        Me._TglB_20.AllowDrop = True
        Me._TglB_20.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_20.BackColor = System.Drawing.SystemColors.Control
        Me._TglB_20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me._TglB_20.ContextMenuStrip = Me._CMS_TgB
        Me._TglB_20.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_20.Location = New System.Drawing.Point(75, 456)
        Me._TglB_20.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_20.Name = "_TglB_20"
        Me._TglB_20.Size = New System.Drawing.Size(70, 22)
        Me._TglB_20.TabIndex = 50
        Me._TglB_20.TabStop = True
        Me._TglB_20.UseVisualStyleBackColor = False
        '
        '_UD_EndTime
        '
        Me._UD_EndTime.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_EndTime.AllowKeyInput = True
        Me._UD_EndTime.AutoIncrement = True
        Me._UD_EndTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._UD_EndTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_EndTime.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.None
        Me._UD_EndTime.DecimalPlaces = 0
        Me._UD_EndTime.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_EndTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_EndTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_EndTime.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_EndTime.InputType = OzUD.OzUD.EnumInputType.SaveAllZero
        Me._UD_EndTime.InsertMode = False
        Me._UD_EndTime.IntDate = 20201123
        Me._UD_EndTime.IntTime = 143053
        Me._UD_EndTime.Location = New System.Drawing.Point(32, 26)
        Me._UD_EndTime.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_EndTime.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_EndTime.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me._UD_EndTime.Name = "_UD_EndTime"
        Me._UD_EndTime.PaddingZeroLength = 0
        Me._UD_EndTime.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_EndTime.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_EndTime.Size = New System.Drawing.Size(90, 21)
        Me._UD_EndTime.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_EndTime.TabIndex = 12
        Me._UD_EndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_EndTime.ThousandsSeparator = False
        Me._TT_Graf.SetToolTip(Me._UD_EndTime, "終了時刻")
        Me._UD_EndTime.Value = New Decimal(New Integer() {1891949965, 4703, 0, 393216})
        Me._UD_EndTime.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.Save
        '
        '_UD_Preset
        '
        Me._UD_Preset.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Preset.AllowKeyInput = True
        Me._UD_Preset.AutoIncrement = True
        Me._UD_Preset.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._UD_Preset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Preset.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.None
        Me._UD_Preset.DecimalPlaces = 0
        Me._UD_Preset.Enabled = False
        Me._UD_Preset.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._UD_Preset.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Preset.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Preset.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Preset.InputType = OzUD.OzUD.EnumInputType.Normal
        Me._UD_Preset.InsertMode = False
        Me._UD_Preset.IntDate = 0
        Me._UD_Preset.IntTime = 0
        Me._UD_Preset.Location = New System.Drawing.Point(46, 94)
        Me._UD_Preset.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Preset.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me._UD_Preset.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me._UD_Preset.Name = "_UD_Preset"
        Me._UD_Preset.PaddingZeroLength = 0
        Me._UD_Preset.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Preset.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Preset.Size = New System.Drawing.Size(70, 21)
        Me._UD_Preset.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Preset.TabIndex = 17
        Me._UD_Preset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Preset.ThousandsSeparator = False
        Me._TT_Graf.SetToolTip(Me._UD_Preset, "予告時間")
        Me._UD_Preset.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Preset.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.Save
        '
        '_UD_Resume
        '
        Me._UD_Resume.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Resume.AllowKeyInput = True
        Me._UD_Resume.AutoIncrement = True
        Me._UD_Resume.BackColor = System.Drawing.Color.White
        Me._UD_Resume.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Resume.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.None
        Me._UD_Resume.DecimalPlaces = 0
        Me._UD_Resume.Enabled = False
        Me._UD_Resume.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Resume.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Resume.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Resume.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Resume.InputType = OzUD.OzUD.EnumInputType.SaveAllZero
        Me._UD_Resume.InsertMode = False
        Me._UD_Resume.IntDate = 20201123
        Me._UD_Resume.IntTime = 143053
        Me._UD_Resume.Location = New System.Drawing.Point(30, 200)
        Me._UD_Resume.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Resume.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_Resume.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me._UD_Resume.Name = "_UD_Resume"
        Me._UD_Resume.PaddingZeroLength = 0
        Me._UD_Resume.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Resume.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Resume.Size = New System.Drawing.Size(90, 21)
        Me._UD_Resume.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Resume.TabIndex = 20
        Me._UD_Resume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Resume.ThousandsSeparator = False
        Me._TT_Graf.SetToolTip(Me._UD_Resume, "復帰時刻")
        Me._UD_Resume.Value = New Decimal(New Integer() {1891949965, 4703, 0, 393216})
        Me._UD_Resume.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.Save
        '
        '_UD_StartTime
        '
        Me._UD_StartTime.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_StartTime.AllowKeyInput = True
        Me._UD_StartTime.AutoIncrement = True
        Me._UD_StartTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._UD_StartTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_StartTime.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.None
        Me._UD_StartTime.DecimalPlaces = 0
        Me._UD_StartTime.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_StartTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_StartTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_StartTime.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_StartTime.InputType = OzUD.OzUD.EnumInputType.SaveAllZero
        Me._UD_StartTime.InsertMode = False
        Me._UD_StartTime.IntDate = 20201123
        Me._UD_StartTime.IntTime = 143053
        Me._UD_StartTime.Location = New System.Drawing.Point(32, 3)
        Me._UD_StartTime.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_StartTime.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_StartTime.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me._UD_StartTime.Name = "_UD_StartTime"
        Me._UD_StartTime.PaddingZeroLength = 0
        Me._UD_StartTime.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_StartTime.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_StartTime.Size = New System.Drawing.Size(90, 21)
        Me._UD_StartTime.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_StartTime.TabIndex = 11
        Me._UD_StartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_StartTime.ThousandsSeparator = False
        Me._TT_Graf.SetToolTip(Me._UD_StartTime, "開始時刻")
        Me._UD_StartTime.Value = New Decimal(New Integer() {1891949965, 4703, 0, 393216})
        Me._UD_StartTime.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.Save
        '
        '_TglB_Chase
        '
        Me._TglB_Chase.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_Chase.AutoSize = True
        Me._TglB_Chase.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_Chase.Location = New System.Drawing.Point(192, 457)
        Me._TglB_Chase.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_Chase.Name = "_TglB_Chase"
        Me._TglB_Chase.Size = New System.Drawing.Size(72, 22)
        Me._TglB_Chase.TabIndex = 4
        Me._TglB_Chase.TabStop = False
        Me._TglB_Chase.Text = "追尾モード"
        Me._TglB_Chase.UseVisualStyleBackColor = True
        Me._TglB_Chase.Visible = False
        '
        '_TglB_SftNxt
        '
        Me._TglB_SftNxt.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_SftNxt.AutoSize = True
        Me._TglB_SftNxt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_SftNxt.Location = New System.Drawing.Point(388, 457)
        Me._TglB_SftNxt.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_SftNxt.Name = "_TglB_SftNxt"
        Me._TglB_SftNxt.Size = New System.Drawing.Size(62, 22)
        Me._TglB_SftNxt.TabIndex = 5
        Me._TglB_SftNxt.TabStop = False
        Me._TglB_SftNxt.Text = "翌日Mix"
        Me._TglB_SftNxt.UseVisualStyleBackColor = True
        '
        '_TglB_SftPrv
        '
        Me._TglB_SftPrv.Appearance = System.Windows.Forms.Appearance.Button
        Me._TglB_SftPrv.AutoSize = True
        Me._TglB_SftPrv.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TglB_SftPrv.Location = New System.Drawing.Point(6, 457)
        Me._TglB_SftPrv.Margin = New System.Windows.Forms.Padding(1)
        Me._TglB_SftPrv.Name = "_TglB_SftPrv"
        Me._TglB_SftPrv.Size = New System.Drawing.Size(62, 22)
        Me._TglB_SftPrv.TabIndex = 3
        Me._TglB_SftPrv.TabStop = False
        Me._TglB_SftPrv.Text = "前日Mix"
        Me._TglB_SftPrv.UseVisualStyleBackColor = True
        '
        '_Tim_Hov
        '
        Me._Tim_Hov.Interval = 1000
        '
        '_TT_Graf
        '
        Me._TT_Graf.AutomaticDelay = 0
        Me._TT_Graf.AutoPopDelay = 30000
        Me._TT_Graf.InitialDelay = 0
        Me._TT_Graf.ReshowDelay = 0
        Me._TT_Graf.ShowAlways = True
        Me._TT_Graf.UseAnimation = False
        Me._TT_Graf.UseFading = False
        '
        'Form_Graf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(608, 486)
        Me.ContextMenuStrip = Me._CMS_Main
        Me.ControlBox = False
        Me.Controls.Add(Me._L_AllPic)
        Me.Controls.Add(Me._B_Next)
        Me.Controls.Add(Me._B_Prv)
        Me.Controls.Add(Me._TglB_Chase)
        Me.Controls.Add(Me._TglB_SftNxt)
        Me.Controls.Add(Me._TglB_SftPrv)
        Me.Controls.Add(Me._L_DateDisp)
        Me.Controls.Add(Me._L_NextDay)
        Me.Controls.Add(Me._L_PrevDay)
        Me.Controls.Add(Me._L_Sec)
        Me.Controls.Add(Me._L_TimeDisp)
        Me.Controls.Add(Me._L_WkDDisp)
        Me.Controls.Add(Me._L_Year)
        Me.Controls.Add(Me._PB)
        Me.Controls.Add(Me._P_Setting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form_Graf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me._CMS_Dummy.ResumeLayout(False)
        Me._CMS_Main.ResumeLayout(False)
        Me._CMS_TgB.ResumeLayout(False)
        Me._CMS_Today.ResumeLayout(False)
        CType(Me._PB, System.ComponentModel.ISupportInitialize).EndInit()
        Me._P_Setting.ResumeLayout(False)
        Me._P_Setting.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
