' Collects the raw physical-quantity records of one sub-project, grouped by property id, and turns
' them into the sorted summary rows exposed through Item and through data binding. AddQuantity or
' ReadFromXml fills the origin dictionary. RefreshQuantity rebuilds the result list from it:
' combinable components are folded into per-child-property totals, and then, depending on the
' sub-project's speciality, derived rows for hangers, insulation and paint are appended using the
' calculation parameters of the owning single project. Item, the IListSource list, WriteToXml,
' WriteToExcel and RefreshBillQuota all read that result list, so they reflect whichever of
' RefreshQuantity or ReadFromXml ran last. Clear empties both collections.
Imports System.Collections.ObjectModel
Imports GardaTro.StrOperate

Namespace AzData

    ''' <summary>
    ''' Implements IListSource so a grid or other binder can bind straight to the summary rows
    ''' without going through Item.
    ''' </summary>
    Public Class SumQuantityItem
        Implements System.ComponentModel.IListSource

        ''' <summary>
        ''' Result rows of the last RefreshQuantity or ReadFromXml, including derived hanger,
        ''' insulation and paint rows. It must stay declared before _item, because _item wraps this
        ''' instance when the fields are initialised.
        ''' </summary>
        Private lisSumQuantity As New List(Of SumQuantityData)

        '记录每个物量最初数据
        Private dicOriginSumQuantity As New Dictionary(Of Int32, SumQuantityData)

        ''' <summary>
        ''' Owning sub-project. Its SpecialityCategory selects the post-processing branch in
        ''' RefreshQuantity, and its GetPropertyById supplies every component property read by the
        ''' calculations. SingleProjData supplies the calculation parameters and CalcDigit.
        ''' </summary>
        Private _kindProjData As KindProjectData
        ''' <summary>
        ''' 获取或设置当前汇总项所在的子项目
        ''' </summary>
        Public ReadOnly Property KindProjData As KindProjectData
            Get
                Return _kindProjData
            End Get
        End Property

        ''' <summary>
        ''' VB runs field initialisers in declaration order, so lisSumQuantity already exists when
        ''' this wrapper is created. The wrapper is a view rather than a copy, so it shows each
        ''' later Clear and rebuild of the list. Reordering the two fields would pass Nothing to the
        ''' constructor, which throws ArgumentNullException.
        ''' </summary>
        Private _item As ReadOnlyCollection(Of SumQuantityData) = New ReadOnlyCollection(Of SumQuantityData)(lisSumQuantity)
        ''' <summary>
        ''' 获取物量汇总结果
        ''' </summary>
        Public ReadOnly Property Item As ReadOnlyCollection(Of SumQuantityData)
            Get
                Return _item
            End Get
        End Property

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        ''' <param name="kindProjData">当前汇总项所在子项目</param>
        Friend Sub New(ByVal kindProjData As KindProjectData)
            ' Only the owner is stored. Both collections start empty and stay empty until
            ' AddQuantity or ReadFromXml runs.
            Me._kindProjData = kindProjData
        End Sub

        ''' <summary>
        ''' 添加物量数据（原始物量数据，未合并前）
        ''' </summary>
        ''' <param name="physicalQuantityData">物量信息</param>
        Friend Sub AddQuantity(ByVal physicalQuantityData As PhysicalQuantityData)
            ' Records that share a PropertyId accumulate into one SumQuantityData, so the
            ' dictionary keeps a single entry per id. Nothing is added to lisSumQuantity here. The
            ' new records appear in the results only after RefreshQuantity.
            If dicOriginSumQuantity.ContainsKey(physicalQuantityData.PropertyId) Then
                dicOriginSumQuantity(physicalQuantityData.PropertyId).Add(physicalQuantityData)
            Else
                ' The first record for a new id creates the aggregate, and that aggregate keeps
                ' this collection as its owner.
                Dim newSumData As New SumQuantityData(Me, physicalQuantityData.PropertyId)
                newSumData.Add(physicalQuantityData)
                dicOriginSumQuantity.Add(physicalQuantityData.PropertyId, newSumData)
            End If
        End Sub

        Friend Sub Clear()
            ' Clears the results and the originals together. A following RefreshQuantity then
            ' yields an empty list, apart from nothing, since no candidates remain for the derived
            ' calculations.
            lisSumQuantity.Clear()
            dicOriginSumQuantity.Clear()
        End Sub

        Friend Sub RefreshQuantity(ByVal calcDigit As Byte)
            ' The result list is rebuilt from scratch on each call. dicOriginSumQuantity is only
            ' read, not emptied, so the method can be called again on the same originals.
            lisSumQuantity.Clear()

            '暂时未考虑“复杂组件合并条件后期合并的情况”

            '实体构件汇总数据（实体构件或不能物量合并的构件）
            Dim lisCombineSubSumData As New List(Of SumQuantityData)

            '物量合并的构件子构件信息
            Dim dicCombineSubSumData As New Dictionary(Of Integer, SumQuantityData)

            '遍历原始物量汇总
            For Each kvSum As KeyValuePair(Of Int32, SumQuantityData) In dicOriginSumQuantity
                '如果是支持物量合并的构件
                If AzCommonData.HashCombineCptType.Contains(kvSum.Value.ComponentType) Then
                    ' A combinable component adds all of its physical records to the aggregate of
                    ' every child property id it reports. For example, a sum whose children are 11
                    ' and 12 adds its records to both the aggregate for 11 and the aggregate for
                    ' 12.
                    Dim childIds As Int32() = kvSum.Value.GetChildIds() '获取子构件属性Id集合
                    Dim combineSumData As SumQuantityData = Nothing '所属的物量合并汇总
                    For Each propId As Int32 In childIds
                        ' Child aggregates are created on first use and then shared. Several
                        ' combinable components that list the same child id therefore add into one
                        ' total.
                        If dicCombineSubSumData.ContainsKey(propId) Then
                            combineSumData = dicCombineSubSumData(propId)
                        Else
                            combineSumData = New SumQuantityData(Me, propId)
                            dicCombineSubSumData.Add(propId, combineSumData)
                        End If

                        For Each physicalQuantityData As PhysicalQuantityData In kvSum.Value.PhysicalItem
                            combineSumData.Add(physicalQuantityData) '添加物量信息
                        Next
                    Next
                Else '实体构件的汇总数据，不会和其他的汇总数据合并
                    ' Non-combinable sums are held back until every combinable one has been
                    ' processed. Whether they merge depends on which child aggregates exist, and
                    ' that is known only after the first loop ends.
                    lisCombineSubSumData.Add(kvSum.Value)
                End If
            Next

            '处理物量合并构件物量汇总(物量合并的构件合并后仍是物量合并的组件)
            For Each combineSum As SumQuantityData In lisCombineSubSumData
                ' An ordinary sum whose PropertyId equals an existing child id pours its records
                ' into that aggregate and is not listed itself. Otherwise it stands alone: it is
                ' refreshed with the same calcDigit and listed as the original object.
                If dicCombineSubSumData.ContainsKey(combineSum.PropertyId) Then '如果存在子构件，则添加到子构件信息中
                    Dim subSum As SumQuantityData = dicCombineSubSumData(combineSum.PropertyId)
                    For Each physicalQuantityData As PhysicalQuantityData In combineSum.PhysicalItem
                        subSum.Add(physicalQuantityData)
                    Next
                Else '不存在,构件本身就是汇总名字，则为物量后来汇总的时候没有其他子构件
                    combineSum.RefreshQuantity(calcDigit)
                    lisSumQuantity.Add(combineSum)
                End If
            Next

            ' Child aggregates are refreshed only here, after the previous loop may have added
            ' ordinary records to them, so their totals include both sources.
            For Each kvSubSum As KeyValuePair(Of Int32, SumQuantityData) In dicCombineSubSumData
                kvSubSum.Value.RefreshQuantity(calcDigit)
                lisSumQuantity.Add(kvSubSum.Value)
            Next

            '将当前项目的敷设信息写入到桥架、电线管、风管、管道(水暖)构件，以便计算支吊架
            If (KindProjData.SpecialityCategory = AzEnum.AzSpecialityCategory.电气工程) Then '电气工程特殊处理
                Dim lisBridgeSum As New List(Of SumQuantityData)
                Dim lisConduitSum As New List(Of SumQuantityData)
                For Each sumData As SumQuantityData In lisSumQuantity
                    Select Case sumData.ComponentType
                        Case AzEnum.AzComponentType.桥架
                            lisBridgeSum.Add(sumData)
                        Case AzEnum.AzComponentType.配管
                            ' Only conduits whose 敷设类别 text is exactly 明配 get hangers. The
                            ' Dictionary indexer throws KeyNotFoundException if a conduit's
                            ' properties lack that key.
                            If _kindProjData.GetPropertyById(sumData.PropertyId)("敷设类别") = "明配" Then '明配的电线管才计算支吊架
                                lisConduitSum.Add(sumData)
                            End If
                    End Select
                Next

                If lisBridgeSum.Count > 0 Then CalcBridgeHanger(lisBridgeSum)
                If lisConduitSum.Count > 0 Then CalcPipeHanger(lisConduitSum)
            ElseIf (KindProjData.SpecialityCategory = AzEnum.AzSpecialityCategory.水暖工程) Then '水暖工程特殊处理
                Dim lisHangerSum As New List(Of SumQuantityData)
                Dim lisInsulateSum As New List(Of SumQuantityData)
                Dim lisPaintSum As New List(Of SumQuantityData)

                Dim dicPropInfo As Dictionary(Of String, String)
                For Each sum As SumQuantityData In lisSumQuantity
                    ' Each of the three flags is tested separately against the exact text 是, so
                    ' one pipe can land in the hanger, insulation and paint lists at once.
                    If sum.ComponentType = AzEnum.AzComponentType.管道 Then '水暖工程的特殊处理
                        dicPropInfo = _kindProjData.GetPropertyById(sum.PropertyId)
                        If dicPropInfo("是否吊架") = "是" Then lisHangerSum.Add(sum)
                        If dicPropInfo("是否保温") = "是" Then lisInsulateSum.Add(sum)
                        If dicPropInfo("是否刷漆") = "是" Then lisPaintSum.Add(sum)
                    End If
                Next

                '计算水暖工程的支吊架，保温，刷漆物量
                If lisHangerSum.Count > 0 Then CalcConduitHanger(lisHangerSum)
                ' Calculation order matters for the Formula text: hanger lines are appended before
                ' insulation lines, and insulation lines before paint lines.
                If lisInsulateSum.Count > 0 Then CalcConduitInsulate(lisInsulateSum)
                If lisPaintSum.Count > 0 Then CalcConduitPaint(lisPaintSum)
            Else
                '通风空调-特殊处理
                Dim lisDuctSum As New List(Of SumQuantityData)
                ' Any category other than electrical and plumbing takes this branch. Every duct
                ' goes to the hanger list, and only ducts flagged 是否保温 = 是 are insulated.
                Dim lisInsulateSum As New List(Of SumQuantityData)
                Dim dicPropInfo As Dictionary(Of String, String)
                For Each sum As SumQuantityData In lisSumQuantity
                    If sum.ComponentType = AzEnum.AzComponentType.风管 Then
                        dicPropInfo = _kindProjData.GetPropertyById(sum.PropertyId)
                        lisDuctSum.Add(sum)
                        If dicPropInfo("是否保温") = "是" Then lisInsulateSum.Add(sum)
                    End If
                Next

                ' Insulation runs before hangers here, so a duct's Formula shows its insulation
                ' line above its hanger line.
                If lisInsulateSum.Count > 0 Then CalcAirDuctInsulate(lisInsulateSum)
                If lisDuctSum.Count > 0 Then CalcAirDuctHanger(lisDuctSum)
            End If
            lisCombineSubSumData.Clear()
            ' Dropping the temporary containers does not affect the aggregates already moved into
            ' lisSumQuantity. The Sort that follows uses the default comparison of
            ' SumQuantityData, so derived rows are placed by that ordering instead of staying at
            ' the end.
            dicCombineSubSumData.Clear()

            '排序
            lisSumQuantity.Sort()
        End Sub

        ''' <summary>
        ''' 最新设定的工程量清单重新匹配定额工程量
        ''' </summary>
        Friend Sub RefreshBillQuota()
            ' Covers only the rows currently in lisSumQuantity, derived ones included. It is
            ' therefore meaningful after RefreshQuantity or ReadFromXml, not after AddQuantity
            ' alone.
            For Each sum As SumQuantityData In lisSumQuantity
                sum.MatchBillQuota()
            Next
        End Sub

        ''' <summary>
        ''' 写入xml文件
        ''' </summary>
        ''' <param name="nodeParent">父节点</param>
        Friend Sub WriteToXml(ByVal nodeParent As Xml.XmlElement)
            ' Rows are written one call per row, in list order, into a new SumItem element. That
            ' element is attached to nodeParent only after all rows are written. An empty list
            ' still produces an empty SumItem element.
            Dim SumItemElment As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("SumItem")
            For Each sum As SumQuantityData In lisSumQuantity
                sum.WriteToXml(SumItemElment)
            Next

            nodeParent.AppendChild(SumItemElment)
        End Sub

        ''' <summary>
        ''' 写入Excel文件
        ''' </summary>
        ''' <param name="workSheet">表格表单</param>
        ''' <param name="inputTagColor">是否输出标记颜色</param>
        Friend Sub WriteToExcel(ByVal workSheet As DevExpress.Spreadsheet.Worksheet, ByVal inputTagColor As Boolean)
            ' Cell indexes are zero-based. Data starts at row 1, leaving row 0 untouched, and
            ' columns 0–4 hold the index, name, formula, quantity and unit.
            Dim row As Int32 = 1 '总行数

            Dim index As Int32 = 1 '序号
            For Each sum As SumQuantityData In lisSumQuantity
                workSheet.Cells(row, 0).Value = index '序号
                workSheet.Cells(row, 1).Value = sum.Name '名称
                workSheet.Cells(row, 2).Value = sum.Formula '公式
                workSheet.Cells(row, 3).Value = sum.Quantity '数量
                workSheet.Cells(row, 4).Value = sum.Unit '数量单位

                '标记颜色填充
                If inputTagColor AndAlso sum.TagColor <> Nothing Then
                    ' Range takes one-based A1 addresses, hence row + 1. The first data row, row
                    ' 1, is filled as A2:E2, which covers cells (1,0) through (1,4).
                    workSheet.Range("A" & row + 1 & ":E" & row + 1).FillColor = sum.TagColor
                End If

                row += 1
                index += 1
            Next
        End Sub


        ''' <summary>
        ''' Each child node is assigned to an XmlElement variable, so a child that is not an
        ''' element, such as a comment, fails the conversion with InvalidCastException.
        ''' </summary>
        Friend Sub ReadFromXml(ByVal nodeData As Xml.XmlElement)
            Dim sumElement As Xml.XmlElement
            For Each node As Xml.XmlNode In nodeData.ChildNodes
                sumElement = node
                ' The PropertyId attribute is passed as text to the constructor, which relies on
                ' implicit conversion.
                Dim sum As New SumQuantityData(Me, sumElement.GetAttribute("PropertyId"))
                sum.ReadFromXml(sumElement)
                lisSumQuantity.Add(sum)
                ' Loaded rows go into both collections, so they act as the displayed results and
                ' as the originals for a later RefreshQuantity. Two saved rows with the same
                ' PropertyId make Dictionary.Add throw ArgumentException.
                dicOriginSumQuantity.Add(sum.PropertyId, sum)
            Next

        End Sub


#Region "各种类型的支吊架计算"
        ''' <summary>
        ''' 桥架支吊架工程量计算
        ''' </summary>
        ''' <param name="lisBridgeSumData">所有物量合并的桥架集合</param>
        Private Sub CalcBridgeHanger(ByVal lisBridgeSumData As List(Of SumQuantityData))
            ' Nothing happens without bridge hanger parameters. Only FormatType B produces a
            ' result; A and any other value leave the list unchanged.
            If (KindProjData.SingleProjData.CalcParamManager.BridgeHanger Is Nothing) Then Return
            Select Case KindProjData.SingleProjData.CalcParamManager.BridgeHanger.FormatType
                Case "A" '暂无计算方式
                Case "B" '桥架工程量隔一换算
                    Dim forCalcInfo As String = Nothing '计算过程信息
                    ' Assigning Nothing to a Double gives 0, so the running total starts at zero.
                    ' The same holds for the sumQty declarations in the other Calc methods.
                    Dim sumQty As Double = Nothing '总工程量
                    Dim partModel As CalcParameter.BridgeHangerModelB = KindProjData.SingleProjData.CalcParamManager.BridgeHanger
                    Dim partFactor As Double '系数

                    Dim partPropInfo As Dictionary(Of String, String) '桥架属性信息
                    Dim width As UInt16 '桥架宽度
                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisBridgeSumData
                        partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)
                        ' The width is read through the two-argument GetPropertyById overload and
                        ' reduced to a number by CalcSimpleStrValue1 before the factor is looked
                        ' up.
                        width = CalcSimpleStrValue1(_kindProjData.GetPropertyById(partSumData.PropertyId, "宽度(mm)")) '获取桥架宽度
                        '获取桥架系数
                        partFactor = partModel.GetHangerFactor(width)
                        ' A bridge whose width yields a factor of 0 or less is skipped entirely.
                        ' It gets no formula line and adds nothing to the total.
                        If partFactor > 0 Then
                            ' Example: Quantity 12.5 and factor 0.8 give 10, and the row's Formula
                            ' gains the line 支吊架：12.5*0.8=10.
                            partQty = Math.Round(partSumData.Quantity * partFactor, 3)
                            '记录支吊架系数的计算过程
                            If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                                partSumData.Formula = "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            Else
                                partSumData.Formula = partSumData.Formula & vbCrLf & "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            End If
                            '计算结果值加入总数中
                            sumQty += partQty '生成桥架总工程量
                            '用于更新ui数量=X1+X2+0.2【包含电气桥架】+X4+X5
                            forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                        End If
                    Next

                    ' Comparing a String with Nothing treats Nothing as empty, so a row is added
                    ' only if at least one bridge contributed. Mid(…, 2) is one-based and drops
                    ' the leading +. For example, "+10【A】+3.5【B】" becomes "10【A】+3.5【B】", with a
                    ' total of 13.5.
                    If (forCalcInfo <> Nothing) Then '计算结果加入到物量汇总中
                        ' The derived 支吊架 row joins lisSumQuantity, so it is sorted, exported and
                        ' bill-matched like any other row.
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.支吊架, Mid(forCalcInfo, 2), sumQty))
                    End If
                Case Else
            End Select
        End Sub

        ''' <summary>
        ''' 明配电线管的支吊架工程量计算
        ''' </summary>
        ''' <param name="lisHangerSumData">所有物量汇总之后的电线管集合</param>
        Private Sub CalcPipeHanger(ByVal lisHangerSumData As List(Of SumQuantityData))
            ' Only FormatType B is handled. It follows the same factor, trace and total steps as
            ' CalcBridgeHanger but emits a 配管支吊架 row.
            If (KindProjData.SingleProjData.CalcParamManager.PipeHanger Is Nothing) Then Return
            Select Case KindProjData.SingleProjData.CalcParamManager.PipeHanger.FormatType
                Case "B" '电线管工程量隔一换算
                    Dim forCalcInfo As String = Nothing '计算过程信息
                    Dim sumQty As Double = Nothing '总工程量
                    Dim partModel As CalcParameter.PipeHangerModelB = KindProjData.SingleProjData.CalcParamManager.PipeHanger
                    Dim partFactor As Double '系数

                    Dim partDiameter As Double '电线管公称直径
                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisHangerSumData
                        ' The 公称直径(mm) text is converted implicitly to Double before the factor
                        ' lookup.
                        partDiameter = _kindProjData.GetPropertyById(partSumData.PropertyId, "公称直径(mm)") '获取电线管公称直径
                        '获取电线管系数
                        partFactor = partModel.GetHangerFactor(partDiameter)
                        If partFactor > 0 Then
                            partQty = Math.Round(partSumData.Quantity * partFactor, 3)
                            '记录支吊架系数的计算过程
                            If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                                partSumData.Formula = "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            Else
                                partSumData.Formula = partSumData.Formula & vbCrLf & "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            End If
                            '计算结果值加入总数中
                            sumQty += partQty '生成电线管总工程量
                            '用于更新ui数量=X1+X2+0.2【包含电气桥架】+X4+X5
                            forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                        End If
                    Next

                    If (forCalcInfo <> Nothing) Then '计算结果加入到物量汇总中
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.配管支吊架, Mid(forCalcInfo, 2), sumQty))
                    End If
            End Select
        End Sub


        ''' <summary>
        ''' 进行管道支吊架东莞模式工程量计算
        ''' </summary>
        ''' <param name="lisHangerSumData">所有物量合并的管道集合</param>
        Private Sub CalcConduitHanger(ByVal lisHangerSumData As List(Of SumQuantityData))
            ' Both modes emit at most one 管道支吊架 row, built from the pipes whose factor is
            ' positive. Any FormatType other than B or C does nothing.
            If (KindProjData.SingleProjData.CalcParamManager.ConduitHanger Is Nothing) Then Return
            Dim forCalcInfo As String = Nothing '计算过程信息
            Dim sumQty As Double = Nothing '总工程量

            Select Case KindProjData.SingleProjData.CalcParamManager.ConduitHanger.FormatType
                Case "B" '按系统类型和公称直径计算
                    Dim partModel As CalcParameter.ConduitHangerModelB = KindProjData.SingleProjData.CalcParamManager.ConduitHanger
                    Dim partFactor As Double '系数

                    Dim partPropInfo As Dictionary(Of String, String) '管道属性信息
                    Dim diameter As Double '管道公称直径
                    Dim systemType As AzEnum.AzSystemType '管道系统类型
                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisHangerSumData
                        partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)
                        diameter = partPropInfo("公称直径(mm)") '获取管道公称直径
                        ' The 系统类型 text is parsed by AzSystemType member name.
                        [Enum].TryParse(partPropInfo("系统类型"), systemType)

                        partFactor = partModel.GetHangerFactor(systemType, diameter)
                        If partFactor > 0 Then
                            partQty = Math.Round(partSumData.Quantity * partFactor, 3)
                            '记录支吊架系数的计算过程
                            If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                                partSumData.Formula = "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            Else
                                partSumData.Formula = partSumData.Formula & vbCrLf & "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            End If
                            '计算结果值加入总数中
                            sumQty += partQty '生成管道总工程量
                            '用于更新ui数量=X1+X2+0.2【包含电气桥架】+X4+X5
                            forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                        End If
                    Next
                    If (forCalcInfo <> Nothing) Then '计算结果加入到物量汇总中
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.管道支吊架, Mid(forCalcInfo, 2), sumQty))
                    End If
                Case "C"
                    Dim partModel As CalcParameter.ConduitHangerModelC = KindProjData.SingleProjData.CalcParamManager.ConduitHanger
                    Dim partFactor As Double '系数

                    Dim partPropInfo As Dictionary(Of String, String) '管道属性信息
                    Dim diameter As Double '管道公称直径
                    Dim cuttype As AzEnum.ConduitType '管道类型
                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisHangerSumData
                        partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)
                        diameter = partPropInfo("公称直径(mm)") '获取管道公称直径
                        ' A pipe with no 管道类型 property, or with text that is not a ConduitType
                        ' member name, falls back to 通用.
                        If partPropInfo.ContainsKey("管道类型") Then
                            If Not [Enum].TryParse(partPropInfo("管道类型"), cuttype) Then
                                cuttype = AzEnum.ConduitType.通用
                            End If
                        Else
                            cuttype = AzEnum.ConduitType.通用
                        End If

                        ' Mode C looks up the factor by material, pipe type, diameter and
                        ' insulation flag. The material and the flag are passed as raw property
                        ' text.
                        partFactor = partModel.GetHangerFactor(partPropInfo("材质"), cuttype, diameter, partPropInfo("是否保温"))
                        If partFactor > 0 Then
                            partQty = Math.Round(partSumData.Quantity * partFactor, 3)
                            '记录支吊架系数的计算过程
                            If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                                partSumData.Formula = "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            Else
                                partSumData.Formula = partSumData.Formula & vbCrLf & "支吊架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                            End If
                            '计算结果值加入总数中
                            sumQty += partQty '生成管道总工程量
                            '用于更新ui数量=X1+X2+0.2【包含电气桥架】+X4+X5
                            forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                        End If
                    Next
                    If (forCalcInfo <> Nothing) Then '计算结果加入到物量汇总中
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.管道支吊架, Mid(forCalcInfo, 2), sumQty))
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' 进行管道保温计算
        ''' </summary>
        ''' <param name="lisInsualteSumData">所有物量合并的管道集合</param>
        Private Sub CalcConduitInsulate(ByVal lisInsualteSumData As List(Of SumQuantityData))
            ' Unlike the hanger methods, every listed pipe contributes, with no factor check. A
            ' formula that evaluates to 0 still writes a line and a +0 term.
            If (KindProjData.SingleProjData.CalcParamManager.ConduitInsulationFormula Is Nothing) Then Return
            Dim forCalcInfo As String = Nothing '计算过程信息
            Dim sumQty As Double = Nothing '总工程量
            Dim partModel As CalcParameter.ConvertFormula = KindProjData.SingleProjData.CalcParamManager.ConduitInsulationFormula
            Dim partFormula As String '换算公式

            Select Case partModel.FormatType
                Case "A" '管道保温
                    Dim partPropInfo As Dictionary(Of String, String) '管道属性信息

                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisInsualteSumData
                        '管道保温替换公式中的变量
                        partFormula = partModel.Formula '保温默认公式
                        partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)

                        ' Each symbol name in the template is replaced by text. The 管道长度(m) symbol
                        ' becomes the pipe's Quantity. Any other symbol becomes its property value
                        ' times Factor, followed by a 【description】 label, so the stored formula
                        ' shows where each number came from. A missing property key or non-numeric
                        ' text makes the lookup or CDbl throw.
                        For Each symbol As FormulaSymbol In partModel.Symbols
                            If (symbol.Description = "管道长度(m)") Then
                                partFormula = partFormula.Replace(symbol.Name, partSumData.Quantity.ToString())
                            Else
                                partFormula = partFormula.Replace(symbol.Name, (CDbl(partPropInfo(symbol.Description)) * symbol.Factor) & "【" & symbol.Description & "】")
                            End If
                        Next
                        ' \(m+\) removes unit markers such as (m) and (mm), including those inside
                        ' labels. For example, with Quantity 20 and a symbol D described as 外径(mm)
                        ' with value 100 and Factor 0.001, L*D becomes 20*0.1【外径(mm)】 and then
                        ' 20*0.1【外径】. That string is evaluated by CalcSimpleStrValue2 and rounded
                        ' to three places.
                        partFormula = System.Text.RegularExpressions.Regex.Replace(partFormula, "\(m+\)", "")
                        partQty = Math.Round(CalcSimpleStrValue2(partFormula), 3)
                        If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                            partSumData.Formula = "管道保温：" & partFormula & "=" & partQty
                        Else
                            partSumData.Formula = partSumData.Formula & vbCrLf & "管道保温：" & partFormula & "=" & partQty
                        End If

                        sumQty += partQty '生成管道保温总工程量
                        forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                    Next
                    If (forCalcInfo <> Nothing) Then
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.管道保温, Mid(forCalcInfo, 2), sumQty))
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' 进行管道刷油计算
        ''' </summary>
        ''' <param name="lisPaintSumData">所有物量合并的管道集合</param>
        Private Sub CalcConduitPaint(ByVal lisPaintSumData As List(Of SumQuantityData))
            ' Uses the same substitution, unit stripping and evaluation as CalcConduitInsulate,
            ' but driven by the paint formula. It writes 管道刷漆 lines and a 管道刷漆 row.
            If (KindProjData.SingleProjData.CalcParamManager.ConduitPaintFormula Is Nothing) Then Return

            Dim forCalcInfo As String = Nothing '计算过程信息
            Dim sumQty As Double = Nothing '总工程量
            Dim partModel As CalcParameter.ConvertFormula = KindProjData.SingleProjData.CalcParamManager.ConduitPaintFormula
            Dim partFormula As String '换算公式

            Select Case partModel.FormatType
                Case "A" '管道刷油
                    Dim partPropInfo As Dictionary(Of String, String) '管道属性信息

                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisPaintSumData
                        '管道刷油替换公式中的变量
                        partFormula = partModel.Formula '刷漆默认公式
                        partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)

                        For Each symbol As FormulaSymbol In partModel.Symbols
                            If (symbol.Description = "管道长度(m)") Then
                                partFormula = partFormula.Replace(symbol.Name, partSumData.Quantity.ToString())
                            Else
                                partFormula = partFormula.Replace(symbol.Name, (CDbl(partPropInfo(symbol.Description)) * symbol.Factor) & "【" & symbol.Description & "】")
                            End If
                        Next
                        partFormula = System.Text.RegularExpressions.Regex.Replace(partFormula, "\(m+\)", "")
                        partQty = Math.Round(CalcSimpleStrValue2(partFormula), 3)
                        If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                            partSumData.Formula = "管道刷漆：" & partFormula & "=" & partQty
                        Else
                            partSumData.Formula = partSumData.Formula & vbCrLf & "管道刷漆：" & partFormula & "=" & partQty
                        End If

                        sumQty += partQty '生成管道刷漆总工程量
                        forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                    Next
                    If (forCalcInfo <> Nothing) Then
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.管道刷漆, Mid(forCalcInfo, 2), sumQty))
                    End If
            End Select
        End Sub


        ''' <summary>
        ''' 计算风管保温
        ''' </summary>
        ''' <param name="lisInsulateSumData">所有物量合并的风管集合</param>
        Private Sub CalcAirDuctInsulate(ByVal lisInsulateSumData As List(Of SumQuantityData))
            ' Only FormatType A, which picks a formula template by cross-section shape, is
            ' handled. Every listed duct contributes, whatever its result.
            If (KindProjData.SingleProjData.CalcParamManager.AirDuctInsulateFormula Is Nothing) Then Return

            Dim forCalcInfo As String = Nothing '计算过程信息
            Dim sumQty As Double = Nothing '总工程量
            Dim partModel As CalcParameter.AirDuctInsulateFormulaModelA = KindProjData.SingleProjData.CalcParamManager.AirDuctInsulateFormula
            Dim partFormula As String '换算公式

            Select Case partModel.FormatType
                Case "A" '按截面类型公式计算
                    Dim partLength As Double '截面周长(m)

                    Dim partPropInfo As Dictionary(Of String, String) '风管属性信息
                    Dim unitLength As Double '换算管道长度单位为m
                    Dim partFormulaMap As CalcParameter.AirDuctInsulateFormulaDataA

                    Dim partQty As Double '物量系数结果

                    For Each partSumData As SumQuantityData In lisInsulateSumData
                        '风管保温替换公式中的变量
                        partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)
                        ' A duct counts as rectangular when 公称直径(mm) is "0" or empty, and as round
                        ' otherwise. The matching formula template and symbol set are then used.
                        If (partPropInfo("公称直径(mm)") = "0") OrElse (String.IsNullOrEmpty(partPropInfo("公称直径(mm)"))) Then
                            partFormulaMap = partModel.GetFormula(AzEnum.AirDuctCrossSectionType.矩形)
                        Else
                            partFormulaMap = partModel.GetFormula(AzEnum.AirDuctCrossSectionType.圆形)
                        End If

                        partFormula = partFormulaMap.Formula
                        ' The perimeter text in mm is converted implicitly and turned into metres,
                        ' rounded to three places.
                        partLength = Math.Round(partPropInfo("截面周长(mm)") / 1000, 3)
                        ' Quantity divided by the perimeter gives the value that replaces 风管长度(m).
                        ' For example, Quantity 24 with a perimeter of 2000 mm gives 2 m and a
                        ' length of 12. This value is rounded to the single project's CalcDigit,
                        ' not to three places.
                        unitLength = Math.Round(partSumData.Quantity / partLength, KindProjData.SingleProjData.CalcDigit)

                        For Each symbol As FormulaSymbol In partFormulaMap.Symbols
                            If (symbol.Description = "风管长度(m)") Then
                                partFormula = partFormula.Replace(symbol.Name, unitLength.ToString())
                            Else
                                partFormula = partFormula.Replace(symbol.Name, (CDbl(partPropInfo(symbol.Description)) * symbol.Factor) & "【" & symbol.Description & "】")
                            End If
                        Next
                        partFormula = System.Text.RegularExpressions.Regex.Replace(partFormula, "\(m+\)", "")
                        partQty = Math.Round(CalcSimpleStrValue2(partFormula), 3)
                        If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                            partSumData.Formula = "风管保温：" & partFormula & "=" & partQty
                        Else
                            partSumData.Formula = partSumData.Formula & vbCrLf & "风管保温：" & partFormula & "=" & partQty
                        End If

                        sumQty += partQty '生成风管保温总工程量
                        forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                    Next
                    If (forCalcInfo <> Nothing) Then
                        lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.风管保温, Mid(forCalcInfo, 2), sumQty))
                    End If
            End Select
        End Sub

        ''' <summary>
        '''  计算风管支吊架
        ''' </summary>
        ''' <param name="lisHangerSumData">所有物量合并的风管集合</param>
        Private Sub CalcAirDuctHanger(ByVal lisHangerSumData As List(Of SumQuantityData))
            ' This method has no FormatType switch. The AirDuctHanger parameters are always used
            ' as the B model.
            If (KindProjData.SingleProjData.CalcParamManager.AirDuctHanger Is Nothing) Then Return

            Dim forCalcInfo As String = Nothing '计算过程信息
            Dim partModel As CalcParameter.AirDuctHangerModelB = KindProjData.SingleProjData.CalcParamManager.AirDuctHanger
            Dim partFactor As Double '系数

            Dim partPropInfo As Dictionary(Of String, String) '风管属性信息
            Dim thickness As Double '风管壁厚
            Dim crossSectionType As AzEnum.AirDuctCrossSectionType '截面类型
            Dim diameter As Integer '风管公称直径（矩形风管取长宽中最大值）
            Dim partQty As Double '物量系数结果
            Dim sumQty As Double = Nothing '总工程量

            For Each partSumData As SumQuantityData In lisHangerSumData
                partPropInfo = _kindProjData.GetPropertyById(partSumData.PropertyId)
                ' Ducts whose 壁厚(mm) text does not parse as a number are skipped without a trace
                ' line.
                If Not Double.TryParse(partPropInfo("壁厚(mm)"), thickness) Then Continue For
                ' A positive integer 公称直径 marks a round duct. Otherwise the duct is rectangular,
                ' and the larger of width and height stands in for the diameter; for example, 630
                ' × 400 gives 630.
                If (Integer.TryParse(partPropInfo("公称直径(mm)"), diameter) AndAlso (diameter > 0)) Then
                    crossSectionType = AzEnum.AirDuctCrossSectionType.圆形
                Else
                    crossSectionType = AzEnum.AirDuctCrossSectionType.矩形
                    diameter = Math.Max(CInt(partPropInfo("宽度(mm)")), CInt(partPropInfo("高度(mm)")))
                End If
                partFactor = partModel.GetHangerFactor(crossSectionType, partPropInfo("材质"), diameter, thickness)

                ' Same factor, trace and total steps as the other hanger methods, but the trace
                ' prefix is 风管支架 and the emitted row type is 风管支吊架.
                If partFactor > 0 Then
                    partQty = Math.Round(partSumData.Quantity * partFactor, 3)
                    '记录支吊架系数的计算过程
                    If (partSumData.Formula = "/") OrElse (String.IsNullOrEmpty(partSumData.Formula)) Then
                        partSumData.Formula = "风管支架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                    Else
                        partSumData.Formula = partSumData.Formula & vbCrLf & "风管支架：" & partSumData.Quantity & "*" & partFactor & "=" & partQty
                    End If
                    '计算结果值加入总数中
                    sumQty += partQty '生成风管支架总工程量
                    '用于更新ui数量=X1+X2+0.2【包含电气桥架】+X4+X5
                    forCalcInfo &= ("+" & partQty & "【" & partSumData.Name & "】")
                End If
            Next

            If (forCalcInfo <> Nothing) Then '计算结果加入到物量汇总中
                lisSumQuantity.Add(New SumQuantityData(Me, AzEnum.AzComponentType.风管支吊架, Mid(forCalcInfo, 2), sumQty))
            End If
        End Sub
#End Region

#Region "IListSource接口实现"
        Private ReadOnly Property IListSource_ContainsListCollection() As Boolean Implements System.ComponentModel.IListSource.ContainsListCollection
            Get
                ' Reports True to data-binding consumers.
                Return True
            End Get
        End Property

        Private Function IListSource_GetList() As System.Collections.IList Implements System.ComponentModel.IListSource.GetList
            ' Returns the internal mutable list rather than the read-only Item wrapper. A bound
            ' control therefore sees exactly the rows of the last rebuild or load.
            Return lisSumQuantity
        End Function
#End Region

    End Class

End Namespace
