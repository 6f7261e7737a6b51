<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_List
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
    Friend WithEvents _CH1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd01 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd02 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd03 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd04 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd05 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd06 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd07 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd08 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd09 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Scd10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _LV_Memo As System.Windows.Forms.ListView
    Friend WithEvents _LV_Scd As System.Windows.Forms.ListView
    Friend WithEvents _SC_List As System.Windows.Forms.SplitContainer

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_List))
        Me._CH1 = New System.Windows.Forms.ColumnHeader
        Me._CH2 = New System.Windows.Forms.ColumnHeader
        Me._CH3 = New System.Windows.Forms.ColumnHeader
        Me._CH4 = New System.Windows.Forms.ColumnHeader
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
        Me._LV_Memo = New System.Windows.Forms.ListView
        Me._LV_Scd = New System.Windows.Forms.ListView
        Me._SC_List = New System.Windows.Forms.SplitContainer
        Me._SC_List.Panel1.SuspendLayout()
        Me._SC_List.Panel2.SuspendLayout()
        Me._SC_List.SuspendLayout()
        Me.SuspendLayout()
        '
        '_CH1
        '
        Me._CH1.Text = "メモ"
        Me._CH1.Width = 200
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
        Me._CH4.Text = "その他"
        Me._CH4.Width = 0
        '
        '_CH_Scd01
        '
        Me._CH_Scd01.Text = "開始"
        Me._CH_Scd01.Width = 0
        '
        '_CH_Scd02
        '
        Me._CH_Scd02.Text = "終了"
        Me._CH_Scd02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd02.Width = 30
        '
        '_CH_Scd03
        '
        Me._CH_Scd03.Text = "種別"
        Me._CH_Scd03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd03.Width = 30
        '
        '_CH_Scd04
        '
        Me._CH_Scd04.Text = "コメント"
        Me._CH_Scd04.Width = 30
        '
        '_CH_Scd05
        '
        Me._CH_Scd05.Text = "始動"
        Me._CH_Scd05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd05.Width = 0
        '
        '_CH_Scd06
        '
        Me._CH_Scd06.Text = ""
        Me._CH_Scd06.Width = 0
        '
        '_CH_Scd07
        '
        Me._CH_Scd07.Text = "終動"
        Me._CH_Scd07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd07.Width = 30
        '
        '_CH_Scd08
        '
        Me._CH_Scd08.Text = ""
        Me._CH_Scd08.Width = 30
        '
        '_CH_Scd09
        '
        Me._CH_Scd09.Text = "画像"
        Me._CH_Scd09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._CH_Scd09.Width = 30
        '
        '_CH_Scd10
        '
        Me._CH_Scd10.Text = "補助"
        '
        '_LV_Memo
        '
        Me._LV_Memo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._LV_Memo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._CH1, Me._CH2, Me._CH3, Me._CH4})
        Me._LV_Memo.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LV_Memo.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LV_Memo.FullRowSelect = True
        Me._LV_Memo.GridLines = True
        Me._LV_Memo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me._LV_Memo.HideSelection = False
        Me._LV_Memo.Location = New System.Drawing.Point(0, 0)
        Me._LV_Memo.MultiSelect = False
        Me._LV_Memo.Name = "_LV_Memo"
        Me._LV_Memo.Size = New System.Drawing.Size(419, 157)
        Me._LV_Memo.TabIndex = 0
        Me._LV_Memo.UseCompatibleStateImageBehavior = False
        Me._LV_Memo.View = System.Windows.Forms.View.Details
        '
        '_LV_Scd
        '
        Me._LV_Scd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LV_Scd.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._CH_Scd01, Me._CH_Scd02, Me._CH_Scd03, Me._CH_Scd04, Me._CH_Scd05, Me._CH_Scd06, Me._CH_Scd07, Me._CH_Scd08, Me._CH_Scd09, Me._CH_Scd10})
        Me._LV_Scd.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LV_Scd.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LV_Scd.FullRowSelect = True
        Me._LV_Scd.GridLines = True
        Me._LV_Scd.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me._LV_Scd.HideSelection = False
        Me._LV_Scd.Location = New System.Drawing.Point(0, 0)
        Me._LV_Scd.MultiSelect = False
        Me._LV_Scd.Name = "_LV_Scd"
        Me._LV_Scd.ShowItemToolTips = True
        Me._LV_Scd.Size = New System.Drawing.Size(419, 320)
        Me._LV_Scd.TabIndex = 2
        Me._LV_Scd.UseCompatibleStateImageBehavior = False
        Me._LV_Scd.View = System.Windows.Forms.View.Details
        '
        '_SC_List
        '
        Me._SC_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me._SC_List.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me._SC_List.IsSplitterFixed = True
        Me._SC_List.Location = New System.Drawing.Point(0, 0)
        Me._SC_List.Name = "_SC_List"
        Me._SC_List.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        '_SC_List.Panel1
        '
        Me._SC_List.Panel1.Controls.Add(Me._LV_Scd)
        '
        '_SC_List.Panel2
        '
        Me._SC_List.Panel2.Controls.Add(Me._LV_Memo)
        Me._SC_List.Size = New System.Drawing.Size(419, 478)
        Me._SC_List.SplitterDistance = 320
        Me._SC_List.SplitterWidth = 1
        Me._SC_List.TabIndex = 0
        '
        'Form_List
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(419, 478)
        Me.ControlBox = False
        Me.Controls.Add(Me._SC_List)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(330, 200)
        Me.Name = "Form_List"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "予定一覧"
        Me.TopMost = True
        Me._SC_List.Panel1.ResumeLayout(False)
        Me._SC_List.Panel2.ResumeLayout(False)
        Me._SC_List.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
