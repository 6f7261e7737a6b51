<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Down
  Inherits System.Windows.Forms.Form

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then components.Dispose()
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Windows フォーム デザイナーで必要です。
  Private components As System.ComponentModel.IContainer

  Friend WithEvents _B_Cnl As System.Windows.Forms.Button
  Friend WithEvents _B_OK As System.Windows.Forms.Button
  Friend WithEvents _L01 As System.Windows.Forms.Label
  Friend WithEvents _L_Warn As System.Windows.Forms.Label
  Friend WithEvents _TimeSD As System.Windows.Forms.Timer

  '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して変更できます。  
  'コード エディターを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Down))
    Me._B_Cnl = New System.Windows.Forms.Button
    Me._B_OK = New System.Windows.Forms.Button
    Me._L01 = New System.Windows.Forms.Label
    Me._L_Warn = New System.Windows.Forms.Label
    Me._TimeSD = New System.Windows.Forms.Timer(Me.components)
    Me.SuspendLayout()
    '
    '_B_Cnl
    '
    Me._B_Cnl.AccessibleRole = System.Windows.Forms.AccessibleRole.None
    Me._B_Cnl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me._B_Cnl.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me._B_Cnl.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._B_Cnl.ForeColor = System.Drawing.Color.Black
    Me._B_Cnl.Location = New System.Drawing.Point(231, 61)
    Me._B_Cnl.Name = "_B_Cnl"
    Me._B_Cnl.Size = New System.Drawing.Size(60, 24)
    Me._B_Cnl.TabIndex = 25
    Me._B_Cnl.TabStop = False
    Me._B_Cnl.Text = "Cancel"
    Me._B_Cnl.UseVisualStyleBackColor = True
    '
    '_B_OK
    '
    Me._B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me._B_OK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._B_OK.ForeColor = System.Drawing.Color.Red
    Me._B_OK.Location = New System.Drawing.Point(145, 62)
    Me._B_OK.Name = "_B_OK"
    Me._B_OK.Size = New System.Drawing.Size(80, 24)
    Me._B_OK.TabIndex = 24
    Me._B_OK.Text = "OK"
    Me._B_OK.UseVisualStyleBackColor = True
    '
    '_L01
    '
    Me._L01.AutoSize = True
    Me._L01.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._L01.Location = New System.Drawing.Point(50, 35)
    Me._L01.Name = "_L01"
    Me._L01.Size = New System.Drawing.Size(151, 21)
    Me._L01.TabIndex = 27
    Me._L01.Text = "(OKで即時実行)"
    '
    '_L_Warn
    '
    Me._L_Warn.AutoSize = True
    Me._L_Warn.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._L_Warn.Location = New System.Drawing.Point(12, 9)
    Me._L_Warn.Name = "_L_Warn"
    Me._L_Warn.Size = New System.Drawing.Size(234, 21)
    Me._L_Warn.TabIndex = 26
    Me._L_Warn.Text = "後0秒でシャットダウンします"
    '
    '_TimeSD
    '
    Me._TimeSD.Interval = 1000
    '
    'Form_Down
    '
    Me.AcceptButton = Me._B_OK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me._B_Cnl
    Me.ClientSize = New System.Drawing.Size(292, 87)
    Me.ControlBox = False
    Me.Controls.Add(Me._L01)
    Me.Controls.Add(Me._L_Warn)
    Me.Controls.Add(Me._B_Cnl)
    Me.Controls.Add(Me._B_OK)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Form_Down"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "カウントダウン"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
