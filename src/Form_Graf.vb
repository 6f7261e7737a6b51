' Declares the field side of a Windows Forms form: the controls it hosts, held as WithEvents
' fields (buttons, labels, context menus and their items, a background worker, a settings panel
' and custom combo and picture controls), plus private state used by mouse and memo interaction.
' The constructor leaves all control creation to InitializeComponent, so every control field stays
' Nothing until that call returns. Disposal releases the components container only on an explicit
' dispose and then always hands off to the base Form. Option Strict Off permits late binding and
' implicit narrowing conversions throughout this file.
Option Strict Off
#Region "Imports"
Imports System.Threading
Imports System.Data.SQLite
Imports OzPB
Imports OzUD
Imports OzSPI
#End Region

Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

    'フォームをデザイナーで使用する場合に使用
    Private components As System.ComponentModel.IContainer

#Region "Windows フォーム デザイナーで必要な宣言です。"

    ''' <summary>
    ''' Declaring each control WithEvents lets handlers attach through Handles clauses; reassigning
    ''' one of these fields moves those handlers to the new object. The background worker runs its
    ''' DoWork handler on a thread-pool thread, so that handler must not touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents _BGW_Pnt As System.ComponentModel.BackgroundWorker
    Friend WithEvents _B_ActFile_End As System.Windows.Forms.Button
    Friend WithEvents _B_ActFile_Start As System.Windows.Forms.Button
    Friend WithEvents _B_Add As System.Windows.Forms.Button
    Friend WithEvents _B_Del As System.Windows.Forms.Button
    Friend WithEvents _B_Next As System.Windows.Forms.Button
    Friend WithEvents _B_Prv As System.Windows.Forms.Button
    Friend WithEvents _B_SubData As System.Windows.Forms.Button
    Friend WithEvents _B_Upd As System.Windows.Forms.Button
    Friend WithEvents _CbBx_Act_End As ComboBoxEx
    Friend WithEvents _CbBx_Act_Start As ComboBoxEx
    Friend WithEvents _CMS_Dummy As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _CMS_Main As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _CMS_TgB As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _CMS_Today As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _L_01 As System.Windows.Forms.Label
    Friend WithEvents _L_02 As System.Windows.Forms.Label
    Friend WithEvents _L_03 As System.Windows.Forms.Label
    Friend WithEvents _L_04 As System.Windows.Forms.Label
    Friend WithEvents _L_05 As System.Windows.Forms.Label
    Friend WithEvents _L_AllPic As System.Windows.Forms.Label
    Friend WithEvents _L_DateDisp As System.Windows.Forms.Label
    Friend WithEvents _L_NextDay As System.Windows.Forms.Label
    Friend WithEvents _L_PrevDay As System.Windows.Forms.Label
    Friend WithEvents _L_Sec As System.Windows.Forms.Label
    Friend WithEvents _L_TimeDisp As System.Windows.Forms.Label
    Friend WithEvents _L_WkDDisp As System.Windows.Forms.Label
    Friend WithEvents _L_Year As System.Windows.Forms.Label
    Friend WithEvents _MI_AllPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_Block As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_Day As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_Inport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_Prt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_SelBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_SelComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_SelMemo1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Base_SelMemo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_BlkCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_BlkDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_BlkPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_CopyPrvD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_CopyTmplt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_CSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_CSV2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_DayCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_DayPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_DelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Dummy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_End2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_FillGap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_MemoEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_MemoEdit2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_MemoExec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_MrgNxt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_MrgPrv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_OutFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_PrtWk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_RegTmplt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Reverse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_SchComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_SelPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_SelPicDay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_SQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_StopMP3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MI_Today As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _PB As OzPB
    Friend WithEvents _P_Setting As System.Windows.Forms.Panel
    Friend WithEvents _Sep_01 As System.Windows.Forms.ToolStripSeparator
#End Region

#Region "Var"
    ''' <summary>
    ''' These Boolean flags default to False, so dragging, menu display, the other-form state and
    ''' URL drop all begin switched off until code sets them.
    ''' </summary>
    Private _AlwDrg As Boolean                  'ドラッグ許可
    Private _CMSVis As Boolean                  '右クリックコンテキストメニュー表示
    Private _InSub As Boolean                   '他のフォーム表示中
    Private _DropURL As Boolean                 'URLドロップあり

    ''' <summary>
    ''' Point is a value type, so these fields start at (0,0) and cannot be compared with Nothing; a
    ''' zero point looks the same as an unset one.
    ''' </summary>
    Private _WkPnt As Point                     '一時ポインタ(Main)
    Private _HovStartPnt As Point               'ホバー開始
    Private _BtnDwnPnt As Point                 'ボタンダウンポインタ(Main)
    Private _FillPnt As Point                   'フィル開始ポイント
    ''' <summary>
    ''' Starts as Nothing rather than an empty string until something assigns it, so string members
    ''' called on it before then would fail.
    ''' </summary>
    Private _RmvMemoTxt As String               '削除メモ文字列
    ''' <summary>
    ''' Integer defaults to 0, which is also the first position in search order, so an unset index
    ''' cannot be told apart from a real first match.
    ''' </summary>
    Private _SelMemoIdx As Integer              '検出メモ項目Index(検索順)

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' InitializeComponent has to run before any control field is read, because the fields are
    ''' Nothing and no Handles events are wired until it completes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "デストラクタ"
    ''' <summary>
    ''' デストラクタ
    ''' </summary>
    ''' <param name="disposing">破棄中</param>
    Protected Overrides Sub Dispose( _
    ByVal disposing As Boolean)

        ' disposing is True only for an explicit Dispose call; on the finalizer path managed
        ' objects may already be finalized, so they are left alone.
        If disposing Then
            ' components stays Nothing when no container was ever created, and the check avoids a
            ' NullReferenceException in that case.
            If (components IsNot Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the Form can release its window handle and child
        ' controls.
        MyBase.Dispose(disposing)

    End Sub
#End Region

End Class
