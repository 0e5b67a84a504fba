Imports System.IO
Imports System.Xml
Imports ClosedXML.Excel
Imports DevExpress.Spreadsheet
Imports GardaTro
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports Xunit

''' <summary>
''' Tests of the CXJJ XML export of the sample project and of its workbook export, read back with
''' ClosedXML.
''' </summary>
Public Class ExportTests
    <Fact>
    Public Sub CxjjFileHoldsTheBillsAndQuotasOfEachKindProject()
        Using host As New Host()
            host.AddSampleProject()
            ' The document is saved and loaded again, so the checks below read the declaration as
            ' it was written to disk.
            Dim xml As XmlDocument = host.Doc.ExportToCXJJ()
            Dim file As String = Path.Combine(host.Folder, "一号楼.xml")
            xml.Save(file)
            Dim saved As New XmlDocument
            saved.Load(file)
            Assert.Equal("GB2312", DirectCast(saved.FirstChild, XmlDeclaration).Encoding)
            Assert.Equal("测试工程", saved.DocumentElement.GetAttribute("gcmc"))

            ' The path runs from the gczjwj root to the dxgc of single project 一号楼, then its dwgc
            ' 安装工程, then one fxgc per kind project.
            Dim kinds = xml.SelectNodes("/gczjwj/dxgc[@mc='一号楼']/dwgc[@mc='安装工程']/fxgc").Cast(Of XmlElement)()
            Assert.Equal({"电气", "给排水", "通风"}, kinds.Select(Function(k) k.GetAttribute("mc")))
            ' The counts are 7, 4 and 3 bills, one per bill row of each kind project's report.
            Assert.Equal({7, 4, 3}, kinds.Select(Function(k) k.SelectNodes("qdxm/qd").Count))
            ' A quota's gcl repeats the bill quantity whatever its unit, e.g. 10-1-22 in 10m still
            ' has 25, not 2.5.
            Assert.Equal({
                "031001001001 镀锌钢管 m 25: 10-1-22 10m 25, 10-11-41 100m 25",
                "031002001001 管道支架 kg 10.5: 10-11-1 100kg 10.5, 10-11-2 100kg 10.5, 12-2-61 100kg 10.5",
                "031208002001 管道绝热 m³ 0.221: 12-4-12 m³ 0.221",
                "031201001001 管道刷油 ㎡ 4.712: 12-1-1 10㎡ 4.712, 12-2-11 10㎡ 4.712, 12-2-12 10㎡ 4.712"},
                kinds(1).SelectNodes("qdxm/qd").Cast(Of XmlElement)().Select(
                    Function(qd) $"{qd.GetAttribute("bh")} {qd.GetAttribute("mc")} {qd.GetAttribute("dw")} {qd.GetAttribute("gcl")}: " &
                        String.Join(", ", qd.SelectNodes("dexm/de").Cast(Of XmlElement)().Select(
                            Function(de) $"{de.GetAttribute("bh")} {de.GetAttribute("dw")} {de.GetAttribute("gcl")}"))))
            ' The first plumbing bill's feature text includes its material.
            Assert.Contains("材质：镀锌钢管", kinds(1).SelectSingleNode("qdxm/qd/qdtz/@texttz").Value)
        End Using
    End Sub

    <Fact>
    Public Sub XlsWorkbookGetsTheCoverAndThreeSheetsAKindProject()
        Using host As New Host()
            Dim project As SingleProjectData = host.AddSampleProject()
            host.Doc.ProjProperty.DevelopUnit = "建设单位"
            ' The first bill row of the plumbing project is tagged yellow; F2 below checks it.
            project.KindProjItem(1).BillQuotaQuantityItem.Item(0).TagColor = Drawing.Color.Yellow
            ' The host's template: a cover and the four sheets that the kind projects' sheets copy.
            Dim book As New Workbook()
            book.Worksheets(0).Name = "Cover"
            For Each template As String In {"ElecPhysical", "OtherPhysical", "Sum", "BillQuota"}
                book.Worksheets.Add(template).Cells(0, 0).Value = template & "表头"
            Next

            ' The book is filled in place, and the test saves it afterwards.
            Assert.True(host.Doc.ExportToXls(book, True))
            Dim file As String = Path.Combine(host.Folder, "一号楼.xlsx")
            book.SaveDocument(file)

            Using saved As New XLWorkbook(file)
                Dim sheets As New List(Of String) From {"封面"}
                For Each kind As String In {"电气", "给排水", "通风"}
                    sheets.AddRange({$"一号楼({kind})-实物量", $"一号楼({kind})-汇总量", $"一号楼({kind})-清单定额"})
                Next
                ' Only 封面 and nine sheets named "一号楼(kind)-…", three per kind project, remain; no
                ' template sheet is left.
                Assert.Equal(sheets, saved.Worksheets.Select(Function(sheet) sheet.Name))
                ' The cover gets the project name in C6 and the develop unit in C7.
                Assert.Equal({"测试工程", "建设单位"}, {"C6", "C7"}.Select(Function(cell) saved.Worksheet("封面").Cell(cell).GetString()))

                Dim physical As IXLWorksheet = saved.Worksheet("一号楼(电气)-实物量")
                ' Each sheet keeps its template's first row; physical rows start at row 3 with the
                ' system name, and a component row has column A empty and its name in B.
                Assert.Equal({"ElecPhysical表头", "照明", "", "SC20"}, {"A1", "A3", "A4", "B4"}.Select(Function(cell) physical.Cell(cell).GetString()))
                Dim sum As IXLWorksheet = saved.Worksheet("一号楼(给排水)-汇总量")
                ' Summed rows start at row 2, with the number first, then the name, then the
                ' quantity in D and the unit in E.
                Assert.Equal({"Sum表头", "1", "镀锌钢管 DN50", "25", "m"}, {"A1", "A2", "B2", "D2", "E2"}.Select(Function(cell) sum.Cell(cell).GetString()))
                Dim bills As IXLWorksheet = saved.Worksheet("一号楼(给排水)-清单定额")
                ' A bill row, B2, is followed by its quota rows, B3 and B4, before the next bill
                ' at B5.
                Assert.Equal({"BillQuota表头", "031001001001", "10-1-22", "10-11-41", "031002001001"}, {"A1", "B2", "B3", "B4", "B5"}.Select(Function(cell) bills.Cell(cell).GetString()))
                Dim yellow As Integer = Drawing.Color.Yellow.ToArgb()
                Assert.Equal(yellow, bills.Cell("F2").Style.Fill.BackgroundColor.Color.ToArgb())
                ' The tag colour fills the bill row only, not its quota row below.
                Assert.NotEqual(yellow, bills.Cell("F3").Style.Fill.BackgroundColor.Color.ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ThePhysicalSheetHoldsTheSecondWireOfAComponentUnderIt()
        Using host As New Host()
            Dim kind As KindProjectData = host.AddSingleProject("一号楼").AddKindProject("电气", AzSpecialityCategory.电气工程)
            kind.AddSystem(New SimpleSystemData(1, 0, "照明", 1))
            ' Adds one 配线配管 of quantity 12 with pipe SC20, 3 wires BV-2.5 and 1 wire BVR-6.
            kind.AddQuantity("E1", 1, 1, host.Component(AzComponentType.配线配管, AzCptPropertyName.PipeModel, "SC20", AzCptPropertyName.WiringMode11, "BV-2.5",
                AzCptPropertyName.WiringCount1, "3", AzCptPropertyName.WiringModel2, "BVR-6", AzCptPropertyName.WiringCount2, "1"), "12", 1)
            kind.RefreshData(AzReportDataRefreshType.AllData)
            Dim book As New Workbook()
            ' Writes the physical rows straight into the first sheet, without a template.
            kind.PhysicalQuantityItem.WriteToExcel(book.Worksheets(0))
            Dim file As String = Path.Combine(host.Folder, "实物量.xlsx")
            book.SaveDocument(file)

            Using saved As New XLWorkbook(file)
                ' Row 4 holds the pipe with the first wire, 12 × 3 = 36; row 5 below holds only
                ' the second wire, 12 × 1 = 12; columns D to J are not read.
                Assert.Equal({"照明", "SC20 BV-2.5 36", "BVR-6 12"}, {3, 4, 5}.Select(Function(row) String.Join(" ",
                    {"A", "B", "C", "K"}.Select(Function(column) saved.Worksheet(1).Cell(column & row).GetString())).Trim()))
            End Using
        End Using
    End Sub
End Class
