Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports Xunit

''' <summary>
''' Tests that the sample project's components give report rows, summed rows, derived rows, and
''' matched bills and quotas.
''' </summary>
Public Class ComponentTests
    <Fact>
    Public Sub ComponentsGiveSubtotalsSumsDerivedRowsAndMatchedBillsAndQuotas()
        Using host As New Host()
            Dim kinds As IList(Of KindProjectData) = host.AddSampleProject().KindProjItem
            ' The sample's kind projects come in this order.
            Dim electrical As KindProjectData = kinds(0), plumbing As KindProjectData = kinds(1), hvac As KindProjectData = kinds(2)

            ' Rows run in this order: system headers, then each component with its length formula
            ' (6+2*2=10, × 1 = 10 m), then totals per model, then derived hanger rows, then bills
            ' with their quantity and matched quotas.
            Assert.Equal({
                "[照明]", "[动力]",
                "SC20 6+2*2=10×1=10m BV-2.5:30", "SC25(明配) 10=10×1=10m",
                "桥架配线 30=30×1=30m YJV-4*25+1*16:30", "钢制槽式桥架 200×100 20=20×1=20m",
                "SC20(暗配) 10m", "SC25(明配) 10m", "BV-2.5 30m", "YJV-4*25+1*16 30m", "钢制槽式桥架 200×100 20m",
                "支吊架 16kg", "配管支吊架 1.9kg",
                "030411001001 配管 10: 4-11-3", "030411001002 配管 10: 4-11-14", "030411004001 配线 30: 4-11-101",
                "030408001001 电力电缆 30: 4-8-31", "030411003001 桥架 20: 4-9-5",
                "030413001001 铁构件 16: 4-13-1 4-13-2", "030413001002 铁构件 1.9: 4-13-1 4-13-2"}, Host.ReportRows(electrical))
            ' The pipe's 15+5*2 = 25 m feeds its hanger, insulation and paint rows, and each of
            ' these gets a bill of its own.
            Assert.Equal({
                "[给水]", "镀锌钢管 DN50 15+5*2=25×1=25m",
                "镀锌钢管 DN50 25m", "管道支吊架 10.5kg", "管道保温 0.221m³", "管道刷漆 4.712㎡",
                "031001001001 镀锌钢管 25: 10-1-22 10-11-41", "031002001001 管道支架 10.5: 10-11-1 10-11-2 12-2-61",
                "031208002001 管道绝热 0.221: 12-4-12", "031201001001 管道刷油 4.712: 12-1-1 12-2-11 12-2-12"}, Host.ReportRows(plumbing))
            Assert.Equal({
                "[送风]", "镀锌钢板风管 630×400 8=8×1=8m",
                "镀锌钢板风管 630×400 16.48㎡", "风管支吊架 14.008kg", "风管保温 0.447m³",
                "030702001001 碳钢通风管道 16.48: 7-2-11", "031002001001 管道支架 14.008: 7-2-91",
                "031208003001 通风管道绝热 0.447: 12-4-51"}, Host.ReportRows(hvac))

            ' Summing two chosen rows: the lighting circuit splits into pipe and wire, the tray brings its hanger.
            Dim chosen = electrical.PhysicalQuantityItem.Items.Where(Function(r) r.Name = "SC20" OrElse r.Name.StartsWith("钢制槽式桥架"))
            ' Only rows whose ids are in the set are summed, into SumQuantityItem.
            electrical.SumPhsyicalById(New HashSet(Of Integer)(chosen.Select(Function(r) r.ID)))
            ' The SC20 pipe brings no 配管支吊架 row into the sum.
            Assert.Equal({"SC20(暗配) 10", "BV-2.5 30", "钢制槽式桥架 200×100 20", "支吊架 16"},
                         electrical.SumQuantityItem.Item.Select(Function(s) s.Name & " " & s.Quantity))
        End Using
    End Sub

    <Fact>
    Public Sub PlumbingHangersNeedOnlyTheConduitHangerParameter()
        Using host As New Host()
            ' 配管支架 (conduit-pipe hangers of the electrical side) is optional; without it the plumbing
            ' hangers still come from 管道支架.
            Dim parameters = Host.Shipped("CalculateParameter.xml")
            Dim pipeHanger = parameters.SelectSingleNode("/计算参数/通用/配管支架")
            ' The whole 配管支架 element is removed from the document before the project reads it.
            pipeHanger.ParentNode.RemoveChild(pipeHanger)
            ' The plumbing kind project is added to a new single project built from the edited
            ' document.
            Dim plumbing As KindProjectData = host.AddPlumbing(host.AddSingleProject("一号楼", parameters))
            ' Builds the report rows before they are read.
            plumbing.RefreshData(AzReportDataRefreshType.AllData)

            ' This is the same 10.5 kg that the sample project gives with the full file.
            Assert.Contains("管道支吊架 10.5kg", Host.ReportRows(plumbing))
        End Using
    End Sub
End Class
