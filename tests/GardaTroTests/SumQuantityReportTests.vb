Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports GardaTro.AzControl
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports Xunit

''' <summary>The summed quantity report (汇总量) as it is drawn.</summary>
Public Class SumQuantityReportTests
    <Fact>
    Public Sub RowsAreDrawnWithTheirNumbersAndTagColours()
        Using host As New Host(closeBoxes:=False)
            Dim kind As KindProjectData = host.AddElectrical(host.AddSingleProject("一号楼"))
            ' The refresh fills SumQuantityItem before it is bound to the report.
            kind.RefreshData(AzReportDataRefreshType.AllData)
            Dim report As New SumQuantityReport()
            Using form As Form = Showing(report)
                report.DataSource = kind.SumQuantityItem
                Dim grid As GridControl = Find(Of GridControl)(report, "gcSumQuantity")
                Dim view As GridView = DirectCast(grid.MainView, GridView)
                Dim numbers As New SortedDictionary(Of Integer, String)
                ' A SortedDictionary keyed by row handle keeps the indicator texts in row order
                ' for the final comparison, and a redraw of a row overwrites its entry.
                AddHandler view.CustomDrawRowIndicator, Sub(sender, e) numbers(e.RowHandle) = e.Info.DisplayText

                ' The host tags the row the user clicked; the user then moves on to the first row.
                Click(grid, Cell(grid, 1, "Name"))
                ' Tagging the focused row (row 1) returns True.
                Assert.True(report.SetFocusRowBackColor(Color.Gold))
                ' Focus moves to row 0, so the gold read below comes from the tag and not from the
                ' focus highlight.
                Click(grid, Cell(grid, 0, "Name"))

                Using picture As New Bitmap(grid.Width, grid.Height)
                    grid.DrawToBitmap(picture, New Rectangle(Point.Empty, grid.Size))
                    Dim tagged As Point = Cell(grid, 1, "Quantity")
                    Dim plain As Point = Cell(grid, 2, "Quantity")
                    ' The tagged row's Quantity cell is drawn gold, while an untagged, unfocused
                    ' row stays white.
                    Assert.Equal(Color.Gold.ToArgb(), picture.GetPixel(tagged.X, tagged.Y).ToArgb())
                    Assert.Equal(Color.White.ToArgb(), picture.GetPixel(plain.X, plain.Y).ToArgb())
                End Using
                Assert.Equal({"SC20(暗配)", "SC25(明配)", "BV-2.5", "YJV-4*25+1*16", "钢制槽式桥架 200×100", "支吊架", "配管支吊架"},
                             Enumerable.Range(0, 7).Select(Function(i) DirectCast(view.GetRow(i), SumQuantityData).Name))
                ' The indicator shows 1-based numbers, so row handle 0 displays "1".
                Assert.Equal({"1", "2", "3", "4", "5", "6", "7"}, numbers.Values)
            End Using
        End Using
    End Sub
End Class
