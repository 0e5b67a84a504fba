Imports GardaTro.AzControl

''' <summary>
''' The host's window, as the CAD program would join the library: the system database, the
''' configuration and the 福建(2017) libraries; a project opened from its package or started new;
''' the single and kind projects to choose from, and the chosen kind project's controls; save,
''' Excel and CXJJ export. What the CAD program would do in its drawing is told through TipDialog.
''' </summary>
Public Class HostForm
    Inherits Form

    Private Shared ReadOnly DataFolder As String = Path.Combine(Application.StartupPath, "Data")
    Private Shared ReadOnly PageNames() As String = {"实物量", "汇总量", "清单定额", "电气系统", "电气参数", "通风空调参数", "给排水参数", "系统选择"}
    Private ReadOnly _sysDb As New DbClass
    Private ReadOnly _projDb As New DbClass
    Private ReadOnly _doc As ProjectDocumentManager
    Private ReadOnly _projFolder As String = Path.Combine(Path.GetTempPath(), "GardaTroHost-" & Guid.NewGuid().ToString("N"))
    Private _packagePath As String
    Private ReadOnly _projectTree As New TreeView With {.Dock = DockStyle.Left, .Width = 180, .HideSelection = False}
    Private ReadOnly _pages As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _rtf As New NetControlEx.RtfEditor With {.Dock = DockStyle.Fill}
    Private ReadOnly _kindViews As New Dictionary(Of KindProjectData, Control())
    Private _shownKindProj As KindProjectData
    ' The one electrical system editor live, of the shown electrical kind project: it loads every box and
    ' circuit when it gets its database, so it is saved and let go when that kind project is left or saved.
    Private _elecEditor As ElecSystemEditor

    Public Sub New(ByVal packagePath As String)
        _packagePath = packagePath
        Text = "工程量计算"
        Size = New Size(1280, 800)
        _sysDb.DbLogin(Path.Combine(DataFolder, "SystemDB.sdf"), "")
        _doc = New ProjectDocumentManager(_sysDb)
        _doc.SystemConfig.InitByXmlDoc(LoadXml(Path.Combine(DataFolder, "AzDataConfig.xml")))
        _doc.SystemBillQuotaManager.BillTag = "福建(2017)"
        _doc.SystemBillQuotaManager.QuotaTag = "福建(2017)"
        Directory.CreateDirectory(_projFolder)
        If _packagePath Is Nothing Then NewProject() Else OpenProject()
        _projDb.DbLogin(ProjFile("ProjDB.tmp"), "")
        BuildWindow()
    End Sub

    Private Function ProjFile(ByVal name As String) As String
        Return Path.Combine(_projFolder, name)
    End Function

    Private Shared Function LoadXml(ByVal fileName As String) As XmlDocument
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fileName)
        Return xmlDoc
    End Function

    Private Sub OpenProject()
        FileOperate.DecompressFile(_projFolder, _packagePath, True)
        If Not _doc.ReadFromXml(LoadXml(ProjFile("ProjConfig.xml"))) Then
            TipDialog.Show(Nothing, "工程文件由较新的版本保存，无法打开", _packagePath, TipDialog.TipMessageButtons.OK, TipDialog.TipMessageIcon.Exclamation)
            Environment.Exit(1)
        End If
    End Sub

    ''' <summary>A single project with the shipped parameters and a kind project a speciality, filled from the drawing.</summary>
    Private Sub NewProject()
        _doc.ProjProperty.Name = "新建工程"
        Dim singleProj As SingleProjectData = _doc.AddSingleProject("单项工程1")
        singleProj.CalcParamManager.InitByXmlDocument(LoadXml(Path.Combine(DataFolder, "CalculateParameter.xml")), VentilationAcceptCode.GB50243_2016)
        For Each kind In {("电气", AzSpecialityCategory.电气工程), ("给排水", AzSpecialityCategory.水暖工程), ("通风空调", AzSpecialityCategory.通风空调)}
            Dim kindProj As KindProjectData = singleProj.AddKindProject(kind.Item1, kind.Item2)
            SampleDrawing.Extract(kindProj, _doc.SystemConfig)
            kindProj.RefreshData(AzReportDataRefreshType.AllData)
        Next
        File.Copy(Path.Combine(DataFolder, "ProjectDB.sdf"), ProjFile("ProjDB.tmp"))
        File.WriteAllBytes(ProjFile("ProjDrawing.mxg"), {})
        _rtf.SaveRtfFile(ProjFile("ProjDescription.rtf"))
    End Sub

    Private Sub BuildWindow()
        Dim tools As New ToolStrip
        tools.Items.Add("保存", Nothing, AddressOf SaveProject)
        tools.Items.Add("导出Excel", Nothing, AddressOf ExportExcel)
        tools.Items.Add("导出CXJJ", Nothing, AddressOf ExportCxjj)
        For Each pageName As String In PageNames
            _pages.TabPages.Add(pageName)
        Next
        _pages.TabPages.Add("编制说明")
        _pages.TabPages(PageNames.Length).Controls.Add(_rtf)
        ' Mono's RichTextBox keeps a file's formatting only when it loads the file once it is shown.
        AddHandler _rtf.Load, Sub() _rtf.OpenRtfFile(ProjFile("ProjDescription.rtf"))
        Controls.AddRange({_pages, _projectTree, tools})

        Dim root As TreeNode = _projectTree.Nodes.Add(_doc.ProjProperty.Name)
        For Each singleProj As SingleProjectData In _doc.SingleProjectItem
            Dim singleNode As TreeNode = root.Nodes.Add(singleProj.Name)
            For Each kindProj As KindProjectData In singleProj.KindProjItem
                singleNode.Nodes.Add(kindProj.Name).Tag = kindProj
            Next
        Next
        _projectTree.ExpandAll()
        AddHandler _projectTree.AfterSelect, Sub(s, e) If TypeOf e.Node.Tag Is KindProjectData Then ShowKindProject(DirectCast(e.Node.Tag, KindProjectData))
        If root.Nodes.Count > 0 AndAlso root.Nodes(0).Nodes.Count > 0 Then _projectTree.SelectedNode = root.Nodes(0).Nodes(0)
    End Sub

    Private Sub ShowKindProject(ByVal kindProj As KindProjectData)
        SaveElecSystem()
        _shownKindProj = kindProj
        If Not _kindViews.ContainsKey(kindProj) Then _kindViews.Add(kindProj, CreateViews(kindProj))
        If kindProj.SpecialityCategory = AzSpecialityCategory.电气工程 Then _elecEditor = CreateElecSystemEditor(kindProj)
        For i As Integer = 0 To PageNames.Length - 1
            _pages.TabPages(i).Controls.Clear()
            Dim view As Control = If(i = 3, _elecEditor, _kindViews(kindProj)(i))
            If view IsNot Nothing Then _pages.TabPages(i).Controls.Add(view)
        Next
    End Sub

    ''' <summary>Saves the live electrical system editor, if any, and lets it go; True when there is none.</summary>
    Private Function SaveElecSystem() As Boolean
        If _elecEditor Is Nothing Then Return True
        Dim saved As Boolean = _elecEditor.Save()
        _elecEditor.Dispose()
        _elecEditor = Nothing
        Return saved
    End Function

    ''' <summary>A new 电气系统定义 editor of the kind project, loaded from the project database.</summary>
    Private Function CreateElecSystemEditor(ByVal kindProj As KindProjectData) As ElecSystemEditor
        Dim elecSystem As New ElecSystemEditor With {.KindProjId = kindProj.ID, .ShowRecoSystemButton = True, .Dock = DockStyle.Fill}
        elecSystem.DataDB = _projDb
        AddHandler elecSystem.ExtractHorzSystemClick,
            Sub(s, e) TipDialog.Show(Me, "从图纸中识别电气系统(A型)", "在图纸中选取配电箱及其水平回路，提取为" & kindProj.Name & "的系统", TipDialog.TipMessageButtons.OK, TipDialog.TipMessageIcon.Information)
        AddHandler elecSystem.ExtractVertSystemClick,
            Sub(s, e) TipDialog.Show(Me, "从图纸中识别电气系统(B型)", "在图纸中选取系统图的竖向干线，提取为" & kindProj.Name & "的系统", TipDialog.TipMessageButtons.OK, TipDialog.TipMessageIcon.Information)
        Return elecSystem
    End Function

    ''' <summary>The kind project's controls, in the order of PageNames, but for the electrical system editor.</summary>
    Private Function CreateViews(ByVal kindProj As KindProjectData) As Control()
        Dim calcParam As CalculateParamData = kindProj.SingleProjData.CalcParamManager
        Dim physical As New PhysicalQuantityReport With {.AllowEdit = True}
        physical.DataSource = kindProj.PhysicalQuantityItem
        Dim sum As New SumQuantityReport With {.DataSource = kindProj.SumQuantityItem}
        Dim billQuota As New BillQuotaQuantityReport With {.SysBillQuotaManager = _doc.SystemBillQuotaManager}
        billQuota.DataSource = kindProj.BillQuotaQuantityItem

        ' The kind project's systems as the popup takes them: one row a sub-system, under its system.
        Dim systems As New DataTable
        systems.Columns.Add("Pid", GetType(Integer))
        systems.Columns.Add("Name")
        systems.Columns.Add("ID", GetType(Integer))
        systems.Columns.Add("SubName")
        For Each subSystem As SimpleSystemData In kindProj.SystemItem.Where(Function(s) s.ParentId <> 0)
            systems.Rows.Add(subSystem.ParentId, kindProj.GetSystemById(subSystem.ParentId).Name, subSystem.Id, subSystem.Name)
        Next
        Dim pick As New PopupEditForAzSystem With {.Dock = DockStyle.Top, .DataSorce = systems}
        Dim checkPick As New PopupEditForAzSystem With {.Dock = DockStyle.Top, .CheckBoxes = True, .DataSorce = systems.Copy()}
        Dim pickPanel As New Panel
        pickPanel.Controls.AddRange({checkPick, pick})

        AddHandler physical.GraphicCheckNodeDoubleClick,
            Sub(s, e) TipDialog.Show(Me, "在图纸中选中这些图元", String.Join("、", e.GraphicIds), TipDialog.TipMessageButtons.OK, TipDialog.TipMessageIcon.Information)
        AddHandler physical.SummedSelectedNodeData, Sub(s, e) sum.RefreshDataSource()

        Dim views() As Control = {physical, sum, billQuota, Nothing, New ElecParameterEdit With {.DataSource = calcParam},
            New HvacParameterEdit With {.DataSource = calcParam}, New PlumbingParameterEdit With {.DataSource = calcParam}, pickPanel}
        For Each view As Control In views.Where(Function(v) v IsNot Nothing)
            view.Dock = DockStyle.Fill
        Next
        Return views
    End Function

    ''' <summary>The boxes and circuits, the description and the project file, packed with the database and the drawing.</summary>
    Private Sub SaveProject(ByVal sender As Object, ByVal e As EventArgs)
        If _packagePath Is Nothing Then
            Using dialog As New SaveFileDialog With {.FileName = _doc.ProjProperty.Name}
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
                _packagePath = dialog.FileName
            End Using
        End If
        ' The editor is saved, and a new one loaded from the database shows the saved boxes and circuits.
        Dim saved As Boolean = SaveElecSystem()
        If _shownKindProj IsNot Nothing Then ShowKindProject(_shownKindProj)
        ' An editor never shown has not loaded the description, which then stays as it is.
        If _rtf.Created Then _rtf.SaveRtfFile(ProjFile("ProjDescription.rtf"))
        _doc.ExportToXml().Save(ProjFile("ProjConfig.xml"))
        ' The project database is closed while it is packed.
        _projDb.Dispose()
        saved = FileOperate.CompressFolder(_projFolder, _packagePath, True) AndAlso saved
        _projDb.DbLogin(ProjFile("ProjDB.tmp"), "")
        TipDialog.Show(Me, If(saved, "工程已保存", "工程保存失败"), _packagePath, TipDialog.TipMessageButtons.OK,
                       If(saved, TipDialog.TipMessageIcon.Information, TipDialog.TipMessageIcon.Error))
    End Sub

    Private Sub ExportExcel(ByVal sender As Object, ByVal e As EventArgs)
        Using dialog As New SaveFileDialog With {.Filter = "Excel工作簿|*.xlsx", .FileName = _doc.ProjProperty.Name & ".xlsx"}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            ' The host's template: a cover and the sheets that each kind project's sheets copy.
            Dim book As New DevExpress.Spreadsheet.Workbook()
            book.Worksheets(0).Name = "Cover"
            For Each template As String In {"ElecPhysical", "OtherPhysical", "Sum", "BillQuota"}
                book.Worksheets.Add(template)
            Next
            _doc.ExportToXls(book, True)
            book.SaveDocument(dialog.FileName)
        End Using
    End Sub

    Private Sub ExportCxjj(ByVal sender As Object, ByVal e As EventArgs)
        Using dialog As New SaveFileDialog With {.Filter = "XML文件|*.xml", .FileName = _doc.ProjProperty.Name & ".xml"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then _doc.ExportToCXJJ().Save(dialog.FileName)
        End Using
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        _projDb.Dispose()
        _sysDb.Dispose()
        Directory.Delete(_projFolder, True)
        MyBase.OnFormClosed(e)
    End Sub
End Class
