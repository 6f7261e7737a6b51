<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Tmplt
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents _LB As System.Windows.Forms.ListBox

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Tmplt))
        Me._LB = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        '_LB
        '
        Me._LB.BackColor = System.Drawing.Color.White
        Me._LB.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LB.FormattingEnabled = True
        Me._LB.IntegralHeight = False
        Me._LB.ItemHeight = 12
        Me._LB.Location = New System.Drawing.Point(0, 0)
        Me._LB.Name = "_LB"
        Me._LB.Size = New System.Drawing.Size(224, 152)
        Me._LB.TabIndex = 1
        '
        'Form_Tmplt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me._LB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Tmplt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "テンプレート選択"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
