Partial Class Form_Graf
    Inherits System.Windows.Forms.Form

    Friend WithEvents _TglB_15 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_16 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_17 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_18 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_19 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_20 As System.Windows.Forms.RadioButton
    Friend WithEvents _TglB_Chase As System.Windows.Forms.CheckBox
    Friend WithEvents _TglB_SftNxt As System.Windows.Forms.CheckBox
    Friend WithEvents _TglB_SftPrv As System.Windows.Forms.CheckBox
    Friend WithEvents _Tim_Hov As System.Windows.Forms.Timer
    Friend WithEvents _TT_Graf As System.Windows.Forms.ToolTip
    Friend WithEvents _UD_EndTime As OzUD.OzUD
    Friend WithEvents _UD_Preset As OzUD.OzUD
    Friend WithEvents _UD_Resume As OzUD.OzUD
    Friend WithEvents _UD_StartTime As OzUD.OzUD
End Class
