<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Sub_Text
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents _L_Sub As System.Windows.Forms.Label
    Friend WithEvents _TB_Sub As System.Windows.Forms.TextBox
    Friend WithEvents _TT09 As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Sub_Text))
        Me._L_Sub = New System.Windows.Forms.Label()
        Me._TB_Sub = New System.Windows.Forms.TextBox()
        Me._TT09 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        '_L_Sub
        '
        Me._L_Sub.AutoSize = True
        Me._L_Sub.Location = New System.Drawing.Point(0, 4)
        Me._L_Sub.Name = "_L_Sub"
        Me._L_Sub.Size = New System.Drawing.Size(0, 12)
        Me._L_Sub.TabIndex = 1
        '
        '_TB_Sub
        '
        Me._TB_Sub.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Sub.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Sub.Location = New System.Drawing.Point(27, 0)
        Me._TB_Sub.Name = "_TB_Sub"
        Me._TB_Sub.Size = New System.Drawing.Size(200, 23)
        Me._TB_Sub.TabIndex = 0
        Me._TB_Sub.Text = "text"
        Me._TB_Sub.WordWrap = False
        '
        'Form_Sub_Text
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(220, 21)
        Me.ControlBox = False
        Me.Controls.Add(Me._L_Sub)
        Me.Controls.Add(Me._TB_Sub)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Sub_Text"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
