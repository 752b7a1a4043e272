' Stand-in for the FarPoint Spread grid control, which cannot be had here. Each sheet keeps its
' cells, columns and rows in memory (values and texts, styles, simple R1C1 sum/difference
' formulas), and the framework's DataGridView does the showing of the active sheet.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports FarPoint.Win.Spread.CellType

Namespace FarPoint.Win.Spread.Model

    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

End Namespace

Namespace FarPoint.Win.Spread.CellType

    Public Enum DateTimeFormat
        UserDefined
    End Enum

    Public Enum DateTimeEditorValue
        [String]
    End Enum

    Public Enum CharacterSet
        Numeric
    End Enum

    ' Base of the cell types: turns a value into its shown text and a typed text into a value.
    Public MustInherit Class BaseCellType
        Friend Overridable Function Format(value As Object) As String
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        Friend Overridable Function Parse(text As String) As Object
            Return text
        End Function
    End Class

    Public Class NumberCellType
        Inherits BaseCellType
        Public Property DecimalPlaces As Integer = 2
        Public Property MaximumValue As Double = 99999999999999.0
        Public Property MinimumValue As Double = -99999999999999.0

        ' Numbers are shown with DecimalPlaces decimals and no grouping, e.g. 1234.5 -> "1234.50".
        Friend Overrides Function Format(value As Object) As String
            Dim d As Double
            If SheetView.TryNumber(value, d) Then Return d.ToString("F" & Math.Max(0, DecimalPlaces), CultureInfo.CurrentCulture)
            Return MyBase.Format(value)
        End Function

        Friend Overrides Function Parse(text As String) As Object
            Dim d As Double
            If Double.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            Return text
        End Function
    End Class

    Public Class TextCellType
        Inherits BaseCellType
        Public Property CharacterCasing As CharacterCasing
        Public Property CharacterSet As CharacterSet
        Public Property MaxLength As Integer = 255
        Public Property Multiline As Boolean
        Public Property WordWrap As Boolean
    End Class

    ' The editor value is a string, so a typed text stays the value; a Date value is shown
    ' with UserDefinedFormat.
    Public Class DateTimeCellType
        Inherits BaseCellType
        Public Property Calendar As System.Globalization.Calendar
        Public Property CalendarDayFont As Font
        Public Property CalendarSurroundingDaysColor As Color
        Public Property DateDefault As Date
        Public Property TimeDefault As Date
        Public Property DateTimeFormat As DateTimeFormat
        Public Property EditorValue As DateTimeEditorValue
        Public Property UserDefinedFormat As String

        Friend Overrides Function Format(value As Object) As String
            If TypeOf value Is Date Then Return CDate(value).ToString(If(String.IsNullOrEmpty(UserDefinedFormat), "d", UserDefinedFormat), CultureInfo.CurrentCulture)
            Return MyBase.Format(value)
        End Function
    End Class

End Namespace

Namespace FarPoint.Win.Spread

    Public Enum ScrollBarPolicy
        AsNeeded
        Never
    End Enum

    ' General (the default) aligns numbers right and text left.
    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
    End Enum

    Public Enum GridLineType
        Flat
    End Enum

    Public Enum OperationMode
        Normal
        [ReadOnly]
    End Enum

    Public Class TipAppearance
        Public Property BackColor As Color
        Public Property Font As Font
        Public Property ForeColor As Color
    End Class

    Public Class GridLine
        Public Sub New(lineType As GridLineType, lineColor As Color)
            Type = lineType
            Color = lineColor
        End Sub

        Public ReadOnly Property Type As GridLineType
        Public ReadOnly Property Color As Color
    End Class

    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property Font As Font
        Public Property Parent As String
    End Class

    ' One cell of a sheet or of its column header. Setting Value keeps it; Text is the value as the
    ' cell type shows it, and setting Text stores the text (a number for a number cell).
    Public Class Cell
        Private ReadOnly sheet As SheetView
        Private ReadOnly header As Boolean
        Friend ReadOnly RowIndex As Integer
        Friend ReadOnly ColumnIndex As Integer
        Private _value As Object
        Private _formula As String
        Private _note As String
        Private _font As Font
        Private _backColor As Color = Color.Empty
        Private _cellType As BaseCellType
        Private _columnSpan As Integer = 1
        Private _hAlign As CellHorizontalAlignment
        Private _vAlign As CellVerticalAlignment

        Friend Sub New(sheet As SheetView, header As Boolean, row As Integer, column As Integer)
            Me.sheet = sheet
            Me.header = header
            RowIndex = row
            ColumnIndex = column
        End Sub

        ' A formula cell's value is worked out from the cells it names each time it is read.
        Public Property Value As Object
            Get
                If Not String.IsNullOrEmpty(_formula) Then Return sheet.Evaluate(Me)
                Return _value
            End Get
            Set(value As Object)
                _value = value
                sheet.OnChanged()
            End Set
        End Property

        Public Property Text As String
            Get
                Dim v = Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
                Dim t = EffectiveCellType()
                Return If(t Is Nothing, Convert.ToString(v, CultureInfo.CurrentCulture), t.Format(v))
            End Get
            Set(value As String)
                Dim t = EffectiveCellType()
                If String.IsNullOrEmpty(value) Then
                    _value = Nothing
                Else
                    _value = If(t Is Nothing, value, t.Parse(value))
                End If
                sheet.OnChanged()
            End Set
        End Property

        Public Property Formula As String
            Get
                Return If(_formula, "")
            End Get
            Set(value As String)
                _formula = If(value, "").TrimStart("="c)
                sheet.OnChanged()
            End Set
        End Property

        Public Property Note As String
            Get
                Return If(_note, "")
            End Get
            Set(value As String)
                _note = value
                sheet.OnChanged()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                sheet.OnChanged()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                sheet.OnChanged()
            End Set
        End Property

        Public Property CellType As BaseCellType
            Get
                Return _cellType
            End Get
            Set(value As BaseCellType)
                _cellType = value
                sheet.OnChanged()
            End Set
        End Property

        Public Property ColumnSpan As Integer
            Get
                Return _columnSpan
            End Get
            Set(value As Integer)
                ' The span is only stored, and Rebuild never merges grid cells. Spread draws the
                ' cell across this many columns.
                _columnSpan = Math.Max(1, value)
                sheet.OnChanged()
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return _hAlign
            End Get
            Set(value As CellHorizontalAlignment)
                _hAlign = value
                sheet.OnChanged()
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return _vAlign
            End Get
            Set(value As CellVerticalAlignment)
                _vAlign = value
                sheet.OnChanged()
            End Set
        End Property

        ' The cell's own type, else its column's (header cells have only their own).
        Friend Function EffectiveCellType() As BaseCellType
            If _cellType IsNot Nothing OrElse header Then Return _cellType
            Return sheet.Columns(ColumnIndex).CellType
        End Function

        Friend Function EffectiveAlignment() As CellHorizontalAlignment
            If _hAlign <> CellHorizontalAlignment.General OrElse header Then Return _hAlign
            Return sheet.Columns(ColumnIndex).HorizontalAlignment
        End Function

        ' ClearRange with dataOnly: the value and formula go, the formatting stays.
        Friend Sub ClearData()
            _value = Nothing
            _formula = Nothing
        End Sub
    End Class

    Public Class Column
        Private ReadOnly sheet As SheetView
        Private ReadOnly index As Integer
        Private _label As String
        Private _width As Single = 60
        Private _visible As Boolean = True
        Private _cellType As BaseCellType
        Private _hAlign As CellHorizontalAlignment

        ' sheet is Nothing for the row header's column.
        Friend Sub New(sheet As SheetView, index As Integer)
            Me.sheet = sheet
            Me.index = index
        End Sub

        ' The label is the column header's cell above the column, so both ways of setting it agree.
        Public Property Label As String
            Get
                If sheet Is Nothing Then Return If(_label, "")
                Return sheet.ColumnHeader.Cells(0, index).Text
            End Get
            Set(value As String)
                If sheet Is Nothing Then _label = value Else sheet.ColumnHeader.Cells(0, index).Value = value
            End Set
        End Property

        Public Property Width As Single
            Get
                Return _width
            End Get
            Set(value As Single)
                _width = value
                sheet?.OnChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                sheet?.OnChanged()
            End Set
        End Property

        Public Property CellType As BaseCellType
            Get
                Return _cellType
            End Get
            Set(value As BaseCellType)
                _cellType = value
                sheet?.OnChanged()
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return _hAlign
            End Get
            Set(value As CellHorizontalAlignment)
                _hAlign = value
                sheet?.OnChanged()
            End Set
        End Property

        Public Property AllowAutoFilter As Boolean
        ''' <summary>
        ''' This setting is only stored: Rebuild never passes it to the grid's columns, so the user
        ''' can still resize a column set to False. Spread blocks resizing for such a column.
        ''' </summary>
        Public Property Resizable As Boolean = True
    End Class

    Public Class Row
        Friend Const DefaultHeight As Single = 20
        Private ReadOnly sheet As SheetView
        Private ReadOnly header As Boolean
        Private ReadOnly index As Integer
        Friend HeightSet As Single

        Friend Sub New(sheet As SheetView, header As Boolean, index As Integer)
            Me.sheet = sheet
            Me.header = header
            Me.index = index
        End Sub

        Public Property Height As Single
            Get
                Return If(HeightSet > 0, HeightSet, DefaultHeight)
            End Get
            Set(value As Single)
                HeightSet = value
                sheet.OnChanged()
            End Set
        End Property

        ' The height that fits the tallest cell text of the row, wrapped to its column's width.
        Public Function GetPreferredHeight() As Single
            Dim h As Single = DefaultHeight
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                For c = 0 To sheet.ColumnCount - 1
                    Dim cell = sheet.FindCell(index, c, header)
                    If cell Is Nothing Then Continue For
                    Dim t = cell.Text
                    If t = "" Then Continue For
                    Dim f = If(cell.Font, If(sheet.DefaultStyle.Font, Control.DefaultFont))
                    h = Math.Max(h, g.MeasureString(t, f, Math.Max(1, CInt(sheet.Columns(c).Width) - 4)).Height + 6)
                Next
            End Using
            Return h
        End Function
    End Class

    Public Class CellCollection
        Private ReadOnly sheet As SheetView
        Private ReadOnly header As Boolean

        Friend Sub New(sheet As SheetView, header As Boolean)
            Me.sheet = sheet
            Me.header = header
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return sheet.GetCell(row, column, header)
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Return sheet.GetCell(row, column, header)
        End Function
    End Class

    Public Class ColumnCollection
        Private ReadOnly sheet As SheetView
        Friend ReadOnly Items As New Dictionary(Of Integer, Column)
        Private _default As Column

        Friend Sub New(sheet As SheetView)
            Me.sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Dim c As Column = Nothing
                If Not Items.TryGetValue(index, c) Then
                    c = New Column(sheet, index)
                    Items(index) = c
                End If
                Return c
            End Get
        End Property

        Public Function [Get](index As Integer) As Column
            Return Item(index)
        End Function

        Public ReadOnly Property [Default] As Column
            Get
                If _default Is Nothing Then _default = New Column(Nothing, -1)
                Return _default
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly sheet As SheetView
        Private ReadOnly header As Boolean
        Friend ReadOnly Items As New Dictionary(Of Integer, Row)

        Friend Sub New(sheet As SheetView, header As Boolean)
            Me.sheet = sheet
            Me.header = header
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Dim r As Row = Nothing
                If Not Items.TryGetValue(index, r) Then
                    r = New Row(sheet, header, index)
                    Items(index) = r
                End If
                Return r
            End Get
        End Property

        Public Function [Get](index As Integer) As Row
            Return Item(index)
        End Function
    End Class

    Public Class ColumnHeaderInfo
        Friend Sub New(sheet As SheetView)
            Cells = New CellCollection(sheet, True)
            Rows = New RowCollection(sheet, True)
        End Sub

        Public ReadOnly Property Cells As CellCollection
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property DefaultStyle As New StyleInfo
    End Class

    Public Class RowHeaderInfo
        Private ReadOnly sheet As SheetView
        Private _visible As Boolean = True

        Friend Sub New(sheet As SheetView)
            Me.sheet = sheet
        End Sub

        Public ReadOnly Property Columns As New ColumnCollection(Nothing)
        Public ReadOnly Property DefaultStyle As New StyleInfo

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                sheet.OnChanged()
            End Set
        End Property
    End Class

    Public Class SheetView
        Implements ISupportInitialize

        ' Raised on every change; the spread showing the sheet refreshes from it.
        Friend Event Changed As EventHandler

        Private Shared ReadOnly ReferencePattern As New Regex("([+-]?)\s*R(?:\[(-?\d+)\])?C(?:\[(-?\d+)\])?", RegexOptions.IgnoreCase)
        Private ReadOnly data As New Dictionary(Of Long, Cell)
        Private ReadOnly headerData As New Dictionary(Of Long, Cell)
        Private ReadOnly evaluating As New HashSet(Of Cell)
        Private _rowCount As Integer
        Private _columnCount As Integer
        Private _frozenColumnCount As Integer
        Private initCount As Integer

        Public Sub New()
            ' A new sheet here starts with no rows and no columns, unlike Spread, where a new
            ' sheet starts with 500 rows and 26 columns.
            Reset()
        End Sub

        Public ReadOnly Property Cells As CellCollection
        Public ReadOnly Property Columns As ColumnCollection
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property ColumnHeader As ColumnHeaderInfo
        Public ReadOnly Property RowHeader As RowHeaderInfo
        Public ReadOnly Property DefaultStyle As StyleInfo
        Public ReadOnly Property SheetCornerStyle As StyleInfo
        Public Property SheetName As String
        ''' <summary>
        ''' This setting is only stored: Evaluate always reads formula references in R1C1 form.
        ''' Spread, by contrast, reads formula references in A1 or R1C1 notation according to this
        ''' setting.
        ''' </summary>
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public Property GrayAreaBackColor As Color
        Public Property HorizontalGridLine As GridLine
        Public Property VerticalGridLine As GridLine
        ''' <summary>
        ''' This setting is only stored: the grid is made read-only in the constructor whatever the
        ''' mode. In Spread, Normal mode lets the user edit cells.
        ''' </summary>
        Public Property OperationMode As OperationMode

        ' Back to an empty sheet with no rows, columns or settings.
        Public Sub Reset()
            data.Clear()
            headerData.Clear()
            _Cells = New CellCollection(Me, False)
            _Columns = New ColumnCollection(Me)
            _Rows = New RowCollection(Me, False)
            _ColumnHeader = New ColumnHeaderInfo(Me)
            _RowHeader = New RowHeaderInfo(Me)
            _DefaultStyle = New StyleInfo
            _SheetCornerStyle = New StyleInfo
            _rowCount = 0
            _columnCount = 0
            _frozenColumnCount = 0
            HorizontalGridLine = Nothing
            VerticalGridLine = Nothing
            OperationMode = OperationMode.Normal
            OnChanged()
        End Sub

        ' Shrinking drops the rows past the new end; growing adds empty rows.
        Public Property RowCount As Integer
            Get
                Return _rowCount
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value < _rowCount Then
                    Drop(data, Function(k) (k >> 32) >= value)
                    For Each i In Rows.Items.Keys.Where(Function(k) k >= value).ToList()
                        Rows.Items.Remove(i)
                    Next
                End If
                _rowCount = value
                OnChanged()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return _columnCount
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value < _columnCount Then
                    Drop(data, Function(k) (k And &HFFFFFFFFL) >= value)
                    Drop(headerData, Function(k) (k And &HFFFFFFFFL) >= value)
                    For Each i In Columns.Items.Keys.Where(Function(k) k >= value).ToList()
                        Columns.Items.Remove(i)
                    Next
                End If
                _columnCount = value
                OnChanged()
            End Set
        End Property

        Public Property FrozenColumnCount As Integer
            Get
                Return _frozenColumnCount
            End Get
            Set(value As Integer)
                _frozenColumnCount = value
                OnChanged()
            End Set
        End Property

        ' dataOnly clears values and formulas and keeps the formatting; otherwise the cells go.
        Public Sub ClearRange(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer, dataOnly As Boolean)
            For Each k In data.Keys.ToList()
                Dim cell = data(k)
                If cell.RowIndex >= row AndAlso cell.RowIndex < row + rowCount AndAlso
                   cell.ColumnIndex >= column AndAlso cell.ColumnIndex < column + columnCount Then
                    If dataOnly Then cell.ClearData() Else data.Remove(k)
                End If
            Next
            OnChanged()
        End Sub

        ' An HTML table: a row of the visible columns' labels, then one row per sheet row.
        Public Sub SaveHtml(fileName As String)
            Dim cols = Enumerable.Range(0, ColumnCount).Where(Function(c) Columns(c).Visible).ToList()
            Dim sb As New StringBuilder()
            sb.AppendLine("<html><head><meta charset=""utf-8""></head><body>")
            sb.AppendLine("<table border=""1"">")
            sb.Append("<tr>")
            For Each c In cols
                sb.Append("<th>").Append(WebUtility.HtmlEncode(Columns(c).Label)).Append("</th>")
            Next
            sb.AppendLine("</tr>")
            For r = 0 To RowCount - 1
                sb.Append("<tr>")
                For Each c In cols
                    Dim cell = FindCell(r, c, False)
                    sb.Append("<td>").Append(WebUtility.HtmlEncode(If(cell Is Nothing, "", cell.Text))).Append("</td>")
                Next
                sb.AppendLine("</tr>")
            Next
            sb.AppendLine("</table></body></html>")
            File.WriteAllText(fileName, sb.ToString(), Encoding.UTF8)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initCount = Math.Max(0, initCount - 1)
            OnChanged()
        End Sub

        Friend Sub OnChanged()
            If initCount = 0 Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Private Shared Function Key(row As Integer, column As Integer) As Long
            Return (CLng(row) << 32) Or (CLng(column) And &HFFFFFFFFL)
        End Function

        Private Shared Sub Drop(store As Dictionary(Of Long, Cell), test As Func(Of Long, Boolean))
            For Each k In store.Keys.Where(test).ToList()
                store.Remove(k)
            Next
        End Sub

        Friend Function GetCell(row As Integer, column As Integer, header As Boolean) As Cell
            Dim store = If(header, headerData, data)
            Dim cell As Cell = Nothing
            If Not store.TryGetValue(Key(row, column), cell) Then
                cell = New Cell(Me, header, row, column)
                store(Key(row, column)) = cell
            End If
            Return cell
        End Function

        Friend Function FindCell(row As Integer, column As Integer, header As Boolean) As Cell
            Dim cell As Cell = Nothing
            If header Then headerData.TryGetValue(Key(row, column), cell) Else data.TryGetValue(Key(row, column), cell)
            Return cell
        End Function

        ' Sums the R1C1 references of the formula (R[n]C, RC[m], R[n]C[m]) with their signs; an
        ' empty or non-numeric cell counts 0, and a circular reference gives 0.
        Friend Function Evaluate(cell As Cell) As Double
            ' Only signed cell references are added up here. Any other part of the formula, such
            ' as functions, constants or products, is skipped without an error. Spread's
            ' calculation engine evaluates the full formula instead.
            If Not evaluating.Add(cell) Then Return 0
            Try
                Dim sum As Double = 0
                For Each m As Match In ReferencePattern.Matches(cell.Formula)
                    Dim r = cell.RowIndex + If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
                    Dim c = cell.ColumnIndex + If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
                    Dim other = FindCell(r, c, False)
                    Dim d As Double
                    If other IsNot Nothing AndAlso TryNumber(other.Value, d) Then sum += If(m.Groups(1).Value = "-", -d, d)
                Next
                Return sum
            Finally
                evaluating.Remove(cell)
            End Try
        End Function

        Friend Shared Function TryNumber(value As Object, ByRef result As Double) As Boolean
            If value Is Nothing Then Return False
            If TypeOf value Is String Then Return Double.TryParse(CStr(value), NumberStyles.Any, CultureInfo.CurrentCulture, result)
            Dim code = Convert.GetTypeCode(value)
            If code < TypeCode.SByte OrElse code > TypeCode.Decimal Then Return False
            result = Convert.ToDouble(value, CultureInfo.InvariantCulture)
            Return True
        End Function
    End Class

    Public Class SheetViewCollection
        Private ReadOnly owner As FpSpread
        Friend ReadOnly Items As New List(Of SheetView)

        Friend Sub New(owner As FpSpread)
            Me.owner = owner
        End Sub

        Public Sub AddRange(sheets As SheetView())
            For Each s In sheets
                Items.Add(s)
                AddHandler s.Changed, AddressOf owner.OnSheetChanged
                If owner.ActiveSheet Is Nothing Then owner.ActiveSheet = s
            Next
        End Sub
    End Class

    ' Shows the active sheet in a docked, read-only DataGridView. Changes are gathered and the grid
    ' is rebuilt once, after the code making them has finished (or when the handle is created).
    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly grid As New DataGridView()
        Private _activeSheet As SheetView
        Private initCount As Integer
        Private dirty As Boolean
        Private queued As Boolean

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Sheets = New SheetViewCollection(Me)
            grid.Dock = DockStyle.Fill
            grid.ReadOnly = True
            grid.AutoGenerateColumns = False
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = False
            grid.AllowUserToResizeRows = False
            grid.BackgroundColor = SystemColors.Window
            grid.EnableHeadersVisualStyles = False
            grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
            Controls.Add(grid)
        End Sub

        Public Property About As String
        ''' <summary>
        ''' Both scroll bar policies are only stored and never reach the grid, so Never hides no
        ''' scroll bar here, unlike Spread.
        ''' </summary>
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property TextTipAppearance As TipAppearance
        Public ReadOnly Property Sheets As SheetViewCollection

        Public Property BorderStyle As System.Windows.Forms.BorderStyle
            Get
                Return grid.BorderStyle
            End Get
            Set(value As System.Windows.Forms.BorderStyle)
                grid.BorderStyle = value
            End Set
        End Property

        Public Property ActiveSheet As SheetView
            Get
                Return _activeSheet
            End Get
            Set(value As SheetView)
                _activeSheet = value
                RequestRefresh()
            End Set
        End Property

        ' The grid starts at the first unfrozen column and has one viewport, so these need nothing.
        Public Sub SetViewportLeftColumn(rowViewportIndex As Integer, columnViewportIndex As Integer, column As Integer)
        End Sub

        ''' <summary>
        ''' This body is empty, so the active viewport never changes here. Spread makes the given
        ''' viewport the active one.
        ''' </summary>
        Public Sub SetActiveViewport(sheetIndex As Integer, rowViewportIndex As Integer, columnViewportIndex As Integer)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initCount = Math.Max(0, initCount - 1)
            RequestRefresh()
        End Sub

        Friend Sub OnSheetChanged(sender As Object, e As EventArgs)
            If sender Is _activeSheet Then RequestRefresh()
        End Sub

        Private Sub RequestRefresh()
            dirty = True
            If initCount > 0 OrElse queued OrElse Not IsHandleCreated Then Return
            queued = True
            BeginInvoke(New MethodInvoker(AddressOf Rebuild))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If dirty AndAlso initCount = 0 Then Rebuild()
        End Sub

        Private Shared Sub SetBackColor(style As DataGridViewCellStyle, color As Color)
            If color.A = 255 Then style.BackColor = color
        End Sub

        Private Shared Function ToAlignment(h As CellHorizontalAlignment, v As CellVerticalAlignment, t As BaseCellType) As DataGridViewContentAlignment
            If h = CellHorizontalAlignment.General Then h = If(TypeOf t Is NumberCellType, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left)
            Dim top = (v = CellVerticalAlignment.Top)
            Select Case h
                Case CellHorizontalAlignment.Center : Return If(top, DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter)
                Case CellHorizontalAlignment.Right : Return If(top, DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight)
                Case Else : Return If(top, DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.MiddleLeft)
            End Select
        End Function

        Private Shared Function Wraps(t As BaseCellType) As Boolean
            Dim text = TryCast(t, TextCellType)
            Return text IsNot Nothing AndAlso (text.WordWrap OrElse text.Multiline)
        End Function

        Private Sub Rebuild()
            queued = False
            dirty = False
            Dim s = _activeSheet
            grid.Rows.Clear()
            grid.Columns.Clear()
            If s Is Nothing Then Return
            ' Row headers stay blank here, because no row header text is ever set. Spread numbers
            ' its rows 1, 2, 3 by default.
            grid.RowHeadersVisible = s.RowHeader.Visible
            grid.ColumnHeadersHeight = Math.Max(4, CInt(s.ColumnHeader.Rows(0).Height))
            SetBackColor(grid.ColumnHeadersDefaultCellStyle, s.ColumnHeader.DefaultStyle.BackColor)
            SetBackColor(grid.RowHeadersDefaultCellStyle, s.RowHeader.DefaultStyle.BackColor)
            If s.DefaultStyle.Font IsNot Nothing Then grid.DefaultCellStyle.Font = s.DefaultStyle.Font
            ' Only the horizontal grid line colour reaches the grid, and it is used for both
            ' directions. VerticalGridLine is ignored, unlike in Spread, where each direction has
            ' its own line.
            If s.HorizontalGridLine IsNot Nothing AndAlso s.HorizontalGridLine.Color.A = 255 Then grid.GridColor = s.HorizontalGridLine.Color
            For c = 0 To s.ColumnCount - 1
                Dim col = s.Columns(c)
                Dim gc As New DataGridViewTextBoxColumn()
                gc.HeaderText = col.Label
                gc.Width = Math.Max(5, CInt(col.Width))
                gc.Visible = col.Visible
                gc.SortMode = DataGridViewColumnSortMode.NotSortable
                gc.DefaultCellStyle.Alignment = ToAlignment(col.HorizontalAlignment, CellVerticalAlignment.General, col.CellType)
                If Wraps(col.CellType) Then gc.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                Dim headerCell = s.FindCell(0, c, True)
                If headerCell IsNot Nothing AndAlso headerCell.Font IsNot Nothing Then gc.HeaderCell.Style.Font = headerCell.Font
                grid.Columns.Add(gc)
                If c < s.FrozenColumnCount Then gc.Frozen = True
            Next
            Dim rows(s.RowCount - 1) As DataGridViewRow
            For r = 0 To s.RowCount - 1
                Dim gr As New DataGridViewRow()
                gr.CreateCells(grid)
                For c = 0 To s.ColumnCount - 1
                    Dim cell = s.FindCell(r, c, False)
                    If cell Is Nothing Then Continue For
                    Dim gcell = gr.Cells(c)
                    gcell.Value = cell.Text
                    If cell.Note <> "" Then gcell.ToolTipText = cell.Note
                    Dim t = cell.EffectiveCellType()
                    Dim align = ToAlignment(cell.EffectiveAlignment(), cell.VerticalAlignment, t)
                    If align <> grid.Columns(c).DefaultCellStyle.Alignment Then gcell.Style.Alignment = align
                    If cell.BackColor.A = 255 Then gcell.Style.BackColor = cell.BackColor
                    If cell.Font IsNot Nothing Then gcell.Style.Font = cell.Font
                    If cell.CellType IsNot Nothing AndAlso Wraps(t) Then gcell.Style.WrapMode = DataGridViewTriState.True
                Next
                Dim sr As Row = Nothing
                If s.Rows.Items.TryGetValue(r, sr) AndAlso sr.HeightSet > 0 Then gr.Height = Math.Max(3, CInt(sr.HeightSet))
                rows(r) = gr
            Next
            If rows.Length > 0 Then grid.Rows.AddRange(rows)
        End Sub
    End Class

End Namespace
