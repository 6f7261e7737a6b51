' Declares the controls and a few private state fields of a Windows Forms options dialog, and
' holds no methods of its own. Option Strict Off allows late binding and implicit narrowing
' conversions anywhere in this file. The Imports let the control types from the OzTNLV, OzDGV,
' OzUD and OzSPI namespaces be named here without full qualification. Every control is a Friend
' WithEvents field, so event handlers bound with Handles clauses follow whatever object is
' currently stored in the field.
Option Strict Off
Imports OzTNLV
Imports OzDGV
Imports OzUD
Imports OzSPI
Partial Public Class Form_Opt
    Inherits System.Windows.Forms.Form

#Region "テーブルスキーマ定義"

#End Region

#Region "コンポーネント定義"

    'コンポーネント定義
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' With WithEvents, assigning a new object to the field detaches Handles-clause handlers from
    ''' the old object and attaches them to the new one. Assigning Nothing silences them. Friend
    ''' access lets any code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents _B_BCol_Cal As System.Windows.Forms.Button
    Friend WithEvents _B_Add_MTmp As System.Windows.Forms.Button
    Friend WithEvents _B_Add_STmp As System.Windows.Forms.Button
    Friend WithEvents _B_Add_TMst As System.Windows.Forms.Button
    Friend WithEvents _B_Clr_MTmp As System.Windows.Forms.Button
    Friend WithEvents _B_Clr_STmp As System.Windows.Forms.Button
    Friend WithEvents _B_DBPlace As System.Windows.Forms.Button
    Friend WithEvents _B_Del_MTmp As System.Windows.Forms.Button
    Friend WithEvents _B_Del_STmp As System.Windows.Forms.Button
    Friend WithEvents _B_Del_Task As System.Windows.Forms.Button
    Friend WithEvents _B_Del_TMst As System.Windows.Forms.Button
    Friend WithEvents _B_FCol_Cal As System.Windows.Forms.Button
    Friend WithEvents _B_Folder_Act_Task As System.Windows.Forms.Button
    Friend WithEvents _B_Mak_NextY As System.Windows.Forms.Button
    Friend WithEvents _B_MP3Folder As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_DftMemo As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_HoliD As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_Item As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_MTmp As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_SplD As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_STmp As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_Task As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_TMst As System.Windows.Forms.Button
    ''' <summary>
    ''' ComboBoxEx is not namespace-qualified, so it must resolve through one of the imported
    ''' namespaces. Removing or reordering those Imports can therefore break or change this
    ''' declaration.
    ''' </summary>
    Friend WithEvents _CbBx_Act_Task As ComboBoxEx
    Friend WithEvents _CbBx_BgnAct_STmp As ComboBoxEx
    Friend WithEvents _CbBx_EndAct_STmp As ComboBoxEx
    ''' <summary>
    ''' These two are plain ComboBox controls, declared with a different type from the ComboBoxEx
    ''' fields just above. Code that works on all five combo boxes cannot assume they share one
    ''' declared type.
    ''' </summary>
    Friend WithEvents _CbBx_Item_STmp As System.Windows.Forms.ComboBox
    Friend WithEvents _CbBx_TMst As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The thirty-one numbered checkboxes are independent of each other. Unlike radio buttons, any
    ''' combination of them may be checked at once, including none or all.
    ''' </summary>
    Friend WithEvents _ChkB_01_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_02_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_03_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_04_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_05_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_06_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_07_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_08_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_09_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_10_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_11_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_12_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_13_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_14_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_15_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_16_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_17_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_18_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_19_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_20_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_21_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_22_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_23_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_24_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_25_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_26_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_27_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_28_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_29_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_30_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_31_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_AutoShift As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BackFromTray As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The seven weekday-suffixed checkboxes are also independent, so reading them can yield any
    ''' subset from empty to all seven.
    ''' </summary>
    Friend WithEvents _ChkB_BaseWeekday_Task_Fri As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BaseWeekday_Task_Mon As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BaseWeekday_Task_Sat As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BaseWeekday_Task_Sun As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BaseWeekday_Task_Thu As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BaseWeekday_Task_Tue As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_BaseWeekday_Task_Wed As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_CommentRead As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Dft_TMst As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Enable_Day_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Enable_DoW_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Enable_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_ExcClk As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_FrcDft As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Holiday_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_ItemIcon As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_ItemRead As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_JCal As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_JHdr As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_LastDay_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_NoAsk As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_NoticeTime As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_OutSQL As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_RPain As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_SunStr As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_TrayStart As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Both the W-numbered and the Y-numbered checkbox sets are ordinary independent checkboxes, so
    ''' zero or several of them may be checked together.
    ''' </summary>
    Friend WithEvents _ChkB_W1_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_W2_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_W3_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_W4_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_W5_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_WallPaper As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Weekday_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_WithCal As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_1_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_2_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_3_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_4_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_5_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_6_Task As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Y_7_Task As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ColumnHeader only shows when its owning ListView uses the Details view. Its Width is in
    ''' pixels, and a width of zero hides the column while it still holds subitem data.
    ''' </summary>
    Friend WithEvents _CH_Memo1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Memo2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _CH_Memo3 As System.Windows.Forms.ColumnHeader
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
    ''' <summary>
    ''' The ColorDialog, FolderBrowserDialog and OpenFileDialog instances are kept as fields, so
    ''' they remember their last Color, SelectedPath or FileName between calls to ShowDialog.
    ''' Callers should check for a DialogResult of OK before reading those values, since Cancel
    ''' leaves the previous value in place.
    ''' </summary>
    Friend WithEvents _ColDlg As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' This type is written with its namespace as OzDGV.OzDGV, because the namespace and the type
    ''' share the same name.
    ''' </summary>
    Friend WithEvents _DGV_Item As OzDGV.OzDGV
    Friend WithEvents _FBDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _GB_1P As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_2P As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_2P_1 As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_2P_2 As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_Adjust As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_BaseWeekday As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_Cal As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_Date_Lim_Task As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_Date_Task As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_DropPic As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_MP3 As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_Pain As System.Windows.Forms.GroupBox
    Friend WithEvents _GB_Start As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With no selection, ListBox.SelectedIndex is -1, and the SelectedItems collection of a
    ''' ListView is empty. Handlers that act on the current entry have to handle both of these cases
    ''' before indexing.
    ''' </summary>
    Friend WithEvents _LB_Task_Set As System.Windows.Forms.ListBox
    Friend WithEvents _LV_MTmp As System.Windows.Forms.ListView
    Friend WithEvents _LV_STmp As System.Windows.Forms.ListView
    Friend WithEvents _L_01 As System.Windows.Forms.Label
    Friend WithEvents _L_02 As System.Windows.Forms.Label
    Friend WithEvents _L_03 As System.Windows.Forms.Label
    Friend WithEvents _L_05 As System.Windows.Forms.Label
    Friend WithEvents _L_06 As System.Windows.Forms.Label
    Friend WithEvents _L_07 As System.Windows.Forms.Label
    Friend WithEvents _L_08 As System.Windows.Forms.Label
    Friend WithEvents _L_09 As System.Windows.Forms.Label
    Friend WithEvents _L_10 As System.Windows.Forms.Label
    Friend WithEvents _L_11 As System.Windows.Forms.Label
    Friend WithEvents _L_12 As System.Windows.Forms.Label
    Friend WithEvents _L_13 As System.Windows.Forms.Label
    Friend WithEvents _L_14 As System.Windows.Forms.Label
    Friend WithEvents _L_15 As System.Windows.Forms.Label
    Friend WithEvents _L_16 As System.Windows.Forms.Label
    Friend WithEvents _L_17 As System.Windows.Forms.Label
    Friend WithEvents _L_18 As System.Windows.Forms.Label
    Friend WithEvents _L_19 As System.Windows.Forms.Label
    Friend WithEvents _L_20 As System.Windows.Forms.Label
    Friend WithEvents _L_21 As System.Windows.Forms.Label
    Friend WithEvents _L_22 As System.Windows.Forms.Label
    Friend WithEvents _L_23 As System.Windows.Forms.Label
    Friend WithEvents _L_24 As System.Windows.Forms.Label
    Friend WithEvents _L_25 As System.Windows.Forms.Label
    Friend WithEvents _L_26 As System.Windows.Forms.Label
    Friend WithEvents _L_27 As System.Windows.Forms.Label
    Friend WithEvents _L_28 As System.Windows.Forms.Label
    Friend WithEvents _L_29 As System.Windows.Forms.Label
    Friend WithEvents _L_30 As System.Windows.Forms.Label
    Friend WithEvents _L_31 As System.Windows.Forms.Label
    Friend WithEvents _L_32 As System.Windows.Forms.Label
    Friend WithEvents _L_33 As System.Windows.Forms.Label
    Friend WithEvents _L_34 As System.Windows.Forms.Label
    Friend WithEvents _L_DB7 As System.Windows.Forms.Label
    Friend WithEvents _L_DBVer As System.Windows.Forms.Label
    Friend WithEvents _L_Done As System.Windows.Forms.Label
    Friend WithEvents _OF_Dlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _P_Week_Task As System.Windows.Forms.Panel
    ''' <summary>
    ''' Radio buttons with AutoCheck on that share one parent container are mutually exclusive, so
    ''' checking one of these two unchecks the other. This holds only while both sit in the same
    ''' container.
    ''' </summary>
    Friend WithEvents _RB_1P As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_2P As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A TabPage shows only after it has been added to a TabControl's TabPages collection. Holding
    ''' a page in a field does not by itself make it visible.
    ''' </summary>
    Friend WithEvents _TP_SplD As System.Windows.Forms.TabPage
    Friend WithEvents _TP_STmp As System.Windows.Forms.TabPage
    Friend WithEvents _TP_Task As System.Windows.Forms.TabPage
    Friend WithEvents _TP_Tmplt As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The ToolTip is a Component rather than a Control. Its text is attached to each control with
    ''' SetToolTip rather than set on the control, and it is released through the components
    ''' container.
    ''' </summary>
    Friend WithEvents _TT_Opt As System.Windows.Forms.ToolTip
    Friend WithEvents _UD_AlmTime As OzUD.OzUD
    Friend WithEvents _UD_Alpha As OzUD.OzUD
    Friend WithEvents _UD_CalOpa As OzUD.OzUD
    Friend WithEvents _UD_ChsTime As OzUD.OzUD
    Friend WithEvents _UD_EndTime_STmp As OzUD.OzUD
    Friend WithEvents _UD_MixTime As OzUD.OzUD
    Friend WithEvents _UD_Notice_STmp As OzUD.OzUD
    Friend WithEvents _UD_PlayTime As OzUD.OzUD
    Friend WithEvents _UD_Resume_STmp As OzUD.OzUD
    Friend WithEvents _UD_Resume_Task As OzUD.OzUD
    Friend WithEvents _UD_StartTime_STmp As OzUD.OzUD
    Friend WithEvents _UD_ST_Task As OzUD.OzUD
    Friend WithEvents _UD_VoiceVol As OzUD.OzUD
    Friend WithEvents _B_Clr_TMst As System.Windows.Forms.Button
    Friend WithEvents _TP_ReadMe As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A SplitContainer has two panels split by a movable splitter. The RichTextBox, search TextBox
    ''' and buttons below live inside whichever panel they were added to.
    ''' </summary>
    Friend WithEvents _SC_ReadMe As System.Windows.Forms.SplitContainer
    Friend WithEvents _RTB_ReadMe As System.Windows.Forms.RichTextBox
    Friend WithEvents _TB_Serch As System.Windows.Forms.TextBox
    Friend WithEvents _L_35 As System.Windows.Forms.Label
    Friend WithEvents _B_Serch_Prev As System.Windows.Forms.Button
    Friend WithEvents _B_Serch_Nxt As System.Windows.Forms.Button
    Friend WithEvents _UD_Vol As OzUD.OzUD
#End Region

#Region "コンポーネント関連"

#End Region

    ''' <summary>
    ''' These Booleans start as False on each new form instance. Because they are instance fields,
    ''' they keep their values across event handler calls until code changes them or the form object
    ''' is discarded.
    ''' </summary>
    Private _RBChk As Boolean
    Private _TMNop As Boolean
    Private _DropURL As Boolean
    Private _NoClr As Boolean
    ''' <summary>
    ''' These Integers start at 0 on each new form instance. Zero is also a valid character position
    ''' or index in text and list controls, so 0 alone cannot show that a value was never assigned.
    ''' </summary>
    Private _Fnd As Integer
    Private _Str As Integer

End Class
