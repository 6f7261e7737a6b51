Partial Class Form_Base
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _B_2Pain As System.Windows.Forms.Button
    Friend WithEvents _B_Cnl_Pic As System.Windows.Forms.Button
    Friend WithEvents _B_Cnl_SelPic As System.Windows.Forms.Button
    Friend WithEvents _B_End As System.Windows.Forms.Button
    Friend WithEvents _B_Min As System.Windows.Forms.Button
    Friend WithEvents _B_Nxt_Pic As System.Windows.Forms.Button
    Friend WithEvents _B_OK_SelPic As System.Windows.Forms.Button
    Friend WithEvents _B_Prv_Pic As System.Windows.Forms.Button
    Friend WithEvents _B_StopMP3 As System.Windows.Forms.Button
    Friend WithEvents _CMS_NI As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _CMS_View As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _LV_PicSel As OzTNLV.OzTNLV
    Friend WithEvents _MI_ClosePV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_End1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RfT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RotL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RotNon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RotR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _NI As System.Windows.Forms.NotifyIcon
    Friend WithEvents _OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _PB_Pic As OzPB
    Friend WithEvents _P_Pic As System.Windows.Forms.Panel
    Friend WithEvents _P_PicSel As System.Windows.Forms.Panel
    Friend WithEvents _SC_Base As System.Windows.Forms.SplitContainer
    Friend WithEvents _SC_Main As System.Windows.Forms.SplitContainer
    Friend WithEvents _SC_SelPic2 As System.Windows.Forms.SplitContainer
    Friend WithEvents _SC_SelPicBase As System.Windows.Forms.SplitContainer
    Friend WithEvents _Sep_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _Status As System.Windows.Forms.StatusStrip
    Friend WithEvents _Sts As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _Sts2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _TgrB_Cal As System.Windows.Forms.CheckBox
    Friend WithEvents _TgrB_Graf As System.Windows.Forms.CheckBox
    Friend WithEvents _TgrB_List As System.Windows.Forms.CheckBox
    Friend WithEvents _TgrB_Opt As System.Windows.Forms.CheckBox
    Friend WithEvents _Time_2Tray As System.Windows.Forms.Timer
    Friend WithEvents _Time_AlmStop As System.Windows.Forms.Timer
    Friend WithEvents _Time_MP3Kick As System.Windows.Forms.Timer
    Friend WithEvents _Time_MP3Stop As System.Windows.Forms.Timer
    Friend WithEvents _Time_Ope As System.Timers.Timer
    Friend WithEvents _TT_Base As System.Windows.Forms.ToolTip
    Friend WithEvents _TV_PicSel As OzDirTV.OzDirTreeView

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Base))
        Me._B_2Pain = New System.Windows.Forms.Button
        Me._B_Cnl_Pic = New System.Windows.Forms.Button
        Me._B_Cnl_SelPic = New System.Windows.Forms.Button
        Me._B_End = New System.Windows.Forms.Button
        Me._B_Min = New System.Windows.Forms.Button
        Me._B_Nxt_Pic = New System.Windows.Forms.Button
        Me._B_OK_SelPic = New System.Windows.Forms.Button
        Me._B_Prv_Pic = New System.Windows.Forms.Button
        Me._B_StopMP3 = New System.Windows.Forms.Button
        Me._CMS_NI = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_RfT = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_End1 = New System.Windows.Forms.ToolStripMenuItem
        Me._CMS_View = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_Open = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_3 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_RotR = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_RotL = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_RotNon = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_1 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Del = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_2 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_ClosePV = New System.Windows.Forms.ToolStripMenuItem
        Me._FBD = New System.Windows.Forms.FolderBrowserDialog
        Me._LV_PicSel = New OzTNLV.OzTNLV
        Me._NI = New System.Windows.Forms.NotifyIcon(Me.components)
        Me._OFD = New System.Windows.Forms.OpenFileDialog
        Me._PB_Pic = New OzPB
        Me._P_Pic = New System.Windows.Forms.Panel
        Me._P_PicSel = New System.Windows.Forms.Panel
        Me._SC_SelPicBase = New System.Windows.Forms.SplitContainer
        Me._TV_PicSel = New OzDirTV.OzDirTreeView
        Me._SC_SelPic2 = New System.Windows.Forms.SplitContainer
        Me._SC_Base = New System.Windows.Forms.SplitContainer
        Me._SC_Main = New System.Windows.Forms.SplitContainer
        Me._TgrB_Graf = New System.Windows.Forms.CheckBox
        Me._TgrB_Opt = New System.Windows.Forms.CheckBox
        Me._TgrB_List = New System.Windows.Forms.CheckBox
        Me._TgrB_Cal = New System.Windows.Forms.CheckBox
        Me._SFD = New System.Windows.Forms.SaveFileDialog
        Me._Status = New System.Windows.Forms.StatusStrip
        Me._Sts = New System.Windows.Forms.ToolStripStatusLabel
        Me._Sts2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._Time_2Tray = New System.Windows.Forms.Timer(Me.components)
        Me._Time_AlmStop = New System.Windows.Forms.Timer(Me.components)
        Me._Time_MP3Kick = New System.Windows.Forms.Timer(Me.components)
        Me._Time_MP3Stop = New System.Windows.Forms.Timer(Me.components)
        Me._Time_Ope = New System.Timers.Timer
        Me._TT_Base = New System.Windows.Forms.ToolTip(Me.components)
        Me._CMS_NI.SuspendLayout()
        Me._CMS_View.SuspendLayout()
        CType(Me._PB_Pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._P_Pic.SuspendLayout()
        Me._P_PicSel.SuspendLayout()
        Me._SC_SelPicBase.Panel1.SuspendLayout()
        Me._SC_SelPicBase.Panel2.SuspendLayout()
        Me._SC_SelPicBase.SuspendLayout()
        Me._SC_SelPic2.Panel1.SuspendLayout()
        Me._SC_SelPic2.Panel2.SuspendLayout()
        Me._SC_SelPic2.SuspendLayout()
        Me._SC_Base.Panel2.SuspendLayout()
        Me._SC_Base.SuspendLayout()
        Me._SC_Main.Panel1.SuspendLayout()
        Me._SC_Main.Panel2.SuspendLayout()
        Me._SC_Main.SuspendLayout()
        Me._Status.SuspendLayout()
        CType(Me._Time_Ope, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_B_2Pain
        '
        Me._B_2Pain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_2Pain.BackColor = System.Drawing.SystemColors.Control
        Me._B_2Pain.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_2Pain.ForeColor = System.Drawing.Color.Red
        Me._B_2Pain.Location = New System.Drawing.Point(833, 3)
        Me._B_2Pain.Name = "_B_2Pain"
        Me._B_2Pain.Size = New System.Drawing.Size(70, 20)
        Me._B_2Pain.TabIndex = 5
        Me._B_2Pain.Text = "1ペイン"
        Me._B_2Pain.UseVisualStyleBackColor = False
        '
        '_B_Cnl_Pic
        '
        Me._B_Cnl_Pic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Cnl_Pic.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Cnl_Pic.Location = New System.Drawing.Point(177, 459)
        Me._B_Cnl_Pic.Name = "_B_Cnl_Pic"
        Me._B_Cnl_Pic.Size = New System.Drawing.Size(26, 26)
        Me._B_Cnl_Pic.TabIndex = 2
        Me._B_Cnl_Pic.Text = "×"
        Me._B_Cnl_Pic.UseVisualStyleBackColor = True
        '
        '_B_Cnl_SelPic
        '
        Me._B_Cnl_SelPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Cnl_SelPic.Location = New System.Drawing.Point(232, 4)
        Me._B_Cnl_SelPic.Name = "_B_Cnl_SelPic"
        Me._B_Cnl_SelPic.Size = New System.Drawing.Size(49, 26)
        Me._B_Cnl_SelPic.TabIndex = 1
        Me._B_Cnl_SelPic.Text = "閉じる"
        Me._B_Cnl_SelPic.UseVisualStyleBackColor = True
        '
        '_B_End
        '
        Me._B_End.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_End.BackColor = System.Drawing.SystemColors.Control
        Me._B_End.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_End.ForeColor = System.Drawing.Color.Maroon
        Me._B_End.Location = New System.Drawing.Point(973, 3)
        Me._B_End.Name = "_B_End"
        Me._B_End.Size = New System.Drawing.Size(70, 20)
        Me._B_End.TabIndex = 7
        Me._B_End.Text = "終了"
        Me._B_End.UseVisualStyleBackColor = False
        '
        '_B_Min
        '
        Me._B_Min.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Min.BackColor = System.Drawing.SystemColors.Control
        Me._B_Min.Location = New System.Drawing.Point(903, 3)
        Me._B_Min.Name = "_B_Min"
        Me._B_Min.Size = New System.Drawing.Size(70, 20)
        Me._B_Min.TabIndex = 6
        Me._B_Min.Text = "→トレイ"
        Me._B_Min.UseVisualStyleBackColor = False
        '
        '_B_Nxt_Pic
        '
        Me._B_Nxt_Pic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Nxt_Pic.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Nxt_Pic.Location = New System.Drawing.Point(229, 459)
        Me._B_Nxt_Pic.Name = "_B_Nxt_Pic"
        Me._B_Nxt_Pic.Size = New System.Drawing.Size(26, 26)
        Me._B_Nxt_Pic.TabIndex = 1
        Me._B_Nxt_Pic.Text = "＞"
        Me._B_Nxt_Pic.UseVisualStyleBackColor = True
        '
        '_B_OK_SelPic
        '
        Me._B_OK_SelPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_OK_SelPic.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_OK_SelPic.Location = New System.Drawing.Point(183, 4)
        Me._B_OK_SelPic.Name = "_B_OK_SelPic"
        Me._B_OK_SelPic.Size = New System.Drawing.Size(49, 26)
        Me._B_OK_SelPic.TabIndex = 0
        Me._B_OK_SelPic.Text = "選択"
        Me._B_OK_SelPic.UseVisualStyleBackColor = True
        '
        '_B_Prv_Pic
        '
        Me._B_Prv_Pic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Prv_Pic.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Prv_Pic.Location = New System.Drawing.Point(203, 459)
        Me._B_Prv_Pic.Name = "_B_Prv_Pic"
        Me._B_Prv_Pic.Size = New System.Drawing.Size(26, 26)
        Me._B_Prv_Pic.TabIndex = 0
        Me._B_Prv_Pic.Text = "＜"
        Me._B_Prv_Pic.UseVisualStyleBackColor = True
        '
        '_B_StopMP3
        '
        Me._B_StopMP3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_StopMP3.BackColor = System.Drawing.SystemColors.Control
        Me._B_StopMP3.Enabled = False
        Me._B_StopMP3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_StopMP3.ForeColor = System.Drawing.Color.Purple
        Me._B_StopMP3.Location = New System.Drawing.Point(483, 3)
        Me._B_StopMP3.Name = "_B_StopMP3"
        Me._B_StopMP3.Size = New System.Drawing.Size(70, 20)
        Me._B_StopMP3.TabIndex = 0
        Me._B_StopMP3.Text = "MP3停止"
        Me._B_StopMP3.UseVisualStyleBackColor = False
        '
        '_CMS_NI
        '
        Me._CMS_NI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_RfT, Me._MI_End1})
        Me._CMS_NI.Name = "_CMS_NI"
        Me._CMS_NI.Size = New System.Drawing.Size(114, 48)
        '
        '_MI_RfT
        '
        Me._MI_RfT.Name = "_MI_RfT"
        Me._MI_RfT.Size = New System.Drawing.Size(113, 22)
        Me._MI_RfT.Text = "元に戻す"
        '
        '_MI_End1
        '
        Me._MI_End1.Name = "_MI_End1"
        Me._MI_End1.Size = New System.Drawing.Size(113, 22)
        Me._MI_End1.Text = "終了"
        '
        '_CMS_View
        '
        Me._CMS_View.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_Open, Me._Sep_3, Me._MI_RotR, Me._MI_RotL, Me._MI_RotNon, Me._Sep_1, Me._MI_Del, Me._Sep_2, Me._MI_ClosePV})
        Me._CMS_View.Name = "_CMS_NI"
        Me._CMS_View.Size = New System.Drawing.Size(141, 154)
        '
        '_MI_Open
        '
        Me._MI_Open.Name = "_MI_Open"
        Me._MI_Open.Size = New System.Drawing.Size(140, 22)
        Me._MI_Open.Text = "開く"
        '
        '_Sep_3
        '
        Me._Sep_3.Name = "_Sep_3"
        Me._Sep_3.Size = New System.Drawing.Size(137, 6)
        '
        '_MI_RotR
        '
        Me._MI_RotR.Name = "_MI_RotR"
        Me._MI_RotR.Size = New System.Drawing.Size(140, 22)
        Me._MI_RotR.Text = "右回転"
        '
        '_MI_RotL
        '
        Me._MI_RotL.Name = "_MI_RotL"
        Me._MI_RotL.Size = New System.Drawing.Size(140, 22)
        Me._MI_RotL.Text = "左回転"
        '
        '_MI_RotNon
        '
        Me._MI_RotNon.Name = "_MI_RotNon"
        Me._MI_RotNon.Size = New System.Drawing.Size(140, 22)
        Me._MI_RotNon.Text = "戻す"
        '
        '_Sep_1
        '
        Me._Sep_1.Name = "_Sep_1"
        Me._Sep_1.Size = New System.Drawing.Size(137, 6)
        '
        '_MI_Del
        '
        Me._MI_Del.Name = "_MI_Del"
        Me._MI_Del.Size = New System.Drawing.Size(140, 22)
        Me._MI_Del.Text = "削除"
        '
        '_Sep_2
        '
        Me._Sep_2.Name = "_Sep_2"
        Me._Sep_2.Size = New System.Drawing.Size(137, 6)
        '
        '_MI_ClosePV
        '
        Me._MI_ClosePV.Name = "_MI_ClosePV"
        Me._MI_ClosePV.Size = New System.Drawing.Size(140, 22)
        Me._MI_ClosePV.Text = "ﾌﾟﾚﾋﾞｭｰ閉じる"
        '
        '_LV_PicSel
        '
        Me._LV_PicSel.AllowDrop = True
        Me._LV_PicSel.CheckBoxes = True
        Me._LV_PicSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LV_PicSel.HideSelection = False
        Me._LV_PicSel.Location = New System.Drawing.Point(0, 0)
        Me._LV_PicSel.Name = "_LV_PicSel"
        Me._LV_PicSel.OwnerDraw = True
        Me._LV_PicSel.OzAutoSaveThumbnail = False
        Me._LV_PicSel.OzBackColor = System.Drawing.SystemColors.Window
        Me._LV_PicSel.OzCheckBox = True
        Me._LV_PicSel.OzColorDeapth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me._LV_PicSel.OzDirectory = Nothing
        Me._LV_PicSel.OzEnableZip = True
        Me._LV_PicSel.OzMultiSelect = True
        Me._LV_PicSel.OzSelectedColor = System.Drawing.Color.Red
        Me._LV_PicSel.OzSelectedFile = Nothing
        Me._LV_PicSel.OzThumbnailSize = New System.Drawing.Size(96, 96)
        Me._LV_PicSel.ShowItemToolTips = True
        Me._LV_PicSel.Size = New System.Drawing.Size(281, 461)
        Me._LV_PicSel.TabIndex = 0
        Me._LV_PicSel.UseCompatibleStateImageBehavior = False
        '
        '_NI
        '
        Me._NI.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me._NI.ContextMenuStrip = Me._CMS_NI
        Me._NI.Icon = CType(resources.GetObject("_NI.Icon"), System.Drawing.Icon)
        Me._NI.Text = "おざなり予定表"
        Me._NI.Visible = True
        '
        '_OFD
        '
        Me._OFD.FileName = "OpenFileDialog1"
        '
        '_PB_Pic
        '
        Me._PB_Pic.AllowDrop = True
        Me._PB_Pic.BackColor = System.Drawing.Color.Transparent
        Me._PB_Pic.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._PB_Pic.Dock = System.Windows.Forms.DockStyle.Fill
        Me._PB_Pic.Location = New System.Drawing.Point(0, 0)
        Me._PB_Pic.Name = "_PB_Pic"
        Me._PB_Pic.OzAlignBottom = False
        Me._PB_Pic.OzAlignHightCenter = True
        Me._PB_Pic.OzAlignLeft = False
        Me._PB_Pic.OzAlignRight = False
        Me._PB_Pic.OzAlignTop = False
        Me._PB_Pic.OzAlignWidthCenter = True
        Me._PB_Pic.OzAllowClear = False
        Me._PB_Pic.OzAllowCopyClipBoard = False
        Me._PB_Pic.OzAllowKeyMove = False
        Me._PB_Pic.OzAllowMenu = False
        Me._PB_Pic.OzAllowOuterDrag = False
        Me._PB_Pic.OzAllowPaste = False
        Me._PB_Pic.OzAllowReset = False
        Me._PB_Pic.OzAllowSelect = False
        Me._PB_Pic.OzAllowWheel = False
        Me._PB_Pic.OzAllowZip = True
        Me._PB_Pic.OzAlpha = 1.0!
        Me._PB_Pic.OzAspectRatio = 0.0!
        Me._PB_Pic.OzCommentColor = System.Drawing.Color.Blue
        Me._PB_Pic.OzCommentFont = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._PB_Pic.OzCommentText = ""
        Me._PB_Pic.OzCurrentScale = 1.0!
        Me._PB_Pic.OzDisplayRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me._PB_Pic.OzDotLine = True
        Me._PB_Pic.OzDragOuter = False
        Me._PB_Pic.OzEnableComment = True
        Me._PB_Pic.OzEnableTooltip = False
        Me._PB_Pic.OzFlipHorizontal = False
        Me._PB_Pic.OzFlipVertical = False
        Me._PB_Pic.OzGripHandleColor = System.Drawing.Color.Red
        Me._PB_Pic.OzImageFile = "*"
        Me._PB_Pic.OzInnerFit = False
        Me._PB_Pic.OzMaximumHeight = 0
        Me._PB_Pic.OzMaximumWidth = 0
        Me._PB_Pic.OzMinimumHeight = 0
        Me._PB_Pic.OzMinimumWidth = 0
        Me._PB_Pic.OzNormalDrop = False
        Me._PB_Pic.OzNoRotation = False
        Me._PB_Pic.OzOuterFit = True
        Me._PB_Pic.OzRotateLeft = False
        Me._PB_Pic.OzRotateRight = False
        Me._PB_Pic.OzSelectedRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me._PB_Pic.OzSelectedRectangleColor = System.Drawing.Color.Yellow
        Me._PB_Pic.OzSelectedRectangleWidth = 1
        Me._PB_Pic.OzSelectMode = OzPB._EnumSelMode.Rectangle
        Me._PB_Pic.OzSrcBitmap = CType(resources.GetObject("_PB_Pic.OzSrcBitmap"), System.Drawing.Bitmap)
        Me._PB_Pic.Size = New System.Drawing.Size(435, 487)
        Me._PB_Pic.TabIndex = 1
        Me._PB_Pic.TabStop = False
        '
        '_P_Pic
        '
        Me._P_Pic.ContextMenuStrip = Me._CMS_View
        Me._P_Pic.Controls.Add(Me._B_Cnl_Pic)
        Me._P_Pic.Controls.Add(Me._B_Prv_Pic)
        Me._P_Pic.Controls.Add(Me._B_Nxt_Pic)
        Me._P_Pic.Controls.Add(Me._PB_Pic)
        Me._P_Pic.Dock = System.Windows.Forms.DockStyle.Fill
        Me._P_Pic.Location = New System.Drawing.Point(0, 0)
        Me._P_Pic.Name = "_P_Pic"
        Me._P_Pic.Size = New System.Drawing.Size(435, 487)
        Me._P_Pic.TabIndex = 0
        Me._P_Pic.Visible = False
        '
        '_P_PicSel
        '
        Me._P_PicSel.Controls.Add(Me._SC_SelPicBase)
        Me._P_PicSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._P_PicSel.Location = New System.Drawing.Point(0, 0)
        Me._P_PicSel.Name = "_P_PicSel"
        Me._P_PicSel.Size = New System.Drawing.Size(435, 487)
        Me._P_PicSel.TabIndex = 3
        Me._P_PicSel.Visible = False
        '
        '_SC_SelPicBase
        '
        Me._SC_SelPicBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_SelPicBase.Location = New System.Drawing.Point(0, 0)
        Me._SC_SelPicBase.Name = "_SC_SelPicBase"
        '
        '_SC_SelPicBase.Panel1
        '
        Me._SC_SelPicBase.Panel1.Controls.Add(Me._TV_PicSel)
        '
        '_SC_SelPicBase.Panel2
        '
        Me._SC_SelPicBase.Panel2.Controls.Add(Me._SC_SelPic2)
        Me._SC_SelPicBase.Size = New System.Drawing.Size(435, 487)
        Me._SC_SelPicBase.SplitterDistance = 150
        Me._SC_SelPicBase.TabIndex = 0
        '
        '_TV_PicSel
        '
        Me._TV_PicSel.AllowDrop = True
        Me._TV_PicSel.CheckBoxes = False
        Me._TV_PicSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._TV_PicSel.FullRowSelect = False
        Me._TV_PicSel.HideSelection = False
        Me._TV_PicSel.ImageIndex = 0
        Me._TV_PicSel.ImageKey = ""
        Me._TV_PicSel.Indent = 19
        Me._TV_PicSel.ItemHeight = 16
        Me._TV_PicSel.LabelEdit = False
        Me._TV_PicSel.LineColor = System.Drawing.Color.Black
        Me._TV_PicSel.Location = New System.Drawing.Point(0, 0)
        Me._TV_PicSel.Name = "_TV_PicSel"
        Me._TV_PicSel.OzEnableHover = False
        Me._TV_PicSel.OzEnableThumb = False
        Me._TV_PicSel.OzEnableZip = False
        Me._TV_PicSel.OzSelectedDirectory = Nothing
        Me._TV_PicSel.OzSelectedDrive = "C"
        Me._TV_PicSel.PathSeparator = "\"
        Me._TV_PicSel.Scrollable = True
        Me._TV_PicSel.SelectedImageIndex = 0
        Me._TV_PicSel.SelectedImageKey = ""
        Me._TV_PicSel.SelectedNode = Nothing
        Me._TV_PicSel.ShowLines = True
        Me._TV_PicSel.ShowNodeToolTips = True
        Me._TV_PicSel.ShowPlusMinus = True
        Me._TV_PicSel.ShowRootLines = True
        Me._TV_PicSel.Size = New System.Drawing.Size(150, 487)
        Me._TV_PicSel.StateImageList = Nothing
        Me._TV_PicSel.TabIndex = 0
        Me._TV_PicSel.TreeViewNodeSorter = Nothing
        '
        '_SC_SelPic2
        '
        Me._SC_SelPic2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_SelPic2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me._SC_SelPic2.IsSplitterFixed = True
        Me._SC_SelPic2.Location = New System.Drawing.Point(0, 0)
        Me._SC_SelPic2.Name = "_SC_SelPic2"
        Me._SC_SelPic2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_SelPic2.Panel1
        '
        Me._SC_SelPic2.Panel1.Controls.Add(Me._LV_PicSel)
        '
        '_SC_SelPic2.Panel2
        '
        Me._SC_SelPic2.Panel2.Controls.Add(Me._B_Cnl_SelPic)
        Me._SC_SelPic2.Panel2.Controls.Add(Me._B_OK_SelPic)
        Me._SC_SelPic2.Size = New System.Drawing.Size(281, 487)
        Me._SC_SelPic2.SplitterDistance = 461
        Me._SC_SelPic2.SplitterWidth = 1
        Me._SC_SelPic2.TabIndex = 1
        '
        '_SC_Base
        '
        Me._SC_Base.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_Base.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me._SC_Base.IsSplitterFixed = True
        Me._SC_Base.Location = New System.Drawing.Point(0, 0)
        Me._SC_Base.Name = "_SC_Base"
        '
        '_SC_Base.Panel2
        '
        Me._SC_Base.Panel2.Controls.Add(Me._P_Pic)
        Me._SC_Base.Panel2.Controls.Add(Me._P_PicSel)
        Me._SC_Base.Size = New System.Drawing.Size(1044, 487)
        Me._SC_Base.SplitterDistance = 608
        Me._SC_Base.SplitterWidth = 1
        Me._SC_Base.TabIndex = 23
        '
        '_SC_Main
        '
        Me._SC_Main.BackColor = System.Drawing.Color.Silver
        Me._SC_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_Main.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me._SC_Main.IsSplitterFixed = True
        Me._SC_Main.Location = New System.Drawing.Point(0, 0)
        Me._SC_Main.Name = "_SC_Main"
        Me._SC_Main.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_Main.Panel1
        '
        Me._SC_Main.Panel1.Controls.Add(Me._SC_Base)
        '
        '_SC_Main.Panel2
        '
        Me._SC_Main.Panel2.BackColor = System.Drawing.Color.Gray
        Me._SC_Main.Panel2.Controls.Add(Me._B_StopMP3)
        Me._SC_Main.Panel2.Controls.Add(Me._TgrB_Graf)
        Me._SC_Main.Panel2.Controls.Add(Me._TgrB_Opt)
        Me._SC_Main.Panel2.Controls.Add(Me._TgrB_List)
        Me._SC_Main.Panel2.Controls.Add(Me._TgrB_Cal)
        Me._SC_Main.Panel2.Controls.Add(Me._B_2Pain)
        Me._SC_Main.Panel2.Controls.Add(Me._B_Min)
        Me._SC_Main.Panel2.Controls.Add(Me._B_End)
        Me._SC_Main.Panel2MinSize = 20
        Me._SC_Main.Size = New System.Drawing.Size(1044, 508)
        Me._SC_Main.SplitterDistance = 487
        Me._SC_Main.SplitterWidth = 1
        Me._SC_Main.TabIndex = 24
        '
        '_TgrB_Graf
        '
        Me._TgrB_Graf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TgrB_Graf.Appearance = System.Windows.Forms.Appearance.Button
        Me._TgrB_Graf.BackColor = System.Drawing.SystemColors.Control
        Me._TgrB_Graf.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TgrB_Graf.ForeColor = System.Drawing.Color.Blue
        Me._TgrB_Graf.Location = New System.Drawing.Point(553, 3)
        Me._TgrB_Graf.Name = "_TgrB_Graf"
        Me._TgrB_Graf.Size = New System.Drawing.Size(70, 20)
        Me._TgrB_Graf.TabIndex = 1
        Me._TgrB_Graf.Text = "円グラフ"
        Me._TgrB_Graf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._TgrB_Graf.UseVisualStyleBackColor = False
        '
        '_TgrB_Opt
        '
        Me._TgrB_Opt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TgrB_Opt.Appearance = System.Windows.Forms.Appearance.Button
        Me._TgrB_Opt.BackColor = System.Drawing.SystemColors.Control
        Me._TgrB_Opt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TgrB_Opt.ForeColor = System.Drawing.Color.Blue
        Me._TgrB_Opt.Location = New System.Drawing.Point(623, 3)
        Me._TgrB_Opt.Name = "_TgrB_Opt"
        Me._TgrB_Opt.Size = New System.Drawing.Size(70, 20)
        Me._TgrB_Opt.TabIndex = 2
        Me._TgrB_Opt.Text = "設定"
        Me._TgrB_Opt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._TgrB_Opt.UseVisualStyleBackColor = False
        '
        '_TgrB_List
        '
        Me._TgrB_List.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TgrB_List.Appearance = System.Windows.Forms.Appearance.Button
        Me._TgrB_List.BackColor = System.Drawing.SystemColors.Control
        Me._TgrB_List.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TgrB_List.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._TgrB_List.Location = New System.Drawing.Point(763, 3)
        Me._TgrB_List.Name = "_TgrB_List"
        Me._TgrB_List.Size = New System.Drawing.Size(70, 20)
        Me._TgrB_List.TabIndex = 4
        Me._TgrB_List.Text = "予定一覧"
        Me._TgrB_List.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._TgrB_List.UseVisualStyleBackColor = False
        '
        '_TgrB_Cal
        '
        Me._TgrB_Cal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TgrB_Cal.Appearance = System.Windows.Forms.Appearance.Button
        Me._TgrB_Cal.BackColor = System.Drawing.SystemColors.Control
        Me._TgrB_Cal.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TgrB_Cal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._TgrB_Cal.Location = New System.Drawing.Point(693, 3)
        Me._TgrB_Cal.Name = "_TgrB_Cal"
        Me._TgrB_Cal.Size = New System.Drawing.Size(70, 20)
        Me._TgrB_Cal.TabIndex = 3
        Me._TgrB_Cal.Text = "カレンダー"
        Me._TgrB_Cal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._TgrB_Cal.UseVisualStyleBackColor = False
        '
        '_SFD
        '
        Me._SFD.FileName = "Capture.jpg"
        '
        '_Status
        '
        Me._Status.BackColor = System.Drawing.Color.Silver
        Me._Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Sts, Me._Sts2})
        Me._Status.Location = New System.Drawing.Point(0, 508)
        Me._Status.Name = "_Status"
        Me._Status.Size = New System.Drawing.Size(1044, 22)
        Me._Status.SizingGrip = False
        Me._Status.TabIndex = 20
        '
        '_Sts
        '
        Me._Sts.AutoSize = False
        Me._Sts.BackColor = System.Drawing.Color.Silver
        Me._Sts.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._Sts.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me._Sts.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Sts.ForeColor = System.Drawing.Color.Blue
        Me._Sts.Name = "_Sts"
        Me._Sts.Size = New System.Drawing.Size(400, 17)
        Me._Sts.Text = "状況"
        Me._Sts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Sts2
        '
        Me._Sts2.AutoSize = False
        Me._Sts2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._Sts2.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me._Sts2.Name = "_Sts2"
        Me._Sts2.Size = New System.Drawing.Size(629, 17)
        Me._Sts2.Spring = True
        Me._Sts2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Time_2Tray
        '
        Me._Time_2Tray.Enabled = True
        Me._Time_2Tray.Interval = 30000
        '
        '_Time_AlmStop
        '
        Me._Time_AlmStop.Enabled = True
        Me._Time_AlmStop.Interval = 180000
        '
        '_Time_MP3Kick
        '
        Me._Time_MP3Kick.Enabled = True
        '
        '_Time_MP3Stop
        '
        Me._Time_MP3Stop.Enabled = True
        Me._Time_MP3Stop.Interval = 180000
        '
        '_Time_Ope
        '
        Me._Time_Ope.Enabled = True
        Me._Time_Ope.Interval = 200
        Me._Time_Ope.SynchronizingObject = Me
        '
        '_TT_Base
        '
        Me._TT_Base.AutomaticDelay = 0
        Me._TT_Base.AutoPopDelay = 30000
        Me._TT_Base.InitialDelay = 0
        Me._TT_Base.ReshowDelay = 0
        Me._TT_Base.ShowAlways = True
        Me._TT_Base.UseAnimation = False
        Me._TT_Base.UseFading = False
        '
        'Form_Base
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1044, 530)
        Me.ControlBox = False
        Me.Controls.Add(Me._SC_Main)
        Me.Controls.Add(Me._Status)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form_Base"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OzScheduler"
        Me._CMS_NI.ResumeLayout(False)
        Me._CMS_View.ResumeLayout(False)
        CType(Me._PB_Pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me._P_Pic.ResumeLayout(False)
        Me._P_PicSel.ResumeLayout(False)
        Me._SC_SelPicBase.Panel1.ResumeLayout(False)
        Me._SC_SelPicBase.Panel2.ResumeLayout(False)
        Me._SC_SelPicBase.ResumeLayout(False)
        Me._SC_SelPic2.Panel1.ResumeLayout(False)
        Me._SC_SelPic2.Panel2.ResumeLayout(False)
        Me._SC_SelPic2.ResumeLayout(False)
        Me._SC_Base.Panel2.ResumeLayout(False)
        Me._SC_Base.ResumeLayout(False)
        Me._SC_Main.Panel1.ResumeLayout(False)
        Me._SC_Main.Panel2.ResumeLayout(False)
        Me._SC_Main.ResumeLayout(False)
        Me._Status.ResumeLayout(False)
        Me._Status.PerformLayout()
        CType(Me._Time_Ope, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
