Imports System.IO
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports SqlDB
Imports Xunit

''' <summary>
''' Checks one bill condition rule on its own, then the loading and matching of rules from a
''' database built inside the test.
''' </summary>
Public Class BillQuotaMatchTests
    Private Shared Function Pipe(name As String, diameter As String, material As String) As Dictionary(Of String, String)
        ' These are a pipe component's attributes as the matcher sees them: name, nominal diameter
        ' and material, keyed by their column captions.
        Return New Dictionary(Of String, String) From {{"构件名称", name}, {"公称直径(mm)", diameter}, {"材质", material}}
    End Function

    <Fact>
    Public Sub ConditionComparesNumbersAndQuotedText()
        ' The rule is for 管道 components with keyword 钢管, two conditions and the single item ID 12;
        ' each condition holds an operator and a value, with text values quoted.
        Dim rule As New BillQuotaMatchConditionData(AzComponentType.管道, "钢管",
            {New KeyValuePair(Of String, String)("公称直径(mm)", ">=40"), New KeyValuePair(Of String, String)("材质", "='镀锌钢管'")}, {12})

        ' Traces: 50 >= 40 with material equal to 镀锌钢管 matches; 32 fails the diameter; 焊接钢管 fails
        ' the material; DN50 is not a number, so the numeric condition gives false rather than an
        ' error.
        Assert.True(rule.IsMatch(Pipe("镀锌钢管 DN50", "50", "镀锌钢管")))
        Assert.False(rule.IsMatch(Pipe("镀锌钢管 DN32", "32", "镀锌钢管")))
        Assert.False(rule.IsMatch(Pipe("焊接钢管 DN50", "50", "焊接钢管")))
        Assert.False(rule.IsMatch(Pipe("镀锌钢管", "DN50", "镀锌钢管")))
    End Sub

    <Fact>
    Public Sub RulesOfTheTagsProvinceAndYearAreLoadedInIdOrder()
        Dim file As String = Path.Combine(Path.GetTempPath(), "GardaTroTests-" & Guid.NewGuid().ToString("N") & ".sdf")
        ' DbLogin opens only a file that already exists, so an empty one is written first.
        IO.File.WriteAllBytes(file, {})
        Dim db As New DbClass
        Using closer As New ModalCloser()
            db.DbLogin(file, "pwd")
            For Each sql As String In {
                "Create Table Province_List(ID int, Name nvarchar(20), Abbreviation nvarchar(10))",
                "Insert Into Province_List Values(7,'福建','FJ')",
                "Create Table QD_FJ2017_XM(ID int, XMBH nvarchar(20), XMMC nvarchar(200), GZNR ntext, DW nvarchar(20), LevelID nvarchar(200))",
                "Insert Into QD_FJ2017_XM Values(5,'031001001','镀锌钢管','','m','1,')",
                "Insert Into QD_FJ2017_XM Values(6,'031001002','镀锌钢管(大口径)','','m','1,')",
                "Create Table QD_FJ2017_XMTZ(ID int, XMTZ nvarchar(400))",
                "Create Table DE_FJ2017_XM(ID int, BH nvarchar(30), MC nvarchar(200), DW nvarchar(20), LevelID nvarchar(200))",
                "Insert Into DE_FJ2017_XM Values(12,'10-1','管道安装','10m','1,')",
                "Insert Into DE_FJ2017_XM Values(15,'10-2','管道试压','100m','1,')",
                "Create Table Az_Cpt_Bill(RecId int, BillId int, ProvinceId int, Year int)",
                "Create Table Az_Cpt_Quota(RecId int, QuotaId nvarchar(200), ProvinceId int, Year int)"}
                ' ExecSQLPara answers True on success; the catalogue tables are named by the
                ' abbreviation FJ of province 7 and the year 2017.
                Assert.True(db.ExecSQLPara(sql, False, ""))
            Next
            For Each table As String In {"Az_Cpt_BillCondition", "Az_Cpt_QuotaCondition"}
                Assert.True(db.ExecSQLPara("Create Table " & table & "(ID int, ProvinceId int, Year int, ComponentType nvarchar(20), Keyword nvarchar(50), Conditions nvarchar(400), ItemIds nvarchar(200))", False, ""))
            Next
            ' Bill rules 3, 4 and 5 differ from the tag in component type, year or province, so
            ' they must not take part; rules 1 and 2 are inserted out of ID order to show that
            ' loading sorts them.
            For Each row As String In {
                "Az_Cpt_BillCondition Values(2,7,2017,'管道','钢管',NULL,'5')",
                "Az_Cpt_BillCondition Values(1,7,2017,'管道','钢管','公称直径(mm)|>=40','6,5')",
                "Az_Cpt_BillCondition Values(3,7,2017,'水管',NULL,NULL,'6')",
                "Az_Cpt_BillCondition Values(4,7,2016,'管道','PVC',NULL,'6')",
                "Az_Cpt_BillCondition Values(5,13,2017,'管道','PVC',NULL,'6')",
                "Az_Cpt_QuotaCondition Values(1,7,2017,'管道',NULL,NULL,'12,15')",
                "Az_Cpt_QuotaCondition Values(2,7,2017,'管道','PVC','','15')"}
                Assert.True(db.ExecSQLPara("Insert Into " & row, False, ""))
            Next
            ' The rows are committed before the manager reads them.
            db.CommitTransaction()

            Dim manager As New BillQuotaDataManager(db)
            ' The tag is the province name from Province_List followed by the year; it selects ID
            ' 7 and 2017, the rules of that pair, and the FJ2017 catalogue tables.
            manager.BillTag = "福建(2017)"
            manager.QuotaTag = "福建(2017)"
            Assert.Equal(0, closer.Closed)

            ' DN50 meets rule 1, read first by ID, whose first item is 6; DN32 fails that rule's
            ' condition and falls to rule 2 with item 5; the PVC pipe meets no 管道 rule of 福建 2017.
            Assert.Equal(6, manager.MatchBillItem(AzComponentType.管道, 1, Pipe("镀锌钢管 DN50", "50", "镀锌钢管")).ID)
            Assert.Equal(5, manager.MatchBillItem(AzComponentType.管道, 1, Pipe("镀锌钢管 DN32", "32", "镀锌钢管")).ID)
            Assert.Null(manager.MatchBillItem(AzComponentType.管道, 1, Pipe("PVC管", "50", "PVC")))
            ' The steel pipe gets both items of quota rule 1, which has no keyword; the PVC pipe
            ' gets only 15, from rule 2 with keyword PVC, and not the 12 and 15 of rule 1.
            Assert.Equal({12, 15}, manager.MatchQuotaItem(AzComponentType.管道, 1, Pipe("镀锌钢管 DN50", "50", "镀锌钢管")).Select(Function(q) q.ID))
            Assert.Equal({15}, manager.MatchQuotaItem(AzComponentType.管道, 1, Pipe("PVC管", "50", "PVC")).Select(Function(q) q.ID))
        End Using
        db.Dispose()
        IO.File.Delete(file)
    End Sub
End Class
