<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Msg
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _L_Bln As System.Windows.Forms.Label
    Friend WithEvents _TT11 As System.Windows.Forms.ToolTip
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Msg))
        Me._L_Bln = New System.Windows.Forms.Label
        Me._TT11 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        '_L_Bln
        '
        Me._L_Bln.AutoSize = True
        Me._L_Bln.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._L_Bln.Dock = System.Windows.Forms.DockStyle.Fill
        Me._L_Bln.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_Bln.ForeColor = System.Drawing.Color.Red
        Me._L_Bln.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._L_Bln.Location = New System.Drawing.Point(0, 0)
        Me._L_Bln.Name = "_L_Bln"
        Me._L_Bln.Size = New System.Drawing.Size(18, 24)
        Me._L_Bln.TabIndex = 0
        Me._L_Bln.Text = " "
        Me._L_Bln.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._TT11.SetToolTip(Me._L_Bln, "クリックで閉じます")
        '
        'Form_Msg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(32, 31)
        Me.ControlBox = False
        Me.Controls.Add(Me._L_Bln)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Msg"
        Me.Opacity = 0.75
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
