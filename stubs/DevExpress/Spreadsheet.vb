' Stand-in for DevExpress (DevExpress.Spreadsheet), written for GardaTro's Excel export: the workbook,
' sheets, cells and ranges it fills, handing on to ClosedXML so that the workbook really holds what the
' export writes. Cells(row, column) is 0-based; A1 references are Excel's. A new Workbook holds one sheet,
' "Sheet1"; SaveDocument writes it as .xlsx (the host's part: GardaTro never creates or saves one).
Option Strict On
Imports System.Drawing
Imports ClosedXML.Excel

Namespace DevExpress.Spreadsheet
    ''' <summary>A String, a number or a date to put in a cell.</summary>
    Public Class CellValue
        Friend ReadOnly Value As Object
        Private Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Shared Widening Operator CType(v As String) As CellValue
            Return New CellValue(v)
        End Operator
        Public Shared Widening Operator CType(v As Double) As CellValue
            Return New CellValue(v)
        End Operator
        Public Shared Widening Operator CType(v As Date) As CellValue
            Return New CellValue(v)
        End Operator
        Friend Shared Function FromCell(cell As IXLCell) As CellValue
            Return New CellValue(cell.Value)
        End Function
    End Class
    Public Class SpreadsheetFont
        Private ReadOnly style As IXLStyle
        Friend Sub New(style As IXLStyle)
            Me.style = style
        End Sub
        Public Property Bold As Boolean
            Get
                Return style.Font.Bold
            End Get
            Set(value As Boolean)
                style.Font.Bold = value
            End Set
        End Property
        Public Property Color As Color
            Get
                Return style.Font.FontColor.Color
            End Get
            Set(value As Color)
                style.Font.FontColor = XLColor.FromColor(value)
            End Set
        End Property
    End Class
    Public Class CellRange
        Private ReadOnly range As IXLRange
        Friend Sub New(range As IXLRange)
            Me.range = range
        End Sub
        Public Property FillColor As Color
            Get
                Return range.Style.Fill.BackgroundColor.Color
            End Get
            Set(value As Color)
                range.Style.Fill.BackgroundColor = XLColor.FromColor(value)
            End Set
        End Property
    End Class
    Public Class Cell
        Inherits CellRange
        Private ReadOnly xlCell As IXLCell
        Friend Sub New(cell As IXLCell)
            MyBase.New(cell.AsRange())
            xlCell = cell
            Font = New SpreadsheetFont(cell.Style)
        End Sub
        ''' <summary>A String stays text, a number a number, a date a date.</summary>
        Public Property Value As CellValue
            Get
                Return CellValue.FromCell(xlCell)
            End Get
            Set(value As CellValue)
                Dim v As Object = If(value Is Nothing, Nothing, value.Value)
                If TypeOf v Is Double Then
                    xlCell.SetValue(CDbl(v))
                ElseIf TypeOf v Is Date Then
                    xlCell.SetValue(CDate(v))
                Else
                    xlCell.SetValue(If(CStr(v), ""))
                End If
            End Set
        End Property
        Public ReadOnly Property Font As SpreadsheetFont
    End Class
    Public Class CellCollection
        Private ReadOnly sheet As Worksheet
        Friend Sub New(sheet As Worksheet)
            Me.sheet = sheet
        End Sub
        ''' <summary>The cell at a 0-based row and column.</summary>
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(sheet.Sheet.Cell(row + 1, column + 1))
            End Get
        End Property
        ''' <summary>The cell at an A1 reference, e.g. "C6".</summary>
        Default Public ReadOnly Property Item(reference As String) As Cell
            Get
                Return New Cell(sheet.Sheet.Cell(reference))
            End Get
        End Property
    End Class
    Public Class RangeProvider
        Private ReadOnly sheet As Worksheet
        Friend Sub New(sheet As Worksheet)
            Me.sheet = sheet
        End Sub
        ''' <summary>The range at an A1 reference, e.g. "A2:F2".</summary>
        Default Public ReadOnly Property Item(reference As String) As CellRange
            Get
                Return New CellRange(sheet.Sheet.Range(reference))
            End Get
        End Property
    End Class
    Public Class RowCollection
        Private ReadOnly sheet As Worksheet
        Friend Sub New(sheet As Worksheet)
            Me.sheet = sheet
        End Sub
        ''' <summary>Outlines the 0-based rows first to last one level deeper.</summary>
        Public Sub Group(first As Integer, last As Integer, collapsed As Boolean)
            sheet.Sheet.Rows(first + 1, last + 1).Group(collapsed)
        End Sub
    End Class
    Public Class Worksheet
        Friend Sheet As IXLWorksheet
        Friend Sub New(sheet As IXLWorksheet)
            Me.Sheet = sheet
            Cells = New CellCollection(Me)
            Range = New RangeProvider(Me)
            Rows = New RowCollection(Me)
        End Sub
        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property
        Public ReadOnly Property Cells As CellCollection
        Public ReadOnly Property Range As RangeProvider
        Public ReadOnly Property Rows As RowCollection
        ''' <summary>Replaces this sheet's content and formatting with a copy of the source's; the name and
        ''' position stay.</summary>
        Public Sub CopyFrom(source As Worksheet)
            Dim name As String = Sheet.Name
            Dim position As Integer = Sheet.Position
            Sheet.Delete()
            Sheet = source.Sheet.CopyTo(name, position)
        End Sub
    End Class
    Public Class WorksheetCollection
        Private ReadOnly book As XLWorkbook
        Private ReadOnly sheets As New List(Of Worksheet)
        Friend Sub New(book As XLWorkbook)
            Me.book = book
        End Sub
        Default Public ReadOnly Property Item(name As String) As Worksheet
            Get
                Return sheets.Find(Function(sheet) String.Equals(sheet.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return sheets(index)
            End Get
        End Property
        ''' <summary>A new sheet at the end.</summary>
        Public Function Add(name As String) As Worksheet
            Dim sheet As New Worksheet(book.Worksheets.Add(name))
            sheets.Add(sheet)
            Return sheet
        End Function
        Public Sub RemoveAt(index As Integer)
            sheets(index).Sheet.Delete()
            sheets.RemoveAt(index)
        End Sub
    End Class
    Public Class Workbook
        Private ReadOnly book As New XLWorkbook()
        Public Sub New()
            Worksheets = New WorksheetCollection(book)
            Worksheets.Add("Sheet1")
        End Sub
        Public ReadOnly Property Worksheets As WorksheetCollection
        ''' <summary>Writes the workbook as an .xlsx file.</summary>
        Public Sub SaveDocument(fileName As String)
            book.SaveAs(fileName)
        End Sub
    End Class
End Namespace
