<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Sub_Num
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
    Friend WithEvents _TT09 As System.Windows.Forms.ToolTip
    Friend WithEvents _UD_Sub As OzUD.OzUD

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Sub_Num))
        Me._L_Sub = New System.Windows.Forms.Label()
        Me._TT09 = New System.Windows.Forms.ToolTip(Me.components)
        Me._UD_Sub = New OzUD.OzUD()
        Me.SuspendLayout()
        '
        '_L_Sub
        '
        Me._L_Sub.AutoSize = True
        Me._L_Sub.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_Sub.Location = New System.Drawing.Point(0, 5)
        Me._L_Sub.Name = "_L_Sub"
        Me._L_Sub.Size = New System.Drawing.Size(0, 13)
        Me._L_Sub.TabIndex = 0
        '
        '_UD_Sub
        '
        Me._UD_Sub.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Sub.AllowKeyInput = True
        Me._UD_Sub.AutoIncrement = True
        Me._UD_Sub.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._UD_Sub.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Sub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Sub.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.LEFT
        Me._UD_Sub.DecimalPlaces = 0
        Me._UD_Sub.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._UD_Sub.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Sub.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Sub.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Sub.InputType = OzUD.OzUD.EnumInputType.NUMBER
        Me._UD_Sub.InsertMode = False
        Me._UD_Sub.IntDate = 0
        Me._UD_Sub.IntTime = 0
        Me._UD_Sub.Location = New System.Drawing.Point(20, 0)
        Me._UD_Sub.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Sub.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me._UD_Sub.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me._UD_Sub.Name = "_UD_Sub"
        Me._UD_Sub.PaddingZeroLength = 0
        Me._UD_Sub.Preset = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Sub.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Sub.Size = New System.Drawing.Size(100, 23)
        Me._UD_Sub.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Sub.TabIndex = 1
        Me._UD_Sub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._UD_Sub.ThousandsSeparator = False
        Me._UD_Sub.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_Sub.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.NONE
        '
        'Form_Sub_Num
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(120, 23)
        Me.ControlBox = False
        Me.Controls.Add(Me._UD_Sub)
        Me.Controls.Add(Me._L_Sub)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(300, 25)
        Me.Name = "Form_Sub_Num"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
