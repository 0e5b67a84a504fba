''' <summary>
''' Stand-in for the CAD drawing, which is not rebuilt here: what the CAD program would extract from
''' a new project's drawing, the systems and the graphics with their component properties, given to
''' each kind project as the CAD program gives them (AddSystem, AddQuantity).
''' </summary>
Module SampleDrawing
    ' Per speciality: the systems (id, parent id, name) and the graphics (id, system id, formula,
    ' component type, then property name/value pairs over the type's template).
    Private ReadOnly Systems As New Dictionary(Of AzSpecialityCategory, Object()()) From {
        {AzSpecialityCategory.电气工程, {New Object() {1, 0, "照明"}, New Object() {11, 1, "WL1"}, New Object() {2, 0, "动力"}, New Object() {21, 2, "WP1"}}},
        {AzSpecialityCategory.水暖工程, {New Object() {1, 0, "给水"}, New Object() {11, 1, "J1"}}},
        {AzSpecialityCategory.通风空调, {New Object() {1, 0, "送风"}, New Object() {11, 1, "SF1"}}}}
    Private ReadOnly Graphics As New Dictionary(Of AzSpecialityCategory, String()()) From {
        {AzSpecialityCategory.电气工程, {
            New String() {"E1a", "11", "6", "配线配管", "构件名称", "照明回路WL1", "配管规格", "SC20", "配线规格1", "BV-2.5", "配线根数1", "3"},
            New String() {"E1b", "11", "2*2", "配线配管", "构件名称", "照明回路WL1", "配管规格", "SC20", "配线规格1", "BV-2.5", "配线根数1", "3"},
            New String() {"E2", "11", "10", "配管", "构件名称", "SC25(明配)", "材质", "SC", "公称直径(mm)", "25", "敷设类别", "明配"},
            New String() {"E3", "21", "20", "桥架", "构件名称", "钢制槽式桥架 200×100", "宽度(mm)", "200", "高度(mm)", "100"},
            New String() {"E4", "21", "30", "桥架配线", "构件名称", "动力干线WP1", "配线规格1", "YJV-4*25+1*16"}}},
        {AzSpecialityCategory.水暖工程, {
            New String() {"W1", "11", "15+2.5*2", "管道", "构件名称", "镀锌钢管 DN50", "是否保温", "是", "保温厚度(mm)", "30", "是否刷漆", "是"}}},
        {AzSpecialityCategory.通风空调, {
            New String() {"H1", "11", "8", "风管", "构件名称", "镀锌钢板风管 630×400", "是否保温", "是", "保温厚度(mm)", "25"},
            New String() {"H2", "11", "6", "风管", "构件名称", "镀锌钢板圆风管 D400", "公称直径(mm)", "400", "宽度(mm)", "0", "高度(mm)", "0", "截面周长(mm)", "1257", "壁厚(mm)", "0.6"}}}}

    Public Sub Extract(ByVal kindProj As KindProjectData, ByVal config As SystemConfigManager)
        For Each system As Object() In Systems(kindProj.SpecialityCategory)
            kindProj.AddSystem(New SimpleSystemData(CInt(system(0)), CInt(system(1)), CStr(system(2)), 1))
        Next
        For Each graphic As String() In Graphics(kindProj.SpecialityCategory)
            Dim properties As Dictionary(Of String, String) = config.GetComponentConfigData([Enum].Parse(GetType(AzComponentType), graphic(3))).GetPropertyTemplate()
            For i As Integer = 4 To graphic.Length - 1 Step 2
                properties(graphic(i)) = graphic(i + 1)
            Next
            kindProj.AddQuantity(graphic(0), 1, CInt(graphic(1)), properties, graphic(2), 1)
        Next
    End Sub
End Module
