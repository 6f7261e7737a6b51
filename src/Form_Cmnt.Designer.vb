<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Cmnt
  Inherits System.Windows.Forms.Form

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then components.Dispose()
    MyBase.Dispose(disposing)
  End Sub

  'Windows フォーム デザイナで必要です。
  Private components As System.ComponentModel.IContainer

  Friend WithEvents _T_Cmt As System.Windows.Forms.TextBox
  Friend WithEvents _TT09 As System.Windows.Forms.ToolTip

  '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Cmnt))
    Me._T_Cmt = New System.Windows.Forms.TextBox
    Me._TT09 = New System.Windows.Forms.ToolTip(Me.components)
    Me.SuspendLayout()
    '
    '_T_Cmt
    '
    Me._T_Cmt.Dock = System.Windows.Forms.DockStyle.Fill
    Me._T_Cmt.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._T_Cmt.ImeMode = System.Windows.Forms.ImeMode.[On]
    Me._T_Cmt.Location = New System.Drawing.Point(0, 0)
    Me._T_Cmt.Multiline = True
    Me._T_Cmt.Name = "_T_Cmt"
    Me._T_Cmt.Size = New System.Drawing.Size(140, 19)
    Me._T_Cmt.TabIndex = 0
    Me._TT09.SetToolTip(Me._T_Cmt, "Enterで閉じます")
    Me._T_Cmt.WordWrap = False
    '
    'Form_Cmnt
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(140, 19)
    Me.ControlBox = False
    Me.Controls.Add(Me._T_Cmt)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "Form_Cmnt"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
