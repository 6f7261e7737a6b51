<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Srch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Srch))
        Me._B_Close = New System.Windows.Forms.Button()
        Me._B_Prt = New System.Windows.Forms.Button()
        Me._B_SchStr = New System.Windows.Forms.Button()
        Me._CbB_Item = New System.Windows.Forms.ComboBox()
        Me._CH1 = New System.Windows.Forms.ColumnHeader()
        Me._CH2 = New System.Windows.Forms.ColumnHeader()
        Me._CH3 = New System.Windows.Forms.ColumnHeader()
        Me._CH4 = New System.Windows.Forms.ColumnHeader()
        Me._CkB_Bit = New System.Windows.Forms.CheckBox()
        Me._CkB_Item = New System.Windows.Forms.CheckBox()
        Me._CkB_woCmt = New System.Windows.Forms.CheckBox()
        Me._L01 = New System.Windows.Forms.Label()
        Me._LV = New System.Windows.Forms.ListView()
        Me._P = New System.Windows.Forms.Panel()
        Me._UD_End = New OzUD.OzUD()
        Me._UD_Start = New OzUD.OzUD()
        Me._T_SchWd = New System.Windows.Forms.TextBox()
        Me._Sts = New System.Windows.Forms.ToolStripStatusLabel()
        Me._Sts05 = New System.Windows.Forms.StatusStrip()
        Me._TT05 = New System.Windows.Forms.ToolTip(Me.components)
        Me._P.SuspendLayout()
        Me._Sts05.SuspendLayout()
        Me.SuspendLayout()
        '
        '_B_Close
        '
        Me._B_Close.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me._B_Close.AutoSize = True
        Me._B_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._B_Close.Location = New System.Drawing.Point(374, 6)
        Me._B_Close.Name = "_B_Close"
        Me._B_Close.Size = New System.Drawing.Size(67, 22)
        Me._B_Close.TabIndex = 12
        Me._B_Close.Text = "閉じる"
        Me._B_Close.UseVisualStyleBackColor = True
        '
        '_B_Prt
        '
        Me._B_Prt.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me._B_Prt.AutoSize = True
        Me._B_Prt.Enabled = False
        Me._B_Prt.Location = New System.Drawing.Point(311, 6)
        Me._B_Prt.Name = "_B_Prt"
        Me._B_Prt.Size = New System.Drawing.Size(63, 22)
        Me._B_Prt.TabIndex = 11
        Me._B_Prt.Text = "印刷"
        Me._TT05.SetToolTip(Me._B_Prt, "印刷の前に必ず一度検索して下さい")
        Me._B_Prt.UseVisualStyleBackColor = True
        '
        '_B_SchStr
        '
        Me._B_SchStr.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me._B_SchStr.AutoSize = True
        Me._B_SchStr.Location = New System.Drawing.Point(248, 6)
        Me._B_SchStr.Name = "_B_SchStr"
        Me._B_SchStr.Size = New System.Drawing.Size(63, 22)
        Me._B_SchStr.TabIndex = 10
        Me._B_SchStr.Text = "検索開始"
        Me._B_SchStr.UseVisualStyleBackColor = True
        '
        '_CbB_Item
        '
        Me._CbB_Item.Enabled = False
        Me._CbB_Item.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Me._CbB_Item.FormattingEnabled = True
        Me._CbB_Item.Location = New System.Drawing.Point(93, 59)
        Me._CbB_Item.Name = "_CbB_Item"
        Me._CbB_Item.Size = New System.Drawing.Size(127, 21)
        Me._CbB_Item.TabIndex = 5
        Me._TT05.SetToolTip(Me._CbB_Item, "アイテム一覧")
        '
        '_CH1
        '
        Me._CH1.Text = "日付"
        Me._CH1.Width = 140
        '
        '_CH2
        '
        Me._CH2.Text = "開始"
        Me._CH2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_CH3
        '
        Me._CH3.Text = "終了"
        Me._CH3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_CH4
        '
        Me._CH4.Text = "コメント"
        Me._CH4.Width = 180
        '
        '_CkB_Bit
        '
        Me._CkB_Bit.AutoSize = True
        Me._CkB_Bit.Location = New System.Drawing.Point(8, 37)
        Me._CkB_Bit.Name = "_CkB_Bit"
        Me._CkB_Bit.Size = New System.Drawing.Size(72, 16)
        Me._CkB_Bit.TabIndex = 1
        Me._CkB_Bit.Text = "期間指定"
        Me._CkB_Bit.UseVisualStyleBackColor = True
        '
        '_CkB_Item
        '
        Me._CkB_Item.AutoSize = True
        Me._CkB_Item.Location = New System.Drawing.Point(8, 61)
        Me._CkB_Item.Name = "_CkB_Item"
        Me._CkB_Item.Size = New System.Drawing.Size(85, 16)
        Me._CkB_Item.TabIndex = 4
        Me._CkB_Item.Text = "アイテム指定"
        Me._CkB_Item.UseVisualStyleBackColor = True
        '
        '_CkB_woCmt
        '
        Me._CkB_woCmt.AutoSize = True
        Me._CkB_woCmt.Enabled = False
        Me._CkB_woCmt.Location = New System.Drawing.Point(230, 62)
        Me._CkB_woCmt.Name = "_CkB_woCmt"
        Me._CkB_woCmt.Size = New System.Drawing.Size(90, 16)
        Me._CkB_woCmt.TabIndex = 6
        Me._CkB_woCmt.Text = "コメント無し可"
        Me._CkB_woCmt.UseVisualStyleBackColor = True
        '
        '_L01
        '
        Me._L01.AutoSize = True
        Me._L01.Location = New System.Drawing.Point(208, 39)
        Me._L01.Name = "_L01"
        Me._L01.Size = New System.Drawing.Size(17, 12)
        Me._L01.TabIndex = 2
        Me._L01.Text = "～"
        '
        '_LV
        '
        Me._LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._CH1, Me._CH2, Me._CH3, Me._CH4})
        Me._LV.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LV.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Me._LV.FullRowSelect = True
        Me._LV.GridLines = True
        Me._LV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me._LV.Location = New System.Drawing.Point(0, 84)
        Me._LV.MultiSelect = False
        Me._LV.Name = "_LV"
        Me._LV.Size = New System.Drawing.Size(448, 260)
        Me._LV.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me._LV.TabIndex = 20
        Me._LV.UseCompatibleStateImageBehavior = False
        Me._LV.View = System.Windows.Forms.View.Details
        '
        '_P
        '
        Me._P.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._P.Controls.Add(Me._CkB_woCmt)
        Me._P.Controls.Add(Me._CbB_Item)
        Me._P.Controls.Add(Me._CkB_Item)
        Me._P.Controls.Add(Me._L01)
        Me._P.Controls.Add(Me._CkB_Bit)
        Me._P.Controls.Add(Me._UD_End)
        Me._P.Controls.Add(Me._UD_Start)
        Me._P.Controls.Add(Me._B_Prt)
        Me._P.Controls.Add(Me._B_Close)
        Me._P.Controls.Add(Me._B_SchStr)
        Me._P.Controls.Add(Me._T_SchWd)
        Me._P.Dock = System.Windows.Forms.DockStyle.Top
        Me._P.Location = New System.Drawing.Point(0, 0)
        Me._P.Name = "_P"
        Me._P.Size = New System.Drawing.Size(448, 84)
        Me._P.TabIndex = 0
        '
        '_UD_End
        '
        Me._UD_End.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_End.AllowKeyInput = True
        Me._UD_End.AutoIncrement = True
        Me._UD_End.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._UD_End.BackColor = System.Drawing.SystemColors.Window
        Me._UD_End.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._UD_End.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Default
        Me._UD_End.DecimalPlaces = 0
        Me._UD_End.Enabled = False
        Me._UD_End.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Me._UD_End.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_End.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_End.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_End.InputType = OzUD.OzUD.EnumInputType.Date
        Me._UD_End.InsertMode = False
        Me._UD_End.IntDate = 20201228
        Me._UD_End.IntTime = 100736
        Me._UD_End.Location = New System.Drawing.Point(225, 32)
        Me._UD_End.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_End.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_End.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me._UD_End.Name = "_UD_End"
        Me._UD_End.PaddingZeroLength = 0
        Me._UD_End.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_End.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_End.Size = New System.Drawing.Size(128, 27)
        Me._UD_End.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_End.TabIndex = 3
        Me._UD_End.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_End.ThousandsSeparator = False
        Me._UD_End.Value = New Decimal(New Integer() {1996907648, 4703, 0, 393216})
        Me._UD_End.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.Default
        '
        '_UD_Start
        '
        Me._UD_Start.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Start.AllowKeyInput = True
        Me._UD_Start.AutoIncrement = True
        Me._UD_Start.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._UD_Start.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Start.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._UD_Start.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.Default
        Me._UD_Start.DecimalPlaces = 0
        Me._UD_Start.Enabled = False
        Me._UD_Start.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Me._UD_Start.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Start.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Start.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Start.InputType = OzUD.OzUD.EnumInputType.Date
        Me._UD_Start.InsertMode = False
        Me._UD_Start.IntDate = 20201228
        Me._UD_Start.IntTime = 100826
        Me._UD_Start.Location = New System.Drawing.Point(80, 32)
        Me._UD_Start.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Start.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_Start.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me._UD_Start.Name = "_UD_Start"
        Me._UD_Start.PaddingZeroLength = 0
        Me._UD_Start.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Start.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Start.Size = New System.Drawing.Size(128, 27)
        Me._UD_Start.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Start.TabIndex = 4
        Me._UD_Start.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Start.ThousandsSeparator = False
        Me._UD_Start.Value = New Decimal(New Integer() {1996907738, 4703, 0, 393216})
        Me._UD_Start.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.Default
        '
        '_T_SchWd
        '
        Me._T_SchWd.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me._T_SchWd.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Me._T_SchWd.ImeMode = System.Windows.Forms.ImeMode.On
        Me._T_SchWd.Location = New System.Drawing.Point(3, 3)
        Me._T_SchWd.Name = "_T_SchWd"
        Me._T_SchWd.Size = New System.Drawing.Size(239, 26)
        Me._T_SchWd.TabIndex = 0
        Me._TT05.SetToolTip(Me._T_SchWd, "コメント/メモ 検索文字列")
        '
        '_Sts
        '
        Me._Sts.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._Sts.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me._Sts.Name = "_Sts"
        Me._Sts.Size = New System.Drawing.Size(433, 17)
        Me._Sts.Spring = True
        Me._Sts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Sts05
        '
        Me._Sts05.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Sts})
        Me._Sts05.Location = New System.Drawing.Point(0, 344)
        Me._Sts05.Name = "_Sts05"
        Me._Sts05.Size = New System.Drawing.Size(448, 22)
        Me._Sts05.TabIndex = 2
        Me._Sts05.Text = "StatusStrip1"
        '
        'Form_Srch
        '
        Me.AcceptButton = Me._B_SchStr
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me._B_Close
        Me.ClientSize = New System.Drawing.Size(448, 366)
        Me.ControlBox = False
        Me.Controls.Add(Me._LV)
        Me.Controls.Add(Me._P)
        Me.Controls.Add(Me._Sts05)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "Form_Srch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "検索"
        Me.TopMost = True
        Me._P.ResumeLayout(False)
        Me._P.PerformLayout()
        Me._Sts05.ResumeLayout(False)
        Me._Sts05.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents _B_Close As System.Windows.Forms.Button
    Friend WithEvents _B_Prt As System.Windows.Forms.Button
    Friend WithEvents _B_SchStr As System.Windows.Forms.Button
    Friend WithEvents _CbB_Item As System.Windows.Forms.ComboBox
    Friend WithEvents _CH1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CkB_Bit As System.Windows.Forms.CheckBox
    Friend WithEvents _CkB_Item As System.Windows.Forms.CheckBox
    Friend WithEvents _CkB_woCmt As System.Windows.Forms.CheckBox
    Friend WithEvents _L01 As System.Windows.Forms.Label
    Friend WithEvents _LV As System.Windows.Forms.ListView
    Friend WithEvents _P As System.Windows.Forms.Panel
    Friend WithEvents _Sts As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _Sts05 As System.Windows.Forms.StatusStrip
    Friend WithEvents _T_SchWd As System.Windows.Forms.TextBox
    Friend WithEvents _UD_End As OzUD.OzUD
    Friend WithEvents _UD_Start As OzUD.OzUD
    Friend WithEvents _TT05 As System.Windows.Forms.ToolTip
End Class
