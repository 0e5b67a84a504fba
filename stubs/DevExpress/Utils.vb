' Stand-in for DevExpress (DevExpress.Utils, DevExpress.LookAndFeel), written for GardaTro on
' System.Windows.Forms: the appearance and format holders its controls set and read, and what
' GridControl and TreeList share: their base control CellGridControl and CellGrid, the painter (headers,
' row indicator, cells, selection, vertical scrolling and in-place editing of the bound rows' properties).
Option Strict On
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.Utils
    ''' <summary>
    ''' Imitates the DevExpress appearance holders and gives GridControl and TreeList one painter on
    ''' Windows Forms. CellGridControl forwards paint, resize, mouse, wheel and key events to its
    ''' CellGrid. CellGrid reads rows, columns, focus and selection from the subclass, fits the
    ''' columns to the width, scrolls the rows with a VScrollBar and edits a cell through an editor
    ''' control laid over it. HorzAlignment has no Far member, unlike the DevExpress enum.
    ''' </summary>
    Public Enum HorzAlignment
        [Default]
        Near
        Center
    End Enum
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum
    Public Class AppearanceOptions
        Public Property UseTextOptions As Boolean
        Public Property UseFont As Boolean
        Public Property UseBorderColor As Boolean
    End Class
    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property WordWrap As WordWrap
    End Class
    ''' <summary>
    ''' Colours and font of one part of a control. The defaults are stored values and never the owner's
    ''' ambient Font or BackColor: GardaTro's reports return Appearance.Row.Font as their own Font, so
    ''' asking the parent chain would come back here for ever.
    ''' </summary>
    Public Class AppearanceObject
        Friend Sub New()
            Me.New(SystemColors.Window)
        End Sub
        Friend Sub New(backColor As Color)
            Me.BackColor = backColor
        End Sub
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        ''' <summary>
        ''' The painter reads this Font whatever Options.UseFont says, and setting it leaves UseFont
        ''' unchanged. In DevExpress, setting an appearance's Font turns UseFont on, and the Font
        ''' takes effect only while UseFont is on.
        ''' </summary>
        Public Property Font As Font = Control.DefaultFont
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Friend ReadOnly Property Alignment As HorzAlignment
            Get
                Return If(Options.UseTextOptions, TextOptions.HAlignment, HorzAlignment.Default)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Nothing in this file reads Format. Display text comes from CellText, which by default calls
    ''' ToString and ignores it.
    ''' </summary>
    Public Class FormatInfo
        ''' <summary>Display text of a cell is String.Format(Format, "{0}", value).</summary>
        Public Property Format As IFormatProvider
    End Class

    ''' <summary>Reads the bound rows' properties by field name.</summary>
    Friend Module RowFields
        Friend Function FindField(row As Object, fieldName As String) As PropertyDescriptor
            If row Is Nothing OrElse String.IsNullOrEmpty(fieldName) Then Return Nothing
            Return TypeDescriptor.GetProperties(row).Find(fieldName, False)
        End Function
        ''' <summary>The field's value, Nothing where the row lacks it; "Column" on a row without such a
        ''' property (an item of a String()) is the row itself.</summary>
        Friend Function GetFieldValue(row As Object, fieldName As String) As Object
            Dim field As PropertyDescriptor = FindField(row, fieldName)
            If field IsNot Nothing Then Return field.GetValue(row)
            If fieldName = "Column" Then Return row
            Return Nothing
        End Function
    End Module

    ''' <summary>A visible column as the painter sees it, taken from a GridColumn or TreeListColumn.</summary>
    Friend Class CellColumn
        Friend FieldName, Caption As String
        Friend Width, MinWidth As Integer
        Friend FixedWidth, AllowEdit As Boolean
        Friend Editor As RepositoryItem
        Friend Format As IFormatProvider
        Friend CellAlignment, HeaderAlignment As HorzAlignment
        Friend Left As Integer
    End Class

    ''' <summary>
    ''' The control that GridControl and TreeList share: its CellGrid paints it and takes its mouse and keys.
    ''' </summary>
    Public MustInherit Class CellGridControl
        Inherits Control
        Implements ISupportInitialize
        Friend Cells As CellGrid

        Friend Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Cells.Paint(e.Graphics)
        End Sub
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Cells.Changed()
        End Sub
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Cells.MouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ' Scrolls by rows, not pixels: a standard wheel notch of 120 moves TopRow by 3. A
            ' negative Delta (wheel toward the user) raises TopRow. There is no horizontal
            ' scrolling, unlike DevExpress grids, which can scroll sideways.
            Cells.TopRow -= e.Delta \ 40
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Cells.KeyDown(e)
        End Sub
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return keyData = Keys.Up OrElse keyData = Keys.Down OrElse keyData = Keys.Left OrElse keyData = Keys.Right OrElse MyBase.IsInputKey(keyData)
        End Function
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, so properties set between them take
        ''' effect at once. DevExpress uses the pair to hold back layout and data updates until
        ''' EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Paints rows of cells in a control and lets the user focus, select and edit them. The columns share
    ''' the control's width (fixed-width columns keep theirs); rows scroll vertically. The control
    ''' supplies rows, columns, focus and selection and handles clicks.
    ''' </summary>
    Friend MustInherit Class CellGrid
        Protected ReadOnly Host As Control
        Private ReadOnly scrollBar As New VScrollBar With {.Visible = False}
        Private columns As New List(Of CellColumn)
        Private topRowIndex As Integer
        Private focusedColumnIndex As Integer
        Private editor As TextEdit
        Private editRow As Object
        Private editField As PropertyDescriptor
        Private editText As String
        Private syncingScrollBar As Boolean

        Protected Sub New(host As Control)
            Me.Host = host
            host.Controls.Add(scrollBar)
            AddHandler scrollBar.ValueChanged, Sub() If Not syncingScrollBar Then TopRow = scrollBar.Value
        End Sub

        Protected MustOverride ReadOnly Property RowCount As Integer
        Protected MustOverride Function GetRowObject(row As Integer) As Object
        Protected MustOverride Function GetColumns() As List(Of CellColumn)
        Protected MustOverride ReadOnly Property RowStyle As AppearanceObject
        Protected MustOverride ReadOnly Property EmptyStyle As AppearanceObject
        Protected MustOverride ReadOnly Property HorzLineStyle As AppearanceObject
        Protected MustOverride ReadOnly Property VertLineStyle As AppearanceObject
        Protected MustOverride ReadOnly Property FocusedRow As Integer
        Protected MustOverride Function IsSelected(row As Integer) As Boolean
        Protected MustOverride ReadOnly Property IndicatorWidth As Integer
        Protected MustOverride ReadOnly Property ShowHeaders As Boolean
        Protected MustOverride ReadOnly Property AutoRowHeight As Boolean
        Protected MustOverride Sub DrawIndicator(g As Graphics, row As Integer, bounds As Rectangle)
        ''' <summary>Focuses and selects after a click; True when the click is used up (no editing).</summary>
        Protected MustOverride Function ClickRow(row As Integer, e As MouseEventArgs, onButton As Boolean) As Boolean
        Protected MustOverride Sub MoveFocus(row As Integer)

        Protected Overridable Function CornerCaption() As String
            Return Nothing
        End Function
        Protected Overridable Function RowBackColor(row As Integer, back As Color) As Color
            Return back
        End Function
        Protected Overridable Function CellBackColor(row As Integer, back As Color) As Color
            Return back
        End Function
        ''' <summary>Left margin of the first column's text (the tree's level and expand button).</summary>
        Protected Overridable Function Indent(row As Integer) As Integer
            Return 0
        End Function
        Protected Overridable Sub DrawExpandButton(g As Graphics, row As Integer, bounds As Rectangle)
        End Sub
        Protected Overridable Function CellText(column As CellColumn, value As Object) As String
            Return If(value Is Nothing, "", value.ToString())
        End Function
        Protected Overridable Function KeyLeftRight(key As Keys) As Boolean
            Return False
        End Function

        Friend Property TopRow As Integer
            Get
                Return topRowIndex
            End Get
            Set(value As Integer)
                value = Math.Max(0, Math.Min(value, MaxTopRow()))
                If value = topRowIndex Then Return
                EndEdit(True)
                topRowIndex = value
                Changed()
            End Set
        End Property

        ''' <summary>Re-reads the layout after rows, columns or sizes changed, and repaints.</summary>
        Friend Sub Changed()
            Dim maxTop As Integer = MaxTopRow()
            topRowIndex = Math.Max(0, Math.Min(topRowIndex, maxTop))
            syncingScrollBar = True
            scrollBar.Visible = maxTop > 0
            If maxTop > 0 Then
                ' At the right of the rows, below the column headers.
                Dim top As Integer = HeaderHeight()
                scrollBar.SetBounds(Host.ClientSize.Width - scrollBar.Width, top, scrollBar.Width, Math.Max(0, Host.ClientSize.Height - top))
                Dim page As Integer = Math.Max(1, RowCount - maxTop)
                scrollBar.Value = 0
                scrollBar.LargeChange = page
                scrollBar.Maximum = maxTop + page - 1
                scrollBar.Value = topRowIndex
            End If
            syncingScrollBar = False
            Host.Invalidate()
        End Sub

        Friend Sub EnsureVisible(row As Integer)
            If row < 0 OrElse row >= RowCount Then Return
            If row < topRowIndex Then
                TopRow = row
                Return
            End If
            ' The lowest top row from which the rows down to this one fit.
            Dim view As Integer = ViewHeight()
            Dim top As Integer = row
            Dim height As Integer = RowHeight(row)
            While top > topRowIndex AndAlso height + RowHeight(top - 1) <= view
                top -= 1
                height += RowHeight(top)
            End While
            TopRow = top
        End Sub

        Private ReadOnly Property RowFont As Font
            Get
                Return RowStyle.Font
            End Get
        End Property
        Private Function BaseRowHeight() As Integer
            Return RowFont.Height + 6
        End Function
        ''' <summary>Mono draws wrapped text without the padding that MeasureText adds by default, so the
        ''' text is measured without it, or a cell that fits on one line would get a second one.</summary>
        Private Const MeasureFlags As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.NoPadding
        Private Function HeaderHeight() As Integer
            If Not ShowHeaders Then Return 0
            Dim height As Integer = BaseRowHeight()
            For Each column As CellColumn In columns
                Dim size As Size = TextRenderer.MeasureText(If(column.Caption, ""), RowFont, New Size(Math.Max(1, column.Width - 6), 0), MeasureFlags)
                height = Math.Max(height, size.Height + 8)
            Next
            Return height
        End Function
        Private Function RowHeight(row As Integer) As Integer
            Dim height As Integer = BaseRowHeight()
            If Not AutoRowHeight Then Return height
            Dim rowObject As Object = GetRowObject(row)
            For Each column As CellColumn In columns
                Dim text As String = CellText(column, GetFieldValue(rowObject, column.FieldName))
                Dim size As Size = TextRenderer.MeasureText(text, RowFont, New Size(Math.Max(1, column.Width - 6), 0), MeasureFlags)
                height = Math.Max(height, size.Height + 6)
            Next
            Return height
        End Function
        ''' <summary>Where a shown row's cell of the column bound to fieldName is drawn (the rows scrolled as they
        ''' are); an empty rectangle when no visible column shows that field.</summary>
        Friend Function CellBounds(row As Integer, fieldName As String) As Rectangle
            LayoutColumns()
            Dim column As CellColumn = columns.Find(Function(c) c.FieldName = fieldName)
            If column Is Nothing Then Return Rectangle.Empty
            Return New Rectangle(column.Left, HeaderHeight() + RowsHeight(topRowIndex, row - 1), column.Width, RowHeight(row))
        End Function
        Private Function RowsHeight(first As Integer, last As Integer) As Integer
            Dim height As Integer = 0
            For row As Integer = first To last
                height += RowHeight(row)
            Next
            Return height
        End Function
        Private Function ViewHeight() As Integer
            LayoutColumns()
            Return Host.ClientSize.Height - HeaderHeight()
        End Function
        ''' <summary>The top row that shows the last row at the bottom.</summary>
        Private Function MaxTopRow() As Integer
            Dim view As Integer = ViewHeight()
            Dim top As Integer = RowCount
            Dim height As Integer = 0
            While top > 0
                height += RowHeight(top - 1)
                If height > view Then Exit While
                top -= 1
            End While
            Return Math.Min(top, Math.Max(0, RowCount - 1))
        End Function

        ''' <summary>Shares the width between the columns in proportion to their Width.</summary>
        Private Sub LayoutColumns()
            columns = GetColumns()
            Dim left As Integer = IndicatorWidth
            Dim width As Integer = Host.ClientSize.Width - left - If(scrollBar.Visible, scrollBar.Width, 0)
            Dim fixedWidth, flexWidth As Integer
            For Each column As CellColumn In columns
                If column.FixedWidth Then fixedWidth += column.Width Else flexWidth += column.Width
            Next
            ' Columns are always stretched or squeezed to fill the width. DevExpress does this
            ' only with the view's ColumnAutoWidth option on and otherwise keeps the widths and
            ' scrolls sideways. For example, a client width of 500 with no indicator or scroll
            ' bar, one fixed column of 100 and flexible widths of 100 and 200 gives a scale of 400
            ' / 300. The flexible columns become 133 and 267 wide.
            Dim scale As Double = If(flexWidth > 0 AndAlso width > fixedWidth, (width - fixedWidth) / flexWidth, 1.0)
            For Each column As CellColumn In columns
                column.Left = left
                If Not column.FixedWidth Then column.Width = Math.Max(column.MinWidth, CInt(column.Width * scale))
                left += column.Width
            Next
        End Sub

        Friend Sub Paint(g As Graphics)
            LayoutColumns()
            g.Clear(EmptyStyle.BackColor)
            Dim horzPen As New Pen(HorzLineStyle.BackColor)
            Dim vertPen As New Pen(VertLineStyle.BackColor)
            Dim y As Integer = 0
            If ShowHeaders Then
                y = HeaderHeight()
                If IndicatorWidth > 0 Then DrawHeader(g, New Rectangle(0, 0, IndicatorWidth, y), CornerCaption(), HorzAlignment.Center)
                For Each column As CellColumn In columns
                    DrawHeader(g, New Rectangle(column.Left, 0, column.Width, y), column.Caption, column.HeaderAlignment)
                Next
            End If
            Dim row As Integer = topRowIndex
            While row < RowCount AndAlso y < Host.ClientSize.Height
                Dim height As Integer = RowHeight(row)
                If IndicatorWidth > 0 Then DrawIndicator(g, row, New Rectangle(0, y, IndicatorWidth, height))
                Dim selected As Boolean = IsSelected(row)
                Dim fore As Color = If(selected AndAlso Host.ContainsFocus, SystemColors.HighlightText, SystemColors.ControlText)
                ' Selected rows take system highlight colours, or a fixed pale colour when the
                ' control lacks focus, and ignore any appearance. DevExpress draws them with the
                ' view's FocusedRow and SelectedRow appearances.
                Dim back As Color = If(selected, If(Host.ContainsFocus, SystemColors.Highlight, Color.FromArgb(201, 222, 245)), RowBackColor(row, RowStyle.BackColor))
                Dim rowObject As Object = GetRowObject(row)
                For index As Integer = 0 To columns.Count - 1
                    Dim column As CellColumn = columns(index)
                    Dim cell As New Rectangle(column.Left, y, column.Width, height)
                    Using brush As New SolidBrush(If(selected, back, CellBackColor(row, back)))
                        g.FillRectangle(brush, cell)
                    End Using
                    If index = 0 AndAlso Indent(row) > 0 Then
                        DrawExpandButton(g, row, New Rectangle(cell.X + Indent(row) - 18, y, 18, height))
                        cell = New Rectangle(cell.X + Indent(row), y, cell.Width - Indent(row), height)
                    End If
                    Dim value As Object = GetFieldValue(rowObject, column.FieldName)
                    If TypeOf value Is Boolean Then
                        ControlPaint.DrawCheckBox(g, cell.X + (cell.Width - 13) \ 2, y + (height - 13) \ 2, 13, 13, If(CBool(value), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                    Else
                        Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis Or
                            If(column.CellAlignment = HorzAlignment.Center, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left) Or
                            If(AutoRowHeight, TextFormatFlags.WordBreak Or TextFormatFlags.Top, TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
                        TextRenderer.DrawText(g, CellText(column, value), RowFont, Rectangle.Inflate(cell, -3, If(AutoRowHeight, -3, 0)), fore, flags)
                    End If
                    g.DrawLine(vertPen, column.Left + column.Width - 1, y, column.Left + column.Width - 1, y + height - 1)
                    g.DrawLine(horzPen, column.Left, y + height - 1, column.Left + column.Width - 1, y + height - 1)
                Next
                If row = FocusedRow AndAlso Host.ContainsFocus Then
                    ControlPaint.DrawFocusRectangle(g, New Rectangle(IndicatorWidth, y, Host.ClientSize.Width - IndicatorWidth - If(scrollBar.Visible, scrollBar.Width, 0), height - 1))
                End If
                y += height
                row += 1
            End While
            horzPen.Dispose()
            vertPen.Dispose()
        End Sub

        Private Sub DrawHeader(g As Graphics, bounds As Rectangle, caption As String, alignment As HorzAlignment)
            ' Headers and the corner cell are always painted in system control colours. No header
            ' appearance is consulted, unlike DevExpress, where a header panel appearance sets
            ' them.
            g.FillRectangle(SystemBrushes.Control, bounds)
            ControlPaint.DrawBorder(g, bounds, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            TextRenderer.DrawText(g, caption, RowFont, Rectangle.Inflate(bounds, -3, -2), SystemColors.ControlText,
                TextFormatFlags.WordBreak Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or
                If(alignment = HorzAlignment.Center, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left))
        End Sub

        ''' <summary>The indicator cell without custom drawing: its text, and a mark on the focused row.</summary>
        Protected Sub DrawIndicatorDefault(g As Graphics, row As Integer, bounds As Rectangle, text As String)
            g.FillRectangle(SystemBrushes.Control, bounds)
            ControlPaint.DrawBorder(g, bounds, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If Not String.IsNullOrEmpty(text) Then
                TextRenderer.DrawText(g, text, RowFont, New Rectangle(bounds.X + 2, bounds.Y, bounds.Width - 8, bounds.Height), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
            If row = FocusedRow Then
                Dim x As Integer = bounds.Right - 7
                Dim y As Integer = bounds.Y + bounds.Height \ 2
                g.FillPolygon(Brushes.Black, {New Point(x, y - 4), New Point(x + 4, y), New Point(x, y + 4)})
            End If
        End Sub

        Private Sub HitTest(location As Point, ByRef row As Integer, ByRef column As Integer)
            row = -1
            column = -1
            Dim y As Integer = HeaderHeight()
            If location.Y < y Then Return
            Dim index As Integer = topRowIndex
            While index < RowCount AndAlso y <= location.Y
                y += RowHeight(index)
                If location.Y < y Then row = index
                index += 1
            End While
            For index = 0 To columns.Count - 1
                If location.X >= columns(index).Left AndAlso location.X < columns(index).Left + columns(index).Width Then column = index
            Next
        End Sub

        Friend Sub MouseDown(e As MouseEventArgs)
            EndEdit(True)
            Host.Focus()
            LayoutColumns()
            Dim row, column As Integer
            HitTest(e.Location, row, column)
            If row < 0 Then Return
            Dim wasFocused As Boolean = row = FocusedRow
            Dim onButton As Boolean = column = 0 AndAlso e.X >= columns(0).Left + Indent(row) - 18 AndAlso e.X < columns(0).Left + Indent(row)
            If ClickRow(row, e, onButton) OrElse column < 0 Then Return
            focusedColumnIndex = column
            Dim field As PropertyDescriptor = EditableField(row, column)
            If e.Button = MouseButtons.Left AndAlso field IsNot Nothing AndAlso (wasFocused OrElse field.PropertyType Is GetType(Boolean)) Then
                BeginEdit(row, column)
            End If
        End Sub

        Friend Sub KeyDown(e As KeyEventArgs)
            If RowCount = 0 Then Return
            Dim page As Integer = Math.Max(1, RowCount - MaxTopRow())
            Dim current As Integer = Math.Max(0, FocusedRow)
            Select Case e.KeyCode
                Case Keys.Up : MoveFocus(Math.Max(0, current - 1))
                Case Keys.Down : MoveFocus(Math.Min(RowCount - 1, current + 1))
                Case Keys.PageUp : MoveFocus(Math.Max(0, current - page))
                Case Keys.PageDown : MoveFocus(Math.Min(RowCount - 1, current + page))
                Case Keys.Home : MoveFocus(0)
                Case Keys.End : MoveFocus(RowCount - 1)
                Case Keys.Left, Keys.Right
                    If Not KeyLeftRight(e.KeyCode) Then
                        focusedColumnIndex = Math.Max(0, Math.Min(columns.Count - 1, focusedColumnIndex + If(e.KeyCode = Keys.Left, -1, 1)))
                    End If
                Case Keys.Enter, Keys.F2
                    If FocusedRow >= 0 AndAlso EditableField(FocusedRow, focusedColumnIndex) IsNot Nothing Then BeginEdit(FocusedRow, focusedColumnIndex)
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

        ''' <summary>The row's property behind the cell, where the column allows editing and the property
        ''' can be written; else Nothing.</summary>
        Private Function EditableField(row As Integer, column As Integer) As PropertyDescriptor
            If column < 0 OrElse column >= columns.Count OrElse Not columns(column).AllowEdit Then Return Nothing
            Dim field As PropertyDescriptor = FindField(GetRowObject(row), columns(column).FieldName)
            If field Is Nothing OrElse field.IsReadOnly Then Return Nothing
            Return field
        End Function

        ''' <summary>Opens the cell's editor over it: the column's repository item (combo box, button edit,
        ''' memo), a drop-down of names for an enum, a text box otherwise; a Boolean is toggled at once.</summary>
        Private Sub BeginEdit(row As Integer, column As Integer)
            EndEdit(True)
            Dim field As PropertyDescriptor = EditableField(row, column)
            Dim rowObject As Object = GetRowObject(row)
            Dim value As Object = field.GetValue(rowObject)
            If field.PropertyType Is GetType(Boolean) Then
                field.SetValue(rowObject, Not CBool(value))
                Changed()
                Return
            End If
            Dim item As RepositoryItem = columns(column).Editor
            Dim edit As TextEdit
            If TypeOf item Is RepositoryItemComboBox Then
                edit = New ComboBoxEdit(DirectCast(item, RepositoryItemComboBox))
            ElseIf field.PropertyType.IsEnum Then
                Dim names As New RepositoryItemComboBox With {.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor}
                names.Items.AddRange(CType([Enum].GetNames(field.PropertyType), Object()))
                edit = New ComboBoxEdit(names)
            ElseIf TypeOf item Is RepositoryItemButtonEdit Then
                edit = New ButtonEdit(DirectCast(item, RepositoryItemButtonEdit))
            ElseIf TypeOf item Is RepositoryItemTextEdit Then
                edit = New TextEdit(DirectCast(item, RepositoryItemTextEdit))
            Else
                edit = New TextEdit()
            End If
            edit.EditValue = value
            editor = edit
            editRow = rowObject
            editField = field
            editText = edit.Text
            Dim bounds As Rectangle = CellBounds(row, columns(column).FieldName)
            If TypeOf item Is RepositoryItemMemoEdit Then bounds.Height = Math.Max(bounds.Height, 3 * RowFont.Height + 8)
            edit.Font = RowFont
            edit.Bounds = bounds
            If TypeOf edit Is ButtonEdit AndAlso Not TypeOf edit Is ComboBoxEdit Then
                ' The ButtonClick handler writes EditValue: it goes to the row at once.
                AddHandler edit.EditValueChanged, Sub() WriteField(rowObject, field, edit)
            End If
            AddHandler edit.KeyDown, AddressOf EditorKeyDown
            AddHandler edit.Leave, Sub() EndEdit(True)
            Host.Controls.Add(edit)
            edit.PerformLayout() ' Mono gives a multi-line text box one line's height when its handle is made
            edit.BringToFront()
            edit.Box.Focus()
        End Sub

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            Dim multiline As Boolean = DirectCast(sender, TextEdit).Box.Multiline
            If e.KeyCode = Keys.Escape Then
                EndEdit(False)
            ElseIf e.KeyCode = Keys.Enter AndAlso (Not multiline OrElse e.Control) Then
                EndEdit(True)
            Else
                Return
            End If
            e.Handled = True
            e.SuppressKeyPress = True
        End Sub

        ''' <summary>Writes the editor's text to the row, converted to the property's type; text that does
        ''' not convert is dropped.</summary>
        Private Sub WriteField(rowObject As Object, field As PropertyDescriptor, edit As TextEdit)
            If edit.Text = editText AndAlso rowObject Is editRow Then Return
            Dim value As Object
            Try
                value = If(field.PropertyType Is GetType(String), edit.Text,
                    TypeDescriptor.GetConverter(field.PropertyType).ConvertFromString(Nothing, CultureInfo.CurrentCulture, edit.Text))
            Catch ex As Exception
                ' Text that does not convert leaves the row unchanged and closes the editor
                ' without any message. The DevExpress grid by default reports an invalid value and
                ' keeps the editor open.
                Return
            End Try
            field.SetValue(rowObject, value)
            If rowObject Is editRow Then editText = edit.Text
            Host.Invalidate()
        End Sub

        Friend Sub EndEdit(commit As Boolean)
            Dim edit As TextEdit = editor
            If edit Is Nothing Then Return
            editor = Nothing
            If commit Then WriteField(editRow, editField, edit)
            Dim hadFocus As Boolean = edit.ContainsFocus
            Host.Controls.Remove(edit)
            If hadFocus Then Host.Focus()
            Host.BeginInvoke(New MethodInvoker(AddressOf edit.Dispose))
            Changed()
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>
    ''' Both properties are only stored, and nothing in this file paints by them. In DevExpress they
    ''' choose whether a control follows the application's default look and feel and which style
    ''' draws it.
    ''' </summary>
    Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
    End Class
End Namespace
