' Holds the state of a Windows Forms window for a board game: the grid, whose turn it is, the
' player's colour, flags, counters, and many fixed-size arrays whose bounds come from three size
' fields. All field initializers run when an instance is created, before the constructor body, so
' the grid, brushes, labels and lists exist before InitializeComponent builds the designer
' controls. Dispose releases the designer's component container and then always passes control to
' the base form's Dispose.
Imports System.Net.Sockets 'ネットワーク関連をインポート
Imports System.IO
Imports Microsoft.VisualBasic.Devices
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses; the controls
    ''' themselves are assigned when InitializeComponent runs.
    ''' </summary>
    Friend WithEvents ck_auto_reverse As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_button_memo As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    Private Grid As ReverseGrid = New ReverseGrid(True)
    Private X_Now As Integer
    Private Y_Now As Integer
    ''' <summary>
    ''' Turn and PlayerColor both start as Black, so a new form begins with Black to move and the
    ''' player holding Black.
    ''' </summary>
    Private Turn As CellStatus = CellStatus.Black
    Private PlayerColor As CellStatus = CellStatus.Black
    Private CellStatus_now As CellStatus 'カーソルの位置にあるセルの状態
    ''' <summary>
    ''' These three sizes must stay declared above the arrays that use them, because instance
    ''' initializers run in declaration order. Changing them later does not resize arrays that
    ''' already exist.
    ''' </summary>
    Private colum_data As Integer = 27
    Private folda_data_no As Integer = 8
    Private folda_no As Integer = 5
    ''' <summary>
    ''' A Visual Basic array bound is the upper index, so 64 gives 65 elements, indexed 0 to 64.
    ''' </summary>
    Public Cell_x(64), cell_y(64) As Integer
    ''' <summary>
    ''' Each of these two arrays is 65 by 1001 entries, indexes 0..64 by 0..1000.
    ''' </summary>
    Public Cell_x2(64, 1000), cell_y2(64, 1000) As Integer
    Private o_data(1000) As String
    Private Max As Integer
    Private max2(200) As Integer
    Private Number As Integer
    Private Number2 As Integer
    Private O_Order(64) As String
    Private O_Order2(64, 100) As String
    Private XStr(8), YStr(8) As String
    Private Line_data As String
    Private X_Now_P As Integer
    Private Y_Now_P As Integer
    Private Player As Integer
    Private passed As Boolean = False
    Private end_status As Boolean = False
    Private double_exe As Boolean = False
    Private group_number As Integer = 1
    Private select_data_no As Integer
    Private group_data(200) As String
    Private group_item_no(200, 200) As Integer
    Private group_item_max(200) As Integer
    Private group_no As Integer = 1
    Private selected_group As Integer = 1
    Private selected_item_no As Integer = 1
    Private defined_item_no(200) As Integer
    Private defined_item_max As Integer
    Private double_item(20) As Integer
    Private data_s(200) As String
    Private group_max(7) As Integer
    Private group_item(4, 7) As Integer
    Private group_num As Integer
    Private defined_item_data As String
    Private defined_one As Boolean = False
    Private defined_no As Integer
    Public XXX As Integer
    Public YYY As Integer
    ''' <summary>
    ''' The first bound is folda_data_no * folda_no = 8 * 5 = 40 and the second is colum_data = 27,
    ''' so this and each array sized the same way has 41 by 28 entries.
    ''' </summary>
    Private kifu_count2(folda_data_no * folda_no, colum_data) As Integer
    Private mistake_num2(folda_data_no * folda_no, colum_data) As Integer
    Private memo2(folda_data_no * folda_no, colum_data) As String
    Private initial_c2(folda_data_no * folda_no, colum_data) As Integer
    Private player_c2(folda_data_no * folda_no, colum_data) As Integer
    Private halfway_pic_data2(folda_data_no * folda_no, colum_data) As String
    Private kifu_data2(folda_data_no * folda_no, colum_data) As String
    Private ck2(folda_data_no * folda_no, colum_data) As String
    Private rec2(folda_data_no * folda_no, colum_data) As String
    Private trap_num2(folda_data_no * folda_no, colum_data) As Integer
    Private index_no(1750) As Integer
    Private selected_group_item As Integer
    Private selected_x As Integer
    Private selected_y As Integer
    Private kifu_data(folda_data_no * folda_no, colum_data) As String
    ''' <summary>
    ''' The third dimension has bound 3, so each of the 41 by 28 entries holds four integers,
    ''' indexes 0..3.
    ''' </summary>
    Private b_color(folda_data_no * folda_no, colum_data, 3) As Integer
    Private lbl_name(folda_data_no * folda_no) As String
    Private player_c(folda_data_no * folda_no, colum_data) As Integer
    Private kifu_count(folda_data_no * folda_no, colum_data) As Integer
    Private halfway_pic_data(folda_data_no * folda_no, colum_data) As String
    Private kifu_data_n(folda_data_no * folda_no, colum_data) As Integer
    Private al_c(260) As String
    Private memo(folda_data_no * folda_no, colum_data) As String
    Private lbl_color(folda_data_no * folda_no, 3) As Integer
    Private ck(folda_data_no * folda_no, colum_data) As String
    Private rec(folda_data_no * folda_no, colum_data) As String
    Private tab_name2(10) As String
    Private double_try As Boolean = False
    Private data_no(folda_data_no * folda_no, colum_data) As Integer
    Private white_sum, black_sum As Integer
    Private multiple_try As Boolean = False
    Private black_c As Integer
    Private white_c As Integer
    Private diagram_change As Integer = 0
    Private pic_data As String
    Private initial_c(folda_data_no * folda_no, colum_data) As Integer
    Private initial_color As Integer
    ''' <summary>
    ''' Dim at class level declares private fields, like Private.
    ''' </summary>
    Dim xp_n, yp_n As Integer
    Private mistake_num(folda_data_no * folda_no, colum_data) As Integer
    Private trap_num(folda_data_no * folda_no, colum_data) As Integer
    Private cross As Boolean
    Private error_num As Integer = 0
    Private FrontBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Private multiple As Boolean = False
    Dim select_index As Integer
    Private num_count As Integer = 0
    Private move_p As Integer 'move position
    Private cell_status As String = ""
    Private kifu_status As String = ""
    Private mode As Integer = 1
    Private cell_status_out As String = ""
    Private thisCell_s As Cell
    Private rev As Integer = 0
    ''' <summary>
    ''' The single bound is 8 * 5 * 27 = 1080, so show_x and show_y each hold 1081 entries in a flat
    ''' array rather than a two-dimensional one.
    ''' </summary>
    Private show_x(folda_data_no * folda_no * colum_data) As Integer
    Private show_y(folda_data_no * folda_no * colum_data) As Integer
    Dim move_c As Integer
    ''' <summary>
    ''' These lists start empty and are created once per form instance.
    ''' </summary>
    Dim ckbnar As New List(Of CheckBox)
    Dim ckbox As CheckBox
    Dim ckcbox As CheckBox
    Dim button As Button
    Dim Abst_c As Integer
    Dim brock_end1 As Integer
    Dim brock_end2 As Integer
    Dim insert1 As Integer
    Dim insert2 As Integer
    Dim error_mes As Boolean = False
    Private lbl As New Label
    Private lbl2 As New Label
    Private lbl3 As New Label
    Dim btnar As New List(Of Button)
    Dim lblnar As New List(Of Label)
    Private kifu_s As Boolean = True
    Private input_mode As Integer = 0
    Dim rc As Long = 0
    Dim upside As Boolean = True
    Dim auto_reverse As Integer = 0
    Dim till As Integer = 45

    ''' <summary>
    ''' Field initializers have already run by the time InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        'この呼び出しはデザイナーで必要です。
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, the managed container is left alone and only the base class
            ' cleanup in the Finally block runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
