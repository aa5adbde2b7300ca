' Stand-in for the ActiveX Microsoft Hierarchical FlexGrid (AxMSHierarchicalFlexGridLib.AxMSHFlexGrid),
' which cannot be had here. A plain Windows Forms control written from the way FELedger's code
' calls the grid; only the members the program uses exist. Widths and heights are in twips
' (15 to a pixel); mouse event coordinates are in pixels relative to the grid.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms

Namespace Global.MSHierarchicalFlexGridLib

    Public Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
        flexAlignGeneral = 9
    End Enum

    Public Enum AlignSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
    End Enum

    Public Enum GridLineSettings
        flexGridNone = 0
        flexGridFlat = 1
        flexGridInset = 2
        flexGridRaised = 3
    End Enum

    Public Enum ScrollBarsSettings
        flexScrollBarNone = 0
        flexScrollBarHorizontal = 1
        flexScrollBarVertical = 2
        flexScrollBarBoth = 3
    End Enum

    Public Enum SortSettings
        flexSortNone = 0
        flexSortGenericAscending = 1
        flexSortGenericDescending = 2
        flexSortNumericAscending = 3
        flexSortNumericDescending = 4
        flexSortStringNoCaseAscending = 5
        flexSortStringNoCaseDescending = 6
        flexSortStringAscending = 7
        flexSortStringDescending = 8
    End Enum

    ' The code writes some sort settings bare (.Sort = flexSortStringDescending) through the
    ' project-level Imports MSHierarchicalFlexGridLib; enum members can't be reached that way,
    ' module constants can.
    Public Module SortSettingsConstants
        Public Const flexSortNone As SortSettings = SortSettings.flexSortNone
        Public Const flexSortGenericAscending As SortSettings = SortSettings.flexSortGenericAscending
        Public Const flexSortGenericDescending As SortSettings = SortSettings.flexSortGenericDescending
        Public Const flexSortNumericAscending As SortSettings = SortSettings.flexSortNumericAscending
        Public Const flexSortNumericDescending As SortSettings = SortSettings.flexSortNumericDescending
        Public Const flexSortStringNoCaseAscending As SortSettings = SortSettings.flexSortStringNoCaseAscending
        Public Const flexSortStringNoCaseDescending As SortSettings = SortSettings.flexSortStringNoCaseDescending
        Public Const flexSortStringAscending As SortSettings = SortSettings.flexSortStringAscending
        Public Const flexSortStringDescending As SortSettings = SortSettings.flexSortStringDescending
    End Module

End Namespace

Namespace Global.AxMSHierarchicalFlexGridLib

    Public Class DMSHFlexGridEvents_MouseDownEvent
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_MouseUpEvent
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Delegate Sub DMSHFlexGridEvents_MouseDownEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseDownEvent)
    Public Delegate Sub DMSHFlexGridEvents_MouseUpEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseUpEvent)

    ' Serves grid.ColWidth(c) = w and the like. A VB property ColWidth would take the names
    ' get_ColWidth/set_ColWidth, which the code also calls, so these are ReadOnly fields.
    Public Class FlexGridIndexer(Of T)
        Private ReadOnly getter As Func(Of Integer, T)
        Private ReadOnly setter As Action(Of Integer, T)
        Friend Sub New(ByVal getter As Func(Of Integer, T), ByVal setter As Action(Of Integer, T))
            Me.getter = getter : Me.setter = setter
        End Sub
        Default Public Property Item(ByVal index As Integer) As T
            Get
                Return getter(index)
            End Get
            Set(ByVal value As T)
                setter(index, value)
            End Set
        End Property
    End Class

    Public Class FlexGridTextMatrix
        Private ReadOnly grid As AxMSHFlexGrid
        Friend Sub New(ByVal grid As AxMSHFlexGrid)
            Me.grid = grid
        End Sub
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As String
            Get
                Return grid.get_TextMatrix(row, col)
            End Get
            Set(ByVal value As String)
                grid.set_TextMatrix(row, col, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Arrow and other navigation keys do nothing here, unlike in the ActiveX grid. The current
    ''' cell changes only through Row and Col and through left clicks on non-fixed cells. No focus
    ''' rectangle or selection highlight is ever drawn, where the ActiveX grid draws both by
    ''' default.
    ''' </summary>
    Public Class AxMSHFlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private Const Twips As Double = 15.0
        Private Const Border As Integer = 2
        Private Const DefaultColTwips As Integer = 960
        ''' <summary>
        ''' This stub always has exactly one fixed column, and no FixedCols property exists to
        ''' change it. The ActiveX grid lets FixedCols be set the same way as FixedRows.
        ''' </summary>
        Private Const FixedCols As Integer = 1

        Private Class Cell
            Public Text As String = ""
            Public BackColor As Color = Color.Empty
            Public ForeColor As Color = Color.Empty
            Public Bold As Boolean
            Public Picture As Image
            Public PictureAlignment As AlignmentSettings = AlignmentSettings.flexAlignLeftCenter
        End Class

        Private Class GridRow
            Public Cells() As Cell
            Public Height As Integer = -1            ' twips; -1 = default
            Public Sub New(ByVal cols As Integer)
                ReDim Cells(cols - 1)
            End Sub
        End Class

        Private Class GridCol
            Public Width As Integer = -1             ' twips; -1 = default
            Public Align As AlignmentSettings = AlignmentSettings.flexAlignGeneral
            Public FixedAlign As Integer = -1        ' -1 = as Align
        End Class

        Private Structure Band
            Public Index As Integer
            Public Pos As Integer
            Public Size As Integer
        End Structure

        Private ReadOnly rowList As New List(Of GridRow)
        Private ReadOnly colList As New List(Of GridCol)
        Private _fixedRows As Integer = 1
        Private _row As Integer = 1
        Private _col As Integer = 1
        Private _topRow As Integer = 1
        Private _leftCol As Integer = 1
        Private _mouseRow As Integer
        Private _mouseCol As Integer
        Private _rowHeightMin As Integer
        Private _scrollBars As ScrollBarsSettings = ScrollBarsSettings.flexScrollBarBoth
        Private _gridLinesFixed As GridLineSettings = GridLineSettings.flexGridInset
        Private _gridColorFixed As Color = SystemColors.ControlDark
        Private _backColorBkg As Color = SystemColors.AppWorkspace
        Private _fontFixed As Font
        Private _contextMenuStrip As ContextMenuStrip
        Private _ocxState As AxHost.State

        Private ReadOnly vsb As New VScrollBar()
        Private ReadOnly hsb As New HScrollBar()
        Private vOn, hOn, layoutDirty, syncing As Boolean
        Private fontPx, fixedFontPx As Integer
        Private boldFont, boldFixedFont As Font
        Private dblPending, lastWasDouble As Boolean
        Private lastLeftDown As Integer
        Private lastLeftPos As Point

        Public ReadOnly TextMatrix As FlexGridTextMatrix
        Public ReadOnly ColWidth As FlexGridIndexer(Of Integer)
        Public ReadOnly ColAlignment As FlexGridIndexer(Of AlignmentSettings)
        Public ReadOnly ColAlignmentFixed As FlexGridIndexer(Of AlignmentSettings)
        Public ReadOnly FixedAlignment As FlexGridIndexer(Of AlignmentSettings)
        Public ReadOnly RowHeight As FlexGridIndexer(Of Integer)
        Public ReadOnly RowPosition As FlexGridIndexer(Of Integer)

        Public Event MouseDownEvent As DMSHFlexGridEvents_MouseDownEventHandler
        Public Event MouseUpEvent As DMSHFlexGridEvents_MouseUpEventHandler
        Public Event DblClick As EventHandler
        Public Event Scroll As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            ' The grids' own colours lived in their OcxState, which is not here; MSHFlexGrid_Hanten
            ' puts an un-highlighted row back (塗り色を元に戻す) to &H80FFFF, so that is the background.
            BackColor = ColorTranslator.FromOle(&H80FFFF)
            ForeColor = SystemColors.WindowText
            TextMatrix = New FlexGridTextMatrix(Me)
            ColWidth = New FlexGridIndexer(Of Integer)(AddressOf get_ColWidth, AddressOf set_ColWidth)
            ColAlignment = New FlexGridIndexer(Of AlignmentSettings)(AddressOf get_ColAlignment, AddressOf set_ColAlignment)
            ColAlignmentFixed = New FlexGridIndexer(Of AlignmentSettings)(AddressOf get_ColAlignmentFixed, AddressOf set_ColAlignmentFixed)
            FixedAlignment = New FlexGridIndexer(Of AlignmentSettings)(AddressOf get_FixedAlignment, AddressOf set_FixedAlignment)
            RowHeight = New FlexGridIndexer(Of Integer)(AddressOf get_RowHeight, AddressOf set_RowHeight)
            RowPosition = New FlexGridIndexer(Of Integer)(Function(r) r, AddressOf MoveRow)
            colList.Add(New GridCol()) : colList.Add(New GridCol())
            rowList.Add(New GridRow(2)) : rowList.Add(New GridRow(2))
            vsb.Visible = False : vsb.TabStop = False
            hsb.Visible = False : hsb.TabStop = False
            AddHandler vsb.Scroll, AddressOf BarScroll
            AddHandler hsb.Scroll, AddressOf BarScroll
            Controls.Add(vsb) : Controls.Add(hsb)
            MeasureFonts()
            layoutDirty = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        ' The designers assign the ActiveX property bag; it is kept but not read.
        Public Property OcxState As AxHost.State
            Get
                Return _ocxState
            End Get
            Set(ByVal value As AxHost.State)
                _ocxState = value
            End Set
        End Property

        ' Kept apart from Control.ContextMenuStrip so the grid never opens the menu by itself;
        ' the program shows it from its MouseUp handlers.
        Public Shadows Property ContextMenuStrip As ContextMenuStrip
            Get
                Return _contextMenuStrip
            End Get
            Set(ByVal value As ContextMenuStrip)
                _contextMenuStrip = value
            End Set
        End Property

        ' ---- size and position ----

        Public Property Rows As Integer
            Get
                Return rowList.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid Rows value")
                While rowList.Count < value
                    rowList.Add(New GridRow(colList.Count))
                End While
                If rowList.Count > value Then rowList.RemoveRange(value, rowList.Count - value)
                If _fixedRows > value Then _fixedRows = value
                ClampCurrent()
                Changed()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return colList.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid Cols value")
                While colList.Count < value
                    colList.Add(New GridCol())
                End While
                If colList.Count > value Then colList.RemoveRange(value, colList.Count - value)
                For Each r As GridRow In rowList
                    ReDim Preserve r.Cells(value - 1)
                Next
                ClampCurrent()
                Changed()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return _fixedRows
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid FixedRows value")
                If value > rowList.Count Then Rows = value
                _fixedRows = value
                ClampCurrent()
                Changed()
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= rowList.Count Then Throw New ArgumentException("Subscript out of range")
                _row = value
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= colList.Count Then Throw New ArgumentException("Subscript out of range")
                _col = value
            End Set
        End Property

        Public Property TopRow As Integer
            Get
                EnsureLayout()
                Return _topRow
            End Get
            Set(ByVal value As Integer)
                SetTopRow(value)
            End Set
        End Property

        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return _rowHeightMin
            End Get
            Set(ByVal value As Integer)
                _rowHeightMin = Math.Max(0, value)
                Changed()
            End Set
        End Property

        Public Function get_ColWidth(ByVal col As Integer) As Integer
            Dim w As Integer = ColAt(col).Width
            Return If(w < 0, DefaultColTwips, w)
        End Function

        Public Sub set_ColWidth(ByVal col As Integer, ByVal width As Integer)
            ColAt(col).Width = If(width < 0, -1, width)
            Changed()
        End Sub

        Public Function get_RowHeight(ByVal row As Integer) As Integer
            Dim h As Integer = RowAt(row).Height
            If h = 0 Then Return 0
            Return Math.Max(If(h < 0, DefaultRowPx(row) * 15, h), _rowHeightMin)
        End Function

        Public Sub set_RowHeight(ByVal row As Integer, ByVal height As Integer)
            RowAt(row).Height = If(height < 0, -1, height)
            Changed()
        End Sub

        Public Function get_ColAlignment(ByVal col As Integer) As AlignmentSettings
            Return ColAt(col).Align
        End Function

        Public Sub set_ColAlignment(ByVal col As Integer, ByVal value As AlignmentSettings)
            ColAt(col).Align = value
            Invalidate()
        End Sub

        Public Function get_ColAlignmentFixed(ByVal col As Integer) As AlignmentSettings
            Dim c As GridCol = ColAt(col)
            Return If(c.FixedAlign < 0, c.Align, CType(c.FixedAlign, AlignmentSettings))
        End Function

        Public Sub set_ColAlignmentFixed(ByVal col As Integer, ByVal value As AlignmentSettings)
            ColAt(col).FixedAlign = value
            Invalidate()
        End Sub

        Public Function get_FixedAlignment(ByVal col As Integer) As AlignmentSettings
            Return get_ColAlignmentFixed(col)
        End Function

        Public Sub set_FixedAlignment(ByVal col As Integer, ByVal value As AlignmentSettings)
            set_ColAlignmentFixed(col, value)
        End Sub

        ' ---- cell contents ----

        Public Function get_TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            CheckCell(row, col)
            Dim c As Cell = rowList(row).Cells(col)
            Return If(c Is Nothing, "", c.Text)
        End Function

        Public Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            CellAt(row, col).Text = If(value, "")
            Invalidate()
        End Sub

        Public Overrides Property Text As String
            Get
                If rowList Is Nothing OrElse _row >= rowList.Count OrElse _col >= colList.Count Then Return ""
                Return get_TextMatrix(_row, _col)
            End Get
            Set(ByVal value As String)
                set_TextMatrix(_row, _col, value)
            End Set
        End Property

        Public Property CellBackColor As Color
            Get
                Dim c As Cell = CellAt(_row, _col)
                If Not c.BackColor.IsEmpty Then Return c.BackColor
                Return If(IsFixed(_row, _col), SystemColors.Control, BackColor)
            End Get
            Set(ByVal value As Color)
                CellAt(_row, _col).BackColor = value
                Invalidate()
            End Set
        End Property

        Public Property CellForeColor As Color
            Get
                Dim c As Cell = CellAt(_row, _col)
                If Not c.ForeColor.IsEmpty Then Return c.ForeColor
                Return If(IsFixed(_row, _col), SystemColors.ControlText, ForeColor)
            End Get
            Set(ByVal value As Color)
                CellAt(_row, _col).ForeColor = value
                Invalidate()
            End Set
        End Property

        Public Property CellFontBold As Boolean
            Get
                Return CellAt(_row, _col).Bold
            End Get
            Set(ByVal value As Boolean)
                CellAt(_row, _col).Bold = value
                Invalidate()
            End Set
        End Property

        Public Property CellPicture As Image
            Get
                Return CellAt(_row, _col).Picture
            End Get
            Set(ByVal value As Image)
                CellAt(_row, _col).Picture = value
                Invalidate()
            End Set
        End Property

        Public Property CellPictureAlignment As AlignmentSettings
            Get
                Return CellAt(_row, _col).PictureAlignment
            End Get
            Set(ByVal value As AlignmentSettings)
                CellAt(_row, _col).PictureAlignment = value
                Invalidate()
            End Set
        End Property

        ' ---- appearance ----

        Public Property ScrollBars As ScrollBarsSettings
            Get
                Return _scrollBars
            End Get
            Set(ByVal value As ScrollBarsSettings)
                _scrollBars = value
                Changed()
            End Set
        End Property

        Public Property GridLinesFixed As GridLineSettings
            Get
                Return _gridLinesFixed
            End Get
            Set(ByVal value As GridLineSettings)
                _gridLinesFixed = value
                Invalidate()
            End Set
        End Property

        Public Property GridColorFixed As Color
            Get
                Return _gridColorFixed
            End Get
            Set(ByVal value As Color)
                _gridColorFixed = value
                Invalidate()
            End Set
        End Property

        Public Property BackColorBkg As Color
            Get
                Return _backColorBkg
            End Get
            Set(ByVal value As Color)
                _backColorBkg = value
                Invalidate()
            End Set
        End Property

        Public Property FontFixed As Font
            Get
                Return If(_fontFixed, Font)
            End Get
            Set(ByVal value As Font)
                _fontFixed = value
                MeasureFonts()
                Changed()
            End Set
        End Property

        ' ---- row operations ----

        ' Sorts the non-fixed rows on the current column; each row's cells and formats move with it.
        Public WriteOnly Property Sort As SortSettings
            Set(ByVal value As SortSettings)
                Dim n As Integer = rowList.Count - _fixedRows
                ' The ActiveX grid sorts the selected rows between Row and RowSel, keyed on
                ' columns Col through ColSel. This stub has no RowSel or ColSel and always sorts
                ' every non-fixed row on column Col alone. A setting outside 1 to 8, such as the
                ' ActiveX grid's custom sort, does nothing here.
                If value <= SortSettings.flexSortNone OrElse value > SortSettings.flexSortStringDescending OrElse n < 2 Then Return
                Dim part As List(Of GridRow) = rowList.GetRange(_fixedRows, n)
                Dim keys(n - 1) As String
                Dim order(n - 1) As Integer
                For i As Integer = 0 To n - 1
                    Dim c As Cell = If(_col < part(i).Cells.Length, part(i).Cells(_col), Nothing)
                    keys(i) = If(c Is Nothing, "", c.Text)
                    order(i) = i
                Next
                Array.Sort(order, New Comparison(Of Integer)(
                    Function(a, b)
                        Dim r As Integer = CompareKeys(keys(a), keys(b), value)
                        Return If(r <> 0, r, a.CompareTo(b))
                    End Function))
                For i As Integer = 0 To n - 1
                    rowList(_fixedRows + i) = part(order(i))
                Next
                Invalidate()
            End Set
        End Property

        Public Sub RemoveItem(ByVal index As Integer)
            If index < 0 OrElse index >= rowList.Count Then Throw New ArgumentException("Subscript out of range")
            If index >= _fixedRows AndAlso rowList.Count - _fixedRows <= 1 Then
                Throw New InvalidOperationException("Cannot remove last non-fixed row")
            End If
            rowList.RemoveAt(index)
            If index < _fixedRows Then _fixedRows -= 1
            ClampCurrent()
            Changed()
        End Sub

        Private Sub MoveRow(ByVal row As Integer, ByVal position As Integer)
            RowAt(row) : RowAt(position)
            Dim r As GridRow = rowList(row)
            rowList.RemoveAt(row)
            rowList.Insert(position, r)
            Changed()
        End Sub

        ' ---- helpers ----

        Private Function RowAt(ByVal row As Integer) As GridRow
            If row < 0 OrElse row >= rowList.Count Then Throw New ArgumentException("Subscript out of range")
            Return rowList(row)
        End Function

        Private Function ColAt(ByVal col As Integer) As GridCol
            If col < 0 OrElse col >= colList.Count Then Throw New ArgumentException("Subscript out of range")
            Return colList(col)
        End Function

        Private Sub CheckCell(ByVal row As Integer, ByVal col As Integer)
            If row < 0 OrElse row >= rowList.Count OrElse col < 0 OrElse col >= colList.Count Then
                Throw New ArgumentException("Subscript out of range")
            End If
        End Sub

        Private Function CellAt(ByVal row As Integer, ByVal col As Integer) As Cell
            CheckCell(row, col)
            Dim cells() As Cell = rowList(row).Cells
            If cells(col) Is Nothing Then cells(col) = New Cell()
            Return cells(col)
        End Function

        Private Function IsFixed(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return row < _fixedRows OrElse col < FixedCols
        End Function

        Private Sub ClampCurrent()
            _row = Math.Max(0, Math.Min(_row, rowList.Count - 1))
            _col = Math.Max(0, Math.Min(_col, colList.Count - 1))
            _topRow = Math.Max(_fixedRows, Math.Min(_topRow, rowList.Count - 1))
            _leftCol = Math.Max(FixedCols, Math.Min(_leftCol, colList.Count - 1))
        End Sub

        Private Sub Changed()
            layoutDirty = True
            Invalidate()
        End Sub

        Private Shared Function IsNumber(ByVal s As String, ByRef d As Double) As Boolean
            Return s IsNot Nothing AndAlso s.Trim().Length > 0 AndAlso
                Double.TryParse(s.Trim(), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d)
        End Function

        Private Shared Function CompareKeys(ByVal a As String, ByVal b As String, ByVal how As SortSettings) As Integer
            Dim r As Integer
            Dim da, db As Double
            Select Case how
                Case SortSettings.flexSortGenericAscending, SortSettings.flexSortGenericDescending
                    If IsNumber(a, da) AndAlso IsNumber(b, db) Then
                        r = da.CompareTo(db)
                    Else
                        r = String.Compare(a, b, StringComparison.CurrentCulture)
                    End If
                Case SortSettings.flexSortNumericAscending, SortSettings.flexSortNumericDescending
                    r = Microsoft.VisualBasic.Val(a).CompareTo(Microsoft.VisualBasic.Val(b))
                Case SortSettings.flexSortStringNoCaseAscending, SortSettings.flexSortStringNoCaseDescending
                    r = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
                Case Else
                    r = String.Compare(a, b, StringComparison.CurrentCulture)
            End Select
            Return If(CInt(how) Mod 2 = 0, -r, r)
        End Function

        ' ---- layout ----

        ' Row heights come from the font's size, not its line spacing, which for Mono's stand-in
        ' fonts is taller than the Windows fonts the program's layout was made for.
        Private Sub MeasureFonts()
            fontPx = LinePx(Font)
            fixedFontPx = LinePx(FontFixed)
            If boldFont IsNot Nothing Then boldFont.Dispose()
            If boldFixedFont IsNot Nothing Then boldFixedFont.Dispose()
            boldFont = Nothing : boldFixedFont = Nothing
        End Sub

        Private Shared Function LinePx(ByVal f As Font) As Integer
            Return CInt(Math.Round(f.SizeInPoints * 96.0 / 72.0 * 1.2))
        End Function

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            MeasureFonts()
            Changed()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        Private Function DefaultRowPx(ByVal row As Integer) As Integer
            Return If(row < _fixedRows, Math.Max(fontPx, fixedFontPx), fontPx) + 3
        End Function

        Private Function RowPx(ByVal row As Integer) As Integer
            Dim h As Integer = rowList(row).Height
            If h = 0 Then Return 0
            Dim px As Integer = If(h < 0, DefaultRowPx(row), CInt(Math.Round(h / Twips, MidpointRounding.AwayFromZero)))
            Return Math.Max(px, CInt(Math.Round(_rowHeightMin / Twips, MidpointRounding.AwayFromZero)))
        End Function

        Private Function ColPx(ByVal col As Integer) As Integer
            Dim w As Integer = colList(col).Width
            Return If(w < 0, CInt(DefaultColTwips / Twips), CInt(Math.Round(w / Twips, MidpointRounding.AwayFromZero)))
        End Function

        ' Largest TopRow that still fills an area of the given height (fixed rows included).
        Private Function MaxTopFor(ByVal height As Integer) As Integer
            If rowList.Count - 1 <= _fixedRows Then Return _fixedRows
            Dim avail As Integer = height
            For r As Integer = 0 To _fixedRows - 1
                avail -= RowPx(r)
            Next
            Dim top As Integer = rowList.Count - 1
            Dim sum As Integer = RowPx(top)
            While top > _fixedRows AndAlso sum + RowPx(top - 1) <= avail
                top -= 1
                sum += RowPx(top)
            End While
            Return top
        End Function

        Private Function MaxLeftFor(ByVal width As Integer) As Integer
            If colList.Count - 1 <= FixedCols Then Return FixedCols
            Dim avail As Integer = width
            For c As Integer = 0 To FixedCols - 1
                avail -= ColPx(c)
            Next
            Dim left As Integer = colList.Count - 1
            Dim sum As Integer = ColPx(left)
            While left > FixedCols AndAlso sum + ColPx(left - 1) <= avail
                left -= 1
                sum += ColPx(left)
            End While
            Return left
        End Function

        Private Function DataRect() As Rectangle
            Dim w As Integer = ClientSize.Width - 2 * Border - If(vOn, vsb.Width, 0)
            Dim h As Integer = ClientSize.Height - 2 * Border - If(hOn, hsb.Height, 0)
            Return New Rectangle(Border, Border, Math.Max(0, w), Math.Max(0, h))
        End Function

        ' Works out which scroll bars are needed, clamps TopRow/LeftCol and places the bars.
        Private Sub EnsureLayout()
            If Not layoutDirty Then Return
            layoutDirty = False
            Dim w As Integer = ClientSize.Width - 2 * Border
            Dim h As Integer = ClientSize.Height - 2 * Border
            Dim vw As Integer = SystemInformation.VerticalScrollBarWidth
            Dim hh As Integer = SystemInformation.HorizontalScrollBarHeight
            Dim allowV As Boolean = (_scrollBars And ScrollBarsSettings.flexScrollBarVertical) <> 0
            Dim allowH As Boolean = (_scrollBars And ScrollBarsSettings.flexScrollBarHorizontal) <> 0
            vOn = False : hOn = False
            For pass As Integer = 1 To 2
                vOn = allowV AndAlso MaxTopFor(h - If(hOn, hh, 0)) > _fixedRows
                hOn = allowH AndAlso MaxLeftFor(w - If(vOn, vw, 0)) > FixedCols
            Next
            Dim maxTop As Integer = MaxTopFor(h - If(hOn, hh, 0))
            Dim maxLeft As Integer = MaxLeftFor(w - If(vOn, vw, 0))
            _topRow = Math.Max(_fixedRows, Math.Min(_topRow, maxTop))
            _leftCol = Math.Max(FixedCols, Math.Min(_leftCol, maxLeft))
            syncing = True
            Try
                If vOn Then
                    vsb.SetBounds(ClientSize.Width - Border - vw, Border, vw, Math.Max(0, h - If(hOn, hh, 0)))
                    SetBar(vsb, _fixedRows, maxTop, rowList.Count - maxTop, _topRow)
                End If
                If hOn Then
                    hsb.SetBounds(Border, ClientSize.Height - Border - hh, Math.Max(0, w - If(vOn, vw, 0)), hh)
                    SetBar(hsb, FixedCols, maxLeft, colList.Count - maxLeft, _leftCol)
                End If
                vsb.Visible = vOn
                hsb.Visible = hOn
            Finally
                syncing = False
            End Try
        End Sub

        Private Shared Sub SetBar(ByVal bar As ScrollBar, ByVal min As Integer, ByVal maxValue As Integer, ByVal page As Integer, ByVal value As Integer)
            page = Math.Max(1, page)
            bar.Minimum = 0 : bar.Value = 0
            bar.Maximum = maxValue + page - 1
            bar.Minimum = min
            bar.LargeChange = page
            bar.SmallChange = 1
            bar.Value = value
        End Sub

        Private Sub SetTopRow(ByVal value As Integer)
            EnsureLayout()
            Dim h As Integer = ClientSize.Height - 2 * Border - If(hOn, hsb.Height, 0)
            Dim v As Integer = Math.Max(_fixedRows, Math.Min(value, MaxTopFor(h)))
            If v = _topRow Then Return
            _topRow = v
            If vOn Then
                syncing = True
                Try
                    If v >= vsb.Minimum AndAlso v <= vsb.Maximum Then vsb.Value = v
                Finally
                    syncing = False
                End Try
            End If
            Invalidate()
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End Sub

        ' Like the ActiveX grid's default (ScrollTrack off), the cells move when the thumb is
        ' released, not while it is dragged.
        Private Sub BarScroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
            If syncing OrElse e.Type = ScrollEventType.ThumbTrack Then Return
            If sender Is vsb Then
                SetTopRow(e.NewValue)
                e.NewValue = _topRow
            Else
                ' Only vertical scrolling raises Scroll here. Moving the horizontal bar changes
                ' the left column without an event and with no LeftCol property to read it, while
                ' the ActiveX grid raises Scroll for both directions.
                _leftCol = Math.Max(FixedCols, Math.Min(e.NewValue, colList.Count - 1))
                Invalidate()
            End If
        End Sub

        Private Function VisibleRows(ByVal area As Rectangle) As List(Of Band)
            Dim list As New List(Of Band)
            Dim y As Integer = area.Top
            For r As Integer = 0 To rowList.Count - 1
                If r >= _fixedRows AndAlso r < _topRow Then Continue For
                If y >= area.Bottom Then Exit For
                Dim h As Integer = RowPx(r)
                If h > 0 Then list.Add(New Band With {.Index = r, .Pos = y, .Size = h})
                y += h
            Next
            Return list
        End Function

        Private Function VisibleCols(ByVal area As Rectangle) As List(Of Band)
            Dim list As New List(Of Band)
            Dim x As Integer = area.Left
            For c As Integer = 0 To colList.Count - 1
                If c >= FixedCols AndAlso c < _leftCol Then Continue For
                If x >= area.Right Then Exit For
                Dim w As Integer = ColPx(c)
                If w > 0 Then list.Add(New Band With {.Index = c, .Pos = x, .Size = w})
                x += w
            Next
            Return list
        End Function

        ' Sets MouseRow/MouseCol from a point; True when the point is on a drawn cell.
        Private Function HitTest(ByVal x As Integer, ByVal y As Integer) As Boolean
            EnsureLayout()
            Dim area As Rectangle = DataRect()
            Dim inRow As Boolean = False, inCol As Boolean = False
            Dim rs As List(Of Band) = VisibleRows(area)
            If rs.Count = 0 Then
                _mouseRow = 0
            ElseIf y < rs(0).Pos Then
                _mouseRow = rs(0).Index
            Else
                _mouseRow = rowList.Count - 1
                For Each s As Band In rs
                    If y < s.Pos + s.Size Then _mouseRow = s.Index : inRow = True : Exit For
                Next
            End If
            Dim cs As List(Of Band) = VisibleCols(area)
            If cs.Count = 0 Then
                _mouseCol = 0
            ElseIf x < cs(0).Pos Then
                _mouseCol = cs(0).Index
            Else
                _mouseCol = cs(cs.Count - 1).Index
                For Each s As Band In cs
                    If x < s.Pos + s.Size Then _mouseCol = s.Index : inCol = True : Exit For
                Next
            End If
            Return inRow AndAlso inCol
        End Function

        ' ---- mouse ----

        Private Shared Function ButtonCode(ByVal b As MouseButtons) As Short
            Select Case b
                Case MouseButtons.Left : Return 1
                Case MouseButtons.Right : Return 2
                Case MouseButtons.Middle : Return 4
            End Select
            Return 0
        End Function

        Private Shared Function ShiftCode() As Short
            Dim k As Keys = Control.ModifierKeys
            Return CShort(If((k And Keys.Shift) <> 0, 1, 0) Or If((k And Keys.Control) <> 0, 2, 0) Or If((k And Keys.Alt) <> 0, 4, 0))
        End Function

        ' A double-click gives MouseDown, MouseUp, DblClick, MouseUp as the ActiveX grid did: the
        ' second press raises no MouseDown, and its release raises DblClick, then MouseUp.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus AndAlso Not Focused Then Focus()
            Dim onCell As Boolean = HitTest(e.X, e.Y)
            Dim isDouble As Boolean = False
            If e.Button = MouseButtons.Left Then
                Dim tick As Integer = Environment.TickCount
                Dim near As Boolean = Math.Abs(e.X - lastLeftPos.X) <= SystemInformation.DoubleClickSize.Width AndAlso
                                      Math.Abs(e.Y - lastLeftPos.Y) <= SystemInformation.DoubleClickSize.Height
                isDouble = Not lastWasDouble AndAlso (e.Clicks >= 2 OrElse (near AndAlso tick - lastLeftDown <= SystemInformation.DoubleClickTime))
                lastWasDouble = isDouble
                lastLeftDown = tick
                lastLeftPos = e.Location
                If onCell AndAlso _mouseRow >= _fixedRows AndAlso _mouseCol >= FixedCols Then
                    _row = _mouseRow : _col = _mouseCol
                End If
            End If
            If isDouble Then
                dblPending = True
                Return
            End If
            RaiseEvent MouseDownEvent(Me, New DMSHFlexGridEvents_MouseDownEvent(ButtonCode(e.Button), ShiftCode(), e.X, e.Y))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Capture = False
            HitTest(e.X, e.Y)
            If dblPending Then
                dblPending = False
                RaiseEvent DblClick(Me, EventArgs.Empty)
            End If
            RaiseEvent MouseUpEvent(Me, New DMSHFlexGridEvents_MouseUpEvent(ButtonCode(e.Button), ShiftCode(), e.X, e.Y))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            HitTest(e.X, e.Y)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim notches As Integer = Math.Max(1, Math.Abs(e.Delta) \ 120)
            SetTopRow(_topRow - Math.Sign(e.Delta) * 3 * notches)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = &H7B Then Return          ' WM_CONTEXTMENU: the program opens its menu itself
            MyBase.WndProc(m)
        End Sub

        ' ---- painting ----

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            Using b As New SolidBrush(_backColorBkg)
                g.FillRectangle(b, ClientRectangle)
            End Using
            Dim area As Rectangle = DataRect()
            Dim rs As List(Of Band) = VisibleRows(area)
            Dim cs As List(Of Band) = VisibleCols(area)
            Dim state As System.Drawing.Drawing2D.GraphicsState = g.Save()
            g.SetClip(area)
            For Each r As Band In rs
                For Each c As Band In cs
                    DrawCell(g, r.Index, c.Index, New Rectangle(c.Pos, r.Pos, c.Size, r.Size))
                Next
            Next
            g.Restore(state)
            If vOn AndAlso hOn Then
                g.FillRectangle(SystemBrushes.Control, vsb.Left, hsb.Top, vsb.Width, hsb.Height)
            End If
            ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal rect As Rectangle)
            Dim cell As Cell = rowList(row).Cells(col)
            Dim fixedCell As Boolean = IsFixed(row, col)
            Dim back As Color = If(fixedCell, SystemColors.Control, BackColor)
            Dim fore As Color = If(fixedCell, SystemColors.ControlText, ForeColor)
            If cell IsNot Nothing AndAlso Not cell.BackColor.IsEmpty Then back = cell.BackColor
            If cell IsNot Nothing AndAlso Not cell.ForeColor.IsEmpty Then fore = cell.ForeColor
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rect)
            End Using
            Dim inner As New Rectangle(rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
            If cell IsNot Nothing AndAlso cell.Picture IsNot Nothing AndAlso inner.Width > 0 AndAlso inner.Height > 0 Then
                Try
                    Dim img As Image = cell.Picture
                    Dim pos As Point = Place(inner, img.Width, img.Height, cell.PictureAlignment)
                    Dim state As System.Drawing.Drawing2D.GraphicsState = g.Save()
                    g.SetClip(inner, System.Drawing.Drawing2D.CombineMode.Intersect)
                    g.DrawImage(img, New Rectangle(pos.X, pos.Y, img.Width, img.Height))
                    g.Restore(state)
                Catch ex As Exception
                End Try
            End If
            Dim s As String = If(cell Is Nothing, "", cell.Text)
            If s.Length > 0 AndAlso inner.Width > 4 Then
                Dim align As Integer = colList(col).Align
                If row < _fixedRows AndAlso colList(col).FixedAlign >= 0 Then align = colList(col).FixedAlign
                Dim d As Double
                If align < 0 OrElse align > 8 Then align = If(IsNumber(s, d), 7, 1)
                Using sf As New StringFormat(StringFormatFlags.NoWrap)
                    sf.Alignment = CType(align \ 3, StringAlignment)
                    sf.LineAlignment = CType(align Mod 3, StringAlignment)
                    sf.Trimming = StringTrimming.None
                    Using b As New SolidBrush(fore)
                        g.DrawString(s, CellFont(row < _fixedRows, cell.Bold), b,
                                     New RectangleF(inner.X + 2, inner.Y, inner.Width - 4, inner.Height), sf)
                    End Using
                End Using
            End If
            Dim right As Integer = rect.Right - 1, bottom As Integer = rect.Bottom - 1
            If Not fixedCell Then
                ' Lines between non-fixed cells are always flat and silver here. The stub has no
                ' GridLines or GridColor property, which the ActiveX grid uses to style these
                ' lines.
                g.DrawLine(Pens.Silver, right, rect.Top, right, bottom)
                g.DrawLine(Pens.Silver, rect.Left, bottom, right, bottom)
            ElseIf _gridLinesFixed = GridLineSettings.flexGridFlat Then
                Using p As New Pen(_gridColorFixed)
                    g.DrawLine(p, right, rect.Top, right, bottom)
                    g.DrawLine(p, rect.Left, bottom, right, bottom)
                End Using
            ElseIf _gridLinesFixed <> GridLineSettings.flexGridNone Then
                Dim inset As Boolean = _gridLinesFixed = GridLineSettings.flexGridInset
                Dim tl As Pen = If(inset, SystemPens.ControlDark, SystemPens.ControlLightLight)
                Dim br As Pen = If(inset, SystemPens.ControlLightLight, SystemPens.ControlDark)
                g.DrawLine(tl, rect.Left, rect.Top, right, rect.Top)
                g.DrawLine(tl, rect.Left, rect.Top, rect.Left, bottom)
                g.DrawLine(br, right, rect.Top, right, bottom)
                g.DrawLine(br, rect.Left, bottom, right, bottom)
            End If
        End Sub

        Private Shared Function Place(ByVal area As Rectangle, ByVal w As Integer, ByVal h As Integer, ByVal align As AlignmentSettings) As Point
            Dim a As Integer = If(align < 0 OrElse align > 8, 1, CInt(align))
            Dim x As Integer = area.Left + (area.Width - w) * (a \ 3) \ 2
            Dim y As Integer = area.Top + (area.Height - h) * (a Mod 3) \ 2
            Return New Point(x, y)
        End Function

        Private Function CellFont(ByVal fixedRow As Boolean, ByVal bold As Boolean) As Font
            Dim f As Font = If(fixedRow, FontFixed, Font)
            If Not bold OrElse f.Bold Then Return f
            If fixedRow Then
                If boldFixedFont Is Nothing Then boldFixedFont = New Font(f, f.Style Or FontStyle.Bold)
                Return boldFixedFont
            End If
            If boldFont Is Nothing Then boldFont = New Font(f, f.Style Or FontStyle.Bold)
            Return boldFont
        End Function

    End Class

End Namespace
