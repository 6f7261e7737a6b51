<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Sub_Bool
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents _ChkB_Sub As System.Windows.Forms.CheckBox
    Friend WithEvents _TT09 As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Sub_Bool))
        Me._ChkB_Sub = New System.Windows.Forms.CheckBox()
        Me._TT09 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        '_ChkB_Sub
        '
        Me._ChkB_Sub.AutoSize = True
        Me._ChkB_Sub.Location = New System.Drawing.Point(0, 0)
        Me._ChkB_Sub.Name = "_ChkB_Sub"
        Me._ChkB_Sub.Size = New System.Drawing.Size(15, 14)
        Me._ChkB_Sub.TabIndex = 0
        Me._ChkB_Sub.UseVisualStyleBackColor = True
        '
        'Form_Sub_Bool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(140, 19)
        Me.ControlBox = False
        Me.Controls.Add(Me._ChkB_Sub)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Sub_Bool"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
