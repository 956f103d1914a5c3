' Windows Forms form class that holds its controls as WithEvents fields, along with integer flags,
' index and position fields and structure-typed fields, all starting at fixed values. The
' constructor builds the controls through InitializeComponent. Dispose releases the component
' container only on explicit disposal, and always passes the call on to the base form.
Imports System.Data.OleDb
Imports System
Imports Seikyu.ClsMsgBox.MsgBox_
Imports WinJichi.MainModule
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Formm02
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls, and reassigning a
    ''' field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents Row_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents LBL0 As System.Windows.Forms.Label
    Friend WithEvents TName As System.Windows.Forms.TextBox
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents TZenKuri As System.Windows.Forms.TextBox
    Friend WithEvents LBL4 As System.Windows.Forms.Label
    Friend WithEvents TJiKuri As System.Windows.Forms.TextBox
    Friend WithEvents LBL3 As System.Windows.Forms.Label
    Friend WithEvents TOutGak As System.Windows.Forms.TextBox
    Friend WithEvents LBL2 As System.Windows.Forms.Label
    Friend WithEvents TInGak As System.Windows.Forms.TextBox
    Friend WithEvents GP1 As System.Windows.Forms.GroupBox
    Friend WithEvents KACLSButton As System.Windows.Forms.Button
    Friend WithEvents Kan_LIst As System.Windows.Forms.ListBox
    Friend WithEvents GP2 As System.Windows.Forms.GroupBox
    Friend WithEvents KOCLSButton As System.Windows.Forms.Button
    Friend WithEvents Kou_LIst As System.Windows.Forms.ListBox
    Friend WithEvents MonthCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents LButton As System.Windows.Forms.Button
    Friend WithEvents PanelFrame As System.Windows.Forms.Panel
    Friend WithEvents ClsButton As System.Windows.Forms.Button
    Friend WithEvents LLBMSG As System.Windows.Forms.Label
    Friend WithEvents LMeidat As System.Windows.Forms.DataGridView
    Friend WithEvents LBL20 As System.Windows.Forms.Label
    ''' <summary>
    ''' meidat is a WinJichi.DataGridViewEx, while LMeidat is a standard DataGridView.
    ''' </summary>
    Friend WithEvents meidat As WinJichi.DataGridViewEx
    Friend WithEvents LB4 As System.Windows.Forms.Label
    Friend WithEvents LB5 As System.Windows.Forms.Label
    Friend WithEvents LBCOL As System.Windows.Forms.Label
    Friend WithEvents LBROW As System.Windows.Forms.Label
    Private ToolTip1 As ToolTip

    Dim L年度_S As 年度_F   '年度_F LBasTypeモジュール
    Dim L年度日付_S As 年度日付_F   '年度_F LBasTypeモジュール
    Dim L和暦_S As 和暦_F
    Dim L名称_S As 名称_F
    Dim L入出 As Integer = 0
    Dim EnKey_Chk As Integer = 0
    Dim Event_chk As Integer = 0
    '23.08.04
    Private LRowIndex As Integer = 0        ' 2023.08.08DataGridViewEx
    Private LCOLIndex As Integer = 0        ' 2023.08.08DataGridViewEx
    Private LOAD_FLG As Integer = 0
    Private JAMP_FLG As Integer = 0
    Private LMAXRow As Integer = 0
    ''' <summary>
    ''' VB arrays are declared by upper bound, so setting(5) holds six elements, indexes 0 through
    ''' 5.
    ''' </summary>
    Dim setting(5) As Integer
    '2017.06.08
    Dim startX As Integer = 0
    Dim StartY As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run first, because the control fields stay Nothing until it has
    ''' created them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose runs even if components.Dispose throws.
        Try
            ' When disposing is False, the call came from finalization, so the managed components
            ' are left alone; components is Nothing when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
