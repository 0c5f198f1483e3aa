' Declares a Windows form's controls and the state it keeps: an Excel application started with the
' form, an empty workbook and worksheet slot, sort data, a text buffer and playback, recording and
' display flags. The constructor only builds the designer layout, and Dispose releases the
' designer's component container before the base form.
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose; a finalizer call passes False and
        ' skips managed cleanup.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents butCal As System.Windows.Forms.Button
    Friend WithEvents butArl As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSpeed As System.Windows.Forms.ComboBox

#Region "宣言"

    ''' <summary>
    ''' The call blocks the calling thread for the given milliseconds, so a call on the UI thread
    ''' freezes the form for that time.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    '***************************************************************************
    '************************************************************変数一覧*****
    '***************************************************************************
    Private nuds(3) As System.Windows.Forms.NumericUpDown
    Private cals(3) As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' This initializer runs for each new form instance, so every form starts its own Excel process
    ''' by ProgID, and the constructor throws if Excel cannot be created.
    ''' </summary>
    Private xlApp As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
    Private xlBook As Microsoft.Office.Interop.Excel.Workbook
    Private xlSheet As Microsoft.Office.Interop.Excel.Worksheet
    Private ALis As ArrayList   'ソート用
    Private ALisIndex As Integer  '回数

    ''' <summary>
    ''' The 255 spaces give a fixed-length string for text to be written into.
    ''' </summary>
    Private Buffer As String = New String(" "c, 255)

    Private CutMode As Byte         '0=無効 1=通常
    Private PlayMode As Byte
    Private MPath As String
    Private MStart As Integer
    Private MEnd As Integer
    Private MNow As Integer
    Private MLength As Integer
    Private OLength As Integer
    Private Range As Integer = 101
    Private Playing As Byte         '0 停止中 1 再生中 2 一時停止中
    Private Recording As Byte       '0 ストップ 1 録音中
    Private Busy As Boolean = True   '何かほかの処理をやっているか
    Private SorE As Byte              'now:False end:True
    Private Gyou As Integer = 2     'スクロールバー用 一行ずらしてしまったため
    Private Testing As Byte
    Private RecStJunni As Short
    Private limRec As Byte   '最高三回まで
    Private MChanged As Boolean
    Private See As Boolean
    Private Picup As Short
    Private PicChanged As Byte        '0=False 1=Now 2=Start 3=Range
    Private Draggen As Boolean         '自分D&T?
    Private LastIn As Byte              '0=Gyou 1=Now 2=End
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
