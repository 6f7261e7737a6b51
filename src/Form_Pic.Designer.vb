<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Pic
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Pic))
        Me._B_Close = New System.Windows.Forms.Button
        Me._B_Nxt = New System.Windows.Forms.Button
        Me._B_Prv = New System.Windows.Forms.Button
        Me._CMS_View = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._MI_Open = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_3 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_RotR = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_RotL = New System.Windows.Forms.ToolStripMenuItem
        Me._MI_RotNon = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_1 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Del = New System.Windows.Forms.ToolStripMenuItem
        Me._Sep_2 = New System.Windows.Forms.ToolStripSeparator
        Me._MI_Close = New System.Windows.Forms.ToolStripMenuItem
        Me._PB = New OzPB
        Me._TT03 = New System.Windows.Forms.ToolTip(Me.components)
        Me._CMS_View.SuspendLayout()
        CType(Me._PB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_B_Close
        '
        Me._B_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Close.BackColor = System.Drawing.Color.LemonChiffon
        Me._B_Close.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._B_Close.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Close.Location = New System.Drawing.Point(7, 267)
        Me._B_Close.Name = "_B_Close"
        Me._B_Close.Size = New System.Drawing.Size(20, 20)
        Me._B_Close.TabIndex = 42
        Me._B_Close.TabStop = False
        Me._B_Close.Text = "X"
        Me._TT03.SetToolTip(Me._B_Close, "ビューアを閉じる")
        Me._B_Close.UseVisualStyleBackColor = False
        '
        '_B_Nxt
        '
        Me._B_Nxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Nxt.BackColor = System.Drawing.Color.LemonChiffon
        Me._B_Nxt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._B_Nxt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Nxt.Location = New System.Drawing.Point(51, 267)
        Me._B_Nxt.Name = "_B_Nxt"
        Me._B_Nxt.Size = New System.Drawing.Size(20, 20)
        Me._B_Nxt.TabIndex = 41
        Me._B_Nxt.TabStop = False
        Me._B_Nxt.Text = "→"
        Me._TT03.SetToolTip(Me._B_Nxt, "次の画像")
        Me._B_Nxt.UseVisualStyleBackColor = False
        Me._B_Nxt.Visible = False
        '
        '_B_Prv
        '
        Me._B_Prv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._B_Prv.BackColor = System.Drawing.Color.LemonChiffon
        Me._B_Prv.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._B_Prv.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Prv.Location = New System.Drawing.Point(29, 267)
        Me._B_Prv.Name = "_B_Prv"
        Me._B_Prv.Size = New System.Drawing.Size(20, 20)
        Me._B_Prv.TabIndex = 40
        Me._B_Prv.TabStop = False
        Me._B_Prv.Text = "←"
        Me._TT03.SetToolTip(Me._B_Prv, "前の画像")
        Me._B_Prv.UseVisualStyleBackColor = False
        Me._B_Prv.Visible = False
        '
        '_CMS_View
        '
        Me._CMS_View.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MI_Open, Me._Sep_3, Me._MI_RotR, Me._MI_RotL, Me._MI_RotNon, Me._Sep_1, Me._MI_Del, Me._Sep_2, Me._MI_Close})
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
        '_MI_Close
        '
        Me._MI_Close.Name = "_MI_Close"
        Me._MI_Close.Size = New System.Drawing.Size(140, 22)
        Me._MI_Close.Text = "ﾌﾟﾚﾋﾞｭｰ閉じる"
        '
        '_PB
        '
        Me._PB.AllowDrop = True
        Me._PB.BackColor = System.Drawing.Color.Transparent
        Me._PB.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._PB.Dock = System.Windows.Forms.DockStyle.Fill
        Me._PB.Location = New System.Drawing.Point(0, 0)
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
        Me._PB.OzAllowZip = True
        Me._PB.OzAlpha = 1.0!
        Me._PB.OzAspectRatio = 0.0!
        Me._PB.OzCommentColor = System.Drawing.Color.Black
        Me._PB.OzCommentFont = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._PB.OzCommentText = ""
        Me._PB.OzCurrentScale = 1.0!
        Me._PB.OzDisplayRectangle = New System.Drawing.Rectangle(0, 0, 100, 50)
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
        Me._PB.OzOuterFit = True
        Me._PB.OzRotateLeft = False
        Me._PB.OzRotateRight = False
        Me._PB.OzSelectedRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me._PB.OzSelectedRectangleColor = System.Drawing.Color.Yellow
        Me._PB.OzSelectedRectangleWidth = 1
        Me._PB.OzSelectMode = OzPB._EnumSelMode.None
        Me._PB.OzSrcBitmap = Nothing
        Me._PB.Size = New System.Drawing.Size(294, 294)
        Me._PB.TabIndex = 43
        Me._PB.TabStop = False
        '
        'Form_Pic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 294)
        Me.ContextMenuStrip = Me._CMS_View
        Me.ControlBox = False
        Me.Controls.Add(Me._B_Close)
        Me.Controls.Add(Me._B_Prv)
        Me.Controls.Add(Me._B_Nxt)
        Me.Controls.Add(Me._PB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "Form_Pic"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me._CMS_View.ResumeLayout(False)
        CType(Me._PB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _B_Close As System.Windows.Forms.Button
    Friend WithEvents _B_Nxt As System.Windows.Forms.Button
    Friend WithEvents _B_Prv As System.Windows.Forms.Button
    Friend WithEvents _CMS_View As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _MI_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RotL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RotNon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RotR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _PB As OzPB
    Friend WithEvents _Sep_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _TT03 As System.Windows.Forms.ToolTip
End Class
