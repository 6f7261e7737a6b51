Partial Class Form_Graf
    Inherits System.Windows.Forms.Form

    Friend WithEvents _Sep_02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_03 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_04 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_05 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_06 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_07 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_08 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_09 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Sep_17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _TB_Comment As System.Windows.Forms.TextBox
    Friend WithEvents _TglB_01 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_02 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_03 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_04 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_05 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_06 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_07 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_08 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_09 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_10 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_11 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_12 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_13 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_14 As System.Windows.Forms.RadioButton
End Class
