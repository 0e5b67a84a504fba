Imports System.IO
Imports System.Xml
Imports GardaTro
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports SqlDB
Imports Xunit

''' <summary>
''' The host's start, as a CAD program joins the library: a copy of the shipped system database
''' logged in from a temp folder, a document with the shipped configuration and the 福建(2017)
''' libraries, single projects with the shipped calculation parameters, and the sample components
''' that the shipped data matches. A box that a job shows while the host lives is closed, so that a
''' test fails on its results instead of hanging. Dispose logs out and deletes the temp folder.
''' </summary>
Friend NotInheritable Class Host
    Implements IDisposable

    Public Shared ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "GardaTroTests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly SysDb As New DbClass
    Public ReadOnly Doc As ProjectDocumentManager
    Private ReadOnly _closer As ModalCloser

    ''' <param name="closeBoxes">False leaves open forms alone, for tests that show controls and answer their boxes.</param>
    Public Sub New(Optional closeBoxes As Boolean = True)
        If closeBoxes Then _closer = New ModalCloser()
        Directory.CreateDirectory(Folder)
        Dim dbFile As String = Path.Combine(Folder, "SystemDB.sdf")
        File.Copy(Path.Combine(DataFolder, "SystemDB.sdf"), dbFile)
        SysDb.DbLogin(dbFile, "any password")
        Assert.True(SysDb.bLogin)
        Doc = NewDocument()
        Doc.SystemBillQuotaManager.BillTag = "福建(2017)"
        Doc.SystemBillQuotaManager.QuotaTag = "福建(2017)"
    End Sub

    ''' <summary>A document on the same system database with the shipped configuration, no library chosen yet.</summary>
    Public Function NewDocument() As ProjectDocumentManager
        Dim document As New ProjectDocumentManager(SysDb)
        document.SystemConfig.InitByXmlDoc(Shipped("AzDataConfig.xml"))
        Return document
    End Function

    Public Shared Function Shipped(fileName As String) As XmlDocument
        Dim xml As New XmlDocument
        xml.Load(Path.Combine(DataFolder, fileName))
        Return xml
    End Function

    Public Function AddSingleProject(name As String, Optional parameters As XmlDocument = Nothing) As SingleProjectData
        Dim project As SingleProjectData = Doc.AddSingleProject(name)
        project.CalcParamManager.InitByXmlDocument(If(parameters, Shipped("CalculateParameter.xml")), VentilationAcceptCode.GB50243_2016)
        Return project
    End Function

    ''' <summary>The template of the type with the given name/value pairs set.</summary>
    Public Function Component(type As AzComponentType, ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim properties As Dictionary(Of String, String) = Doc.SystemConfig.GetComponentConfigData(type).GetPropertyTemplate()
        For i As Integer = 0 To pairs.Length - 1 Step 2
            Assert.True(properties.ContainsKey(pairs(i)), pairs(i))
            properties(pairs(i)) = pairs(i + 1)
        Next
        Return properties
    End Function

    ''' <summary>E1 (two graphics, 6 and 2*2) and E2 in system 1 (照明), E3 and E4 in system 2 (动力) of an electrical kind project.</summary>
    Public Function AddElectrical(project As SingleProjectData) As KindProjectData
        Dim kind As KindProjectData = project.AddKindProject("电气", AzSpecialityCategory.电气工程)
        kind.AddSystem(New SimpleSystemData(1, 0, "照明", 1))
        kind.AddSystem(New SimpleSystemData(2, 0, "动力", 2))
        Dim lighting As Func(Of Dictionary(Of String, String)) =
            Function() Component(AzComponentType.配线配管, AzCptPropertyName.ComponentName, "照明回路WL1",
                AzCptPropertyName.PipeModel, "SC20", AzCptPropertyName.WiringMode11, "BV-2.5", AzCptPropertyName.WiringCount1, "3",
                AzCptPropertyName.LayCategory, "暗配", AzCptPropertyName.WiringType, "电线")
        kind.AddQuantity("E1a", 1, 1, lighting(), "6", 1)
        kind.AddQuantity("E1b", 1, 1, lighting(), "2*2", 1)
        kind.AddQuantity("E2", 1, 1, Component(AzComponentType.配管, AzCptPropertyName.ComponentName, "SC25(明配)",
            AzCptPropertyName.Material, "SC", AzCptPropertyName.Diameter, "25", AzCptPropertyName.LayCategory, "明配"), "10", 1)
        kind.AddQuantity("E3", 1, 2, Component(AzComponentType.桥架, AzCptPropertyName.ComponentName, "钢制槽式桥架 200×100",
            AzCptPropertyName.Width, "200", AzCptPropertyName.Height, "100"), "20", 1)
        kind.AddQuantity("E4", 1, 2, Component(AzComponentType.桥架配线, AzCptPropertyName.ComponentName, "动力干线WP1",
            AzCptPropertyName.WiringMode11, "YJV-4*25+1*16", AzCptPropertyName.WiringType, "电缆"), "30", 1)
        Return kind
    End Function

    ''' <summary>W1 in system 1 (给水) of a plumbing kind project: 15 m and 2 × 5 m.</summary>
    Public Function AddPlumbing(project As SingleProjectData) As KindProjectData
        Dim kind As KindProjectData = project.AddKindProject("给排水", AzSpecialityCategory.水暖工程)
        kind.AddSystem(New SimpleSystemData(1, 0, "给水", 1))
        Dim pipe As Func(Of Dictionary(Of String, String)) =
            Function() Component(AzComponentType.管道, AzCptPropertyName.ComponentName, "镀锌钢管 DN50",
                AzCptPropertyName.Material, "镀锌钢管", AzCptPropertyName.Diameter, "50", AzCptPropertyName.OuterDiameter, "60",
                AzCptPropertyName.InsulateThickness, "30", AzCptPropertyName.SystemType, "给水", AzCptPropertyName.IsHanger, "是",
                AzCptPropertyName.IsInsulate, "是", AzCptPropertyName.IsPaint, "是")
        kind.AddQuantity("W1a", 1, 1, pipe(), "15", 1)
        kind.AddQuantity("W1b", 2, 1, pipe(), "5", 2)
        Return kind
    End Function

    ''' <summary>H1 in system 1 (送风) of an HVAC kind project: 8 m.</summary>
    Public Function AddHvac(project As SingleProjectData) As KindProjectData
        Dim kind As KindProjectData = project.AddKindProject("通风", AzSpecialityCategory.通风空调)
        kind.AddSystem(New SimpleSystemData(1, 0, "送风", 1))
        kind.AddQuantity("H1", 1, 1, Component(AzComponentType.风管, AzCptPropertyName.ComponentName, "镀锌钢板风管 630×400",
            AzCptPropertyName.Width, "630", AzCptPropertyName.Height, "400", AzCptPropertyName.SectionPerimeter, "2060",
            AzCptPropertyName.Thickness2, "0.75", AzCptPropertyName.IsInsulate, "是", AzCptPropertyName.InsulateThickness, "25"), "8", 1)
        Return kind
    End Function

    ''' <summary>Project 测试工程 with single project 一号楼 of the three kind projects above, refreshed.</summary>
    Public Function AddSampleProject() As SingleProjectData
        Doc.ProjProperty.Name = "测试工程"
        Dim project As SingleProjectData = AddSingleProject("一号楼")
        For Each kind As KindProjectData In {AddElectrical(project), AddPlumbing(project), AddHvac(project)}
            kind.RefreshData(AzReportDataRefreshType.AllData)
        Next
        Return project
    End Function

    ''' <summary>
    ''' The report rows of a kind project, one line each: physical rows ([system] or name formula=subtotal×sets=total
    ''' unit, with the wiring model and quantity), summed rows (name quantity unit), bill rows (code quantity: quotas).
    ''' </summary>
    Public Shared Function ReportRows(kind As KindProjectData) As String()
        Dim rows As New List(Of String)
        For Each row As PhysicalQuantityData In kind.PhysicalQuantityItem.Items
            If Not row.IsComponentData Then
                rows.Add("[" & row.Name & "]")
                Continue For
            End If
            Dim line As String = $"{row.Name} {row.Formula}={row.Subtotal}×{row.Multiple}={row.Total}{row.Unit}"
            Dim wiring As ElectricPhysicalQuantityData = TryCast(row, ElectricPhysicalQuantityData)
            If wiring IsNot Nothing AndAlso wiring.WiringModel <> "" Then line &= $" {wiring.WiringModel}:{wiring.WiringQuantity}"
            rows.Add(line)
        Next
        For Each sum As SumQuantityData In kind.SumQuantityItem.Item
            rows.Add($"{sum.Name} {sum.Quantity}{sum.Unit}")
        Next
        For Each bill As BillQuotaQuantityData In kind.BillQuotaQuantityItem.Item.Where(Function(r) r.IsBillItem)
            Dim quotas = kind.BillQuotaQuantityItem.Item.Where(Function(r) r.ParentID = bill.ID).Select(Function(r) r.ItemCode)
            rows.Add($"{bill.ItemCode} {bill.ItemName} {bill.ItemQuantity}: {String.Join(" ", quotas)}")
        Next
        Return rows.ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _closer?.Dispose()
        SysDb.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
