' Holds the project's calculation parameters for piping, conduits, air ducts and hangers, and
' turns them into quantities. InitByXmlDocument fills each model from a configuration XmlDocument.
' It finds each node through GetParamNode using the project's quota tag and picks the model
' subclass from the 参数类型 attribute. ReadFromXml rebuilds the same models from saved Parameter
' elements keyed by DataName and FormatType, and WriteToXml writes every non-null model back under
' one CalculateParameter element. The Calc methods read these models and return 0 while the model
' they need is Nothing, so one of the loaders must run first. Each Calc method can hand back
' through its ByRef formula argument the expression it evaluated.
Imports GardaTro.AzData.CalcParameter
Imports GardaTro.AzEnum
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace AzData
''' <summary>
''' Names the root element ProjectConfig for XmlSerializer; the loaders below work on
''' XmlDocument/XmlElement directly instead.
''' </summary>
<Xml.Serialization.XmlRoot("ProjectConfig")> _
Public Class CalculateParamData


    ''' <summary>
    ''' Owning project, set only by the constructor; InitByXmlDocument reads the quota tag through
    ''' it, so it must be non-null before that call.
    ''' </summary>
    Private _singleProjData As SingleProjectData

#Region "---配管相关---"
    '配管管径
    Dim _pipeDiameter As PipeDiameterModelA
    '桥架支架
    Dim _bridgeHanger As AzProjConfigModel
    '管道管径
    Dim _conduitDiameter As CalcParameter.ConduitDiameterModelA
    '喷淋管径
    Dim _sprayConduitDiameter As CalcParameter.SprayConduitDiameterModelA
    '管道保温
    Dim _conduitInsulationFormula As ConvertFormula
    '管道刷漆
    Dim _conduitPaintFormula As ConvertFormula
    '管道连接
    Dim _conduitConnect As ConduitConnectModelA
    '管道保温厚度
    Dim _conduitInsulateThickness As ConduitInsulateThicknessModelA
    '风管厚度
    Dim _airDuctThickness As AirDuctThicknessModelA
    '风管保温
    Dim _airDuctInsulateFormula As AirDuctInsulateFormulaModelA
    '冷媒管径
    Dim _airConditionPipe As AirConditionPipeModelA
#End Region

#Region "---支架相关---"
    '配管支架
    Dim _pipeHanger As AzProjConfigModel
    '管道支架
    Dim _conduitHanger As AzProjConfigModel
    '风管支架
    Dim _airDuctHanger As AirDuctHangerModelB
    '风管阀门扣减
    Dim _airDuctValveDeduct As AzProjConfigModel
#End Region

#Region "---桥架配管---"
    '项目数据
    Public ReadOnly Property SingleProjData As SingleProjectData
        Get
            ' Same object that was passed to the constructor; it is never reassigned afterwards.
            Return _singleProjData
        End Get
    End Property
    '配管管径
    Public ReadOnly Property PipeDiameter As CalcParameter.PipeDiameterModelA
        Get
            ' Stays Nothing until a loader meets format "A"; any other format leaves the previous
            ' value in place.
            Return _pipeDiameter
        End Get
    End Property
    '桥架支架
    Public ReadOnly Property BridgeHanger As AzProjConfigModel
        Get
            ' Holds either a BridgeHangerModelA or a BridgeHangerModelB depending on the format
            ' read, but CalcBridgeHanger only produces a value for the B model.
            Return _bridgeHanger
        End Get
    End Property
    '管道管径
    Public ReadOnly Property ConduitDiameter As CalcParameter.ConduitDiameterModelA
        Get
            ' Only format "A" is loaded; otherwise the field keeps whatever it held before.
            Return _conduitDiameter
        End Get
    End Property
    '喷淋管径
    Public ReadOnly Property SprayConduitDiameter As CalcParameter.SprayConduitDiameterModelA
        Get
            ' Same rule as ConduitDiameter: only format "A" replaces the current value.
            Return _sprayConduitDiameter
        End Get
    End Property
    '管道保温
    Public ReadOnly Property ConduitInsulationFormula As ConvertFormula
        Get
            ' Its Formula template and Symbols drive CalcConduitInsulate; InitByXmlDocument
            ' creates it whatever the 参数类型, ReadFromXml only for FormatType "A".
            Return _conduitInsulationFormula
        End Get
    End Property
    '管道刷漆
    Public ReadOnly Property ConduitPaintFormula As ConvertFormula
        Get
            ' Drives CalcConduitPaint through the same template-and-symbol substitution as the
            ' insulation formula.
            Return _conduitPaintFormula
        End Get
    End Property
    '管道连接
    Public ReadOnly Property ConduitConnect As ConduitConnectModelA
        Get
            ' InitByXmlDocument creates this unconditionally, while ReadFromXml requires
            ' FormatType "A".
            Return _conduitConnect
        End Get
    End Property
    '管道保温厚度
    Public ReadOnly Property ConduitInsulateThickness As ConduitInsulateThicknessModelA
        Get
            ' Created unconditionally by InitByXmlDocument and only for FormatType "A" by
            ' ReadFromXml.
            Return _conduitInsulateThickness
        End Get
    End Property
    '风管厚度
    Public ReadOnly Property AirDuctThickness As AirDuctThicknessModelA
        Get
            ' Chosen by the ventilation acceptance code instead of the quota tag, so it can differ
            ' between projects sharing one quota.
            Return _airDuctThickness
        End Get
    End Property
    '风管保温
    Public ReadOnly Property AirDuctInsulateFormula As AirDuctInsulateFormulaModelA
        Get
            ' CalcAirDuctInsulate asks it for a per-cross-section formula through GetFormula.
            Return _airDuctInsulateFormula
        End Get
    End Property
    '冷媒管径
    Public ReadOnly Property AirConditionPipe As AirConditionPipeModelA
        Get
            ' Loaded and saved like the other models, with format "A" as the only recognised type.
            Return _airConditionPipe
        End Get
    End Property
#End Region

#Region "---支架计算---"
    '配管支架
    Public ReadOnly Property PipeHanger As AzProjConfigModel
        Get
            ' Nothing when the configuration has no node; CalcPipeHanger then returns 0, and it
            ' only computes for PipeHangerModelB.
            Return _pipeHanger
        End Get
    End Property
    '管道支架
    Public ReadOnly Property ConduitHanger As AzProjConfigModel
        Get
            ' Either a ConduitHangerModelB or a ConduitHangerModelC; CalcConduitHanger dispatches
            ' on the exact runtime type.
            Return _conduitHanger
        End Get
    End Property
    '风管支架
    Public ReadOnly Property AirDuctHanger As AirDuctHangerModelB
        Get
            ' Only the B format is loaded; Nothing when the node is absent, which makes
            ' CalcAirDuctHanger return 0.
            Return _airDuctHanger
        End Get
    End Property
    '风管阀门扣减
    Public ReadOnly Property AirDuctValveDeduct As AzProjConfigModel
        Get
            ' Only the B format is loaded; a missing node sets it to Nothing.
            Return _airDuctValveDeduct
        End Get
    End Property
#End Region

#Region "---初始化---"

    ''' <summary>
    ''' Raised once at the end of InitByXmlDocument, after every model has been assigned;
    ''' ReadFromXml does not raise it.
    ''' </summary>
    Friend Event Initialized(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Walks the parameters in a fixed order, resolving each node through GetParamNode and building
    ''' the model its format names. It finishes by raising Initialized and returns True whenever it
    ''' completes, whether or not every parameter matched a known format.
    ''' </summary>
    Public Function InitByXmlDocument(xmlProjConfigDoc As XmlDocument, ventialteAcceptCode As VentilationAcceptCode) As Boolean
        ' Reused only for the 冷媒管径 node; the other parameters use their own locals.
        Dim xmlCalcParameter As XmlElement
        '获取计算参数节点
        Dim quotaTag = _singleProjData.ProjDocManager.SystemBillQuotaManager.QuotaTag

        '配管管径
        Dim nodePipeDiameter = GetParamNode(xmlProjConfigDoc, "配管管径", quotaTag)
        ' Format "A" is the only recognised type; for any other value _pipeDiameter is not reset
        ' and keeps its earlier model.
        If nodePipeDiameter.GetAttribute("参数类型") = "A" Then
            _pipeDiameter = New CalcParameter.PipeDiameterModelA
            _pipeDiameter.InitByXmlNode(nodePipeDiameter)
        End If
        '桥架支架
        Dim nodeBridgeHanger = GetParamNode(xmlProjConfigDoc, "桥架支架", quotaTag)
        ' Read once so it can be compared with both "A" and "B"; an unknown value leaves the old
        ' hanger model in place.
        Dim sBridgeHangerType = nodeBridgeHanger.GetAttribute("参数类型")
        If sBridgeHangerType = "A" Then
            _bridgeHanger = New AzData.CalcParameter.BridgeHangerModelA
            _bridgeHanger.InitByXmlNode(nodeBridgeHanger)
        ElseIf sBridgeHangerType = "B" Then
            _bridgeHanger = New AzData.CalcParameter.BridgeHangerModelB
            _bridgeHanger.InitByXmlNode(nodeBridgeHanger)
        End If
        '管道管径
        Dim nodeConduInitDiameter = GetParamNode(xmlProjConfigDoc, "管道管径", quotaTag)
        ' As with the pipe diameter, only format "A" replaces the field.
        If nodeConduInitDiameter.GetAttribute("参数类型") = "A" Then
            _conduitDiameter = New CalcParameter.ConduitDiameterModelA
            _conduitDiameter.InitByXmlNode(nodeConduInitDiameter)
        End If
        '喷淋管径
        Dim nodeSprayConduInitDiameter = GetParamNode(xmlProjConfigDoc, "喷淋管径", quotaTag)
        ' Only format "A" replaces the field; other values keep the previous model.
        If nodeSprayConduInitDiameter.GetAttribute("参数类型") = "A" Then
            _sprayConduitDiameter = New CalcParameter.SprayConduitDiameterModelA
            _sprayConduitDiameter.InitByXmlNode(nodeSprayConduInitDiameter)
        End If
        '管道保温
        Dim nodeInsulationFormula = GetParamNode(xmlProjConfigDoc, "管道保温", quotaTag)
        ' Built whatever the 参数类型 is, and loaded through ReadXmlNode rather than InitByXmlNode.
        _conduitInsulationFormula = New CalcParameter.ConvertFormula
        _conduitInsulationFormula.ReadXmlNode(nodeInsulationFormula)
        '管道刷漆
        Dim nodeConduitPaintFormula = GetParamNode(xmlProjConfigDoc, "管道刷漆", quotaTag)
        ' Same handling as the insulation formula: always recreated from the resolved node.
        _conduitPaintFormula = New CalcParameter.ConvertFormula
        _conduitPaintFormula.ReadXmlNode(nodeConduitPaintFormula)
        '管道连接
        Dim nodeConduitConnect = GetParamNode(xmlProjConfigDoc, "管道连接", quotaTag)
        ' Recreated on every call regardless of the node's format attribute.
        _conduitConnect = New CalcParameter.ConduitConnectModelA
        Call _conduitConnect.InitByXmlNode(nodeConduitConnect)
        '管道保温厚度
        Dim nodeConduitInsulateThickness = GetParamNode(xmlProjConfigDoc, "管道保温厚度", quotaTag)
        ' Always recreated from the resolved node, with no format check.
        _conduitInsulateThickness = New CalcParameter.ConduitInsulateThicknessModelA
        Call _conduitInsulateThickness.InitByXmlNode(nodeConduitInsulateThickness)
        '风管厚度
        Dim nodeAirDuctThickness As XmlElement = xmlProjConfigDoc.SelectSingleNode("/计算参数/通用/风管厚度/" & ventialteAcceptCode.ToString)
        ' The node was selected directly at /计算参数/通用/风管厚度/<enum name of ventialteAcceptCode>,
        ' bypassing GetParamNode, so no quota-specific override applies here.
        _airDuctThickness = New CalcParameter.AirDuctThicknessModelA
        Call _airDuctThickness.InitByXmlNode(nodeAirDuctThickness)
        '风管保温
        Dim nodeAirDuctInsulateFormula = GetParamNode(xmlProjConfigDoc, "风管保温", quotaTag)
        ' Always recreated; CalcAirDuctInsulate later picks a rectangular or round formula from
        ' it.
        _airDuctInsulateFormula = New CalcParameter.AirDuctInsulateFormulaModelA
        Call _airDuctInsulateFormula.InitByXmlNode(nodeAirDuctInsulateFormula)
        '冷媒管径
        xmlCalcParameter = GetParamNode(xmlProjConfigDoc, "冷媒管径", quotaTag)
        ' Always recreated from the node resolved into xmlCalcParameter.
        _airConditionPipe = New CalcParameter.AirConditionPipeModelA
        Call _airConditionPipe.InitByXmlNode(xmlCalcParameter)

        '配管支架
        Dim nodePipeHanger = GetParamNode(xmlProjConfigDoc, "配管支架", quotaTag)
        ' Hanger parameters are optional: a missing node clears the field, so the matching Calc
        ' method returns 0.
        If nodePipeHanger Is Nothing Then
            _pipeHanger = Nothing
        Else
            ' Every present 配管支架 node is read as model B, without checking 参数类型.
            _pipeHanger = New CalcParameter.PipeHangerModelB
            Call _pipeHanger.InitByXmlNode(nodePipeHanger)
        End If
        '管道支架
        Dim nodeConduitHanger = GetParamNode(xmlProjConfigDoc, "管道支架", quotaTag)
        If nodeConduitHanger Is Nothing Then
            _conduitHanger = Nothing
        Else
            '格式
            Dim sTypeName = nodeConduitHanger.GetAttribute("参数类型")
            ' Formats B and C each get their own class; any other value leaves _conduitHanger
            ' unchanged.
            Select Case sTypeName
                Case "B"
                    _conduitHanger = New CalcParameter.ConduitHangerModelB
                    Call _conduitHanger.InitByXmlNode(nodeConduitHanger)
                Case "C"
                    _conduitHanger = New CalcParameter.ConduitHangerModelC
                    Call _conduitHanger.InitByXmlNode(nodeConduitHanger)
            End Select
        End If
        '风管支架
        Dim xmlAirDuctHanger = GetParamNode(xmlProjConfigDoc, "风管支架", quotaTag)
        If xmlAirDuctHanger Is Nothing Then
            _airDuctHanger = Nothing
        Else
            '格式
            Dim sHangerTypeName = xmlAirDuctHanger.GetAttribute("参数类型")
            ' Only format B is supported; other formats keep the previous model.
            If sHangerTypeName = "B" Then
                _airDuctHanger = New CalcParameter.AirDuctHangerModelB
                Call _airDuctHanger.InitByXmlNode(xmlAirDuctHanger)
            End If
        End If

        '风管阀门扣减
        Dim xmlAirDuctValve = GetParamNode(xmlProjConfigDoc, "风管阀门扣减", quotaTag)
        If xmlAirDuctValve Is Nothing Then
            _airDuctValveDeduct = Nothing
        Else
            '格式
            Dim sValveDeductTypeName = xmlAirDuctValve.GetAttribute("参数类型")
            ' Only format B is supported; other formats keep the previous model.
            If sValveDeductTypeName = "B" Then
                _airDuctValveDeduct = New CalcParameter.AirDuctValveDeductModelB
                Call _airDuctValveDeduct.InitByXmlNode(xmlAirDuctValve)
            End If
        End If


        '初始化事件
        RaiseEvent Initialized(Me, New EventArgs)

        ' Constant result; callers cannot use it to detect unmatched formats.
        Return True

    End Function

#End Region


#Region "clacExpense"
    ''' <summary>
    ''' 计算桥架支架
    ''' </summary>
    ''' <param name="bridgeLength">桥架长度</param>
    ''' <param name="bridgeWidth">桥架宽度</param>
    ''' <returns></returns>
    Public Function CalcBridgeHanger(ByVal bridgeLength As Double, ByVal bridgeWidth As UInt16, Optional ByRef formula As String = Nothing) As Double
        ' A BridgeHangerModelA, or no model at all, yields 0.
        If Me.BridgeHanger Is Nothing Then Return 0
        If TypeOf (Me.BridgeHanger) Is BridgeHangerModelB Then
            Dim modelB As CalcParameter.BridgeHangerModelB = DirectCast(Me.BridgeHanger, CalcParameter.BridgeHangerModelB)
            ' The factor is looked up per bridge width, e.g. width 200 might map to 0.8 hangers
            ' per metre.
            Dim factor = modelB.GetHangerFactor(bridgeWidth)

            ' formula is written only for a positive factor; otherwise the caller's string is left
            ' as passed in. Example: length 12.5 and factor 0.8 give "12.5【长】*0.8" and a result of
            ' 10.
            If factor > 0 Then
                formula = bridgeLength & "【长】*" & factor
            End If
            Return bridgeLength * factor
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 计算配管支架
    ''' </summary>
    ''' <param name="pipeLength">管道长度</param>
    ''' <param name="pipeDiameter">管径</param>
    ''' <returns></returns>
    Public Function CalcPipeHanger(ByVal pipeLength As Double, ByVal pipeDiameter As Double, Optional ByRef formula As String = Nothing) As Double
        ' No model means no hangers; only PipeHangerModelB is evaluated below.
        If Me.PipeHanger Is Nothing Then Return 0
        If TypeOf (Me.PipeHanger) Is PipeHangerModelB Then
            Dim modelB As CalcParameter.PipeHangerModelB = DirectCast(Me.PipeHanger, CalcParameter.PipeHangerModelB)
            ' The factor is chosen by pipe diameter rather than by width.
            Dim factor = modelB.GetHangerFactor(pipeDiameter)

            If factor > 0 Then
                formula = pipeLength & "【长】*" & factor
            End If
            ' Length times factor, e.g. 20 m × 0.5 = 10; a zero factor gives 0 and leaves formula
            ' untouched.
            Return pipeLength * factor
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 计算管道支架
    ''' </summary>
    ''' <param name="conduitLength">管道长度</param>
    ''' <param name="conduitProperty">管道属性列表</param>
    ''' <returns></returns>
    Public Function CalcConduitHanger(ByVal conduitLength As Double, ByVal conduitProperty As Dictionary(Of String, String), Optional ByRef formula As String = Nothing) As Double
        ' The dictionary indexer is used below, so 公称直径(mm) and the other keys each branch reads
        ' must be present or a KeyNotFoundException is thrown.
        If Me.ConduitHanger Is Nothing Then Return 0

        Dim pipeDiameter As Double = 0
        ' A non-numeric diameter makes TryParse set pipeDiameter to 0 instead of failing.
        Double.TryParse(conduitProperty("公称直径(mm)"), pipeDiameter)
        '计算支架
        Dim factor As Double
        ' Compares exact types, so a subclass of either model would fall through to Case Else and
        ' return 0.
        Select Case Me.ConduitHanger.GetType
            Case GetType(CalcParameter.ConduitHangerModelB)
                Dim systype As AzSystemType = AzEnum.AzSystemType.未定义
                ' If the text does not parse, TryParse sets systype to the enum's default value,
                ' not necessarily 未定义.
                [Enum].TryParse(conduitProperty("系统类型"), systype)
                factor = DirectCast(Me.ConduitHanger, CalcParameter.ConduitHangerModelB).GetHangerFactor(systype, pipeDiameter)
                If factor > 0 Then
                    formula = conduitLength & "【长】*" & factor
                End If
                Return conduitLength * factor

            Case GetType(CalcParameter.ConduitHangerModelC)
                Dim conduitType As ConduitType = AzEnum.ConduitType.通用
                ' Model C needs a valid 管道类型; an unparseable value gives 0 with formula untouched.
                If Not [Enum].TryParse(conduitProperty("管道类型"), conduitType) Then
                    Return 0
                End If
                ' Here the diameter is converted with CDbl, which throws on non-numeric text, and
                ' 是否保温 is passed through as the raw string.
                factor = DirectCast(Me.ConduitHanger, CalcParameter.ConduitHangerModelC).GetHangerFactor(conduitProperty("材质"), conduitType, CDbl(conduitProperty("公称直径(mm)")), conduitProperty("是否保温"))
                If factor > 0 Then
                    formula = conduitLength & "【长】*" & factor
                End If
                Return conduitLength * factor
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' 计算管道保温
    ''' </summary>
    ''' <param name="conduitLength">管道长度</param>
    ''' <param name="conduitProperty">管道属性列表</param>
    ''' <returns></returns>
    Public Function CalcConduitInsulate(ByVal conduitLength As Double, ByVal conduitProperty As Dictionary(Of String, String), Optional ByRef formula As String = Nothing) As Double
        ' Without a formula model the result is 0 and formula is not touched.
        If Me.ConduitInsulationFormula Is Nothing Then Return 0

        ' formula is always overwritten with the template, even when the caller passed a value in.
        formula = Me.ConduitInsulationFormula.Formula
        ' Every occurrence of each symbol name is replaced in order. The length symbol becomes the
        ' bare length; any other symbol becomes its property value times Factor, tagged
        ' 【description】. Example: symbol D, description 外径(mm), factor 0.001 and property "100"
        ' turn "L*D" into "10*0.1【外径(mm)】" for a 10 m pipe. Because replacement is textual, a
        ' symbol name inside another name or inside substituted text would also be replaced.
        For Each symbol In Me.ConduitInsulationFormula.Symbols
            If symbol.Description = "管道长度(m)" Then
                formula = formula.Replace(symbol.Name, conduitLength.ToString)
            Else
                formula = formula.Replace(symbol.Name, CDbl(conduitProperty(symbol.Description)) * symbol.Factor & "【" & symbol.Description & "】")
            End If
        Next

        ' Strips unit suffixes such as "(m)" and "(mm)" from the labels, so "【外径(mm)】" becomes
        ' "【外径】"; other units in parentheses are kept.
        formula = Regex.Replace(formula, "\(m+\)", "")

        ' The labelled string is evaluated by StrOperate.CalcSimpleStrValue2, and the same string
        ' stays in formula for display.
        Return StrOperate.CalcSimpleStrValue2(formula)
    End Function

    ''' <summary>
    ''' 计算管道刷漆
    ''' </summary>
    ''' <param name="conduitLength">管道长度</param>
    ''' <param name="conduitProperty">管道属性列表</param>
    ''' <returns></returns>
    Public Function CalcConduitPaint(ByVal conduitLength As Double, ByVal conduitProperty As Dictionary(Of String, String), Optional ByRef formula As String = Nothing) As Double
        ' Same procedure as CalcConduitInsulate but driven by the paint formula; a missing model
        ' returns 0.
        If Me.ConduitPaintFormula Is Nothing Then Return 0

        formula = Me.ConduitPaintFormula.Formula
        ' Substitutes the length for 管道长度(m) and scaled, labelled property values for every other
        ' symbol.
        For Each symbol In Me.ConduitPaintFormula.Symbols
            If symbol.Description = "管道长度(m)" Then
                formula = formula.Replace(symbol.Name, conduitLength.ToString)
            Else
                formula = formula.Replace(symbol.Name, CDbl(conduitProperty(symbol.Description)) * symbol.Factor & "【" & symbol.Description & "】")
            End If
        Next

        ' Removes "(m)"-style unit suffixes before evaluation, exactly as for insulation.
        formula = Regex.Replace(formula, "\(m+\)", "")

        Return StrOperate.CalcSimpleStrValue2(formula)
    End Function

    ''' <summary>
    ''' 计算风管保温
    ''' </summary>
    ''' <param name="ductLength">风管长度</param>
    ''' <param name="ductProperty">风管属性列表</param>
    ''' <returns></returns>
    Public Function CalcAirDuctInsulate(ByVal ductLength As Double, ByVal ductProperty As Dictionary(Of String, String), Optional ByRef formula As String = Nothing) As Double
        ' A missing insulation model returns 0 before any property is read.
        If Me.AirDuctInsulateFormula Is Nothing Then Return 0

        Dim airInsulateFormula As CalcParameter.AirDuctInsulateFormulaDataA = Nothing
        ' A diameter of "0" or an empty string selects the rectangular formula; any other text,
        ' e.g. "500", selects the round one.
        If ductProperty("公称直径(mm)") = "0" OrElse String.IsNullOrEmpty(ductProperty("公称直径(mm)")) Then
            airInsulateFormula = Me.AirDuctInsulateFormula.GetFormula(AzEnum.AirDuctCrossSectionType.矩形)
        Else
            airInsulateFormula = Me.AirDuctInsulateFormula.GetFormula(AzEnum.AirDuctCrossSectionType.圆形)
        End If

        ' Everything below runs on the chosen cross-section formula's template and symbols.
        formula = airInsulateFormula.Formula
        '风管转化为以米为单位
        Dim ductCrossSectionLength = Math.Round(CDbl(ductProperty("截面周长(mm)")) / 1000, 3)
        ' The length symbol here is 风管长度(m); every other symbol must name a numeric key in
        ' ductProperty, since CDbl converts it.
        For Each symbol In airInsulateFormula.Symbols
            If symbol.Description = "风管长度(m)" Then
                formula = formula.Replace(symbol.Name, ductLength.ToString)
            Else
                formula = formula.Replace(symbol.Name, CDbl(ductProperty(symbol.Description)) * symbol.Factor & "【" & symbol.Description & "】")
            End If
        Next

        ' Drops unit suffixes such as "(mm)" from the labels before evaluation.
        formula = Regex.Replace(formula, "\(m+\)", "")

        ' Evaluates the substituted expression, and formula holds the same text for display.
        Return StrOperate.CalcSimpleStrValue2(formula)
    End Function


    ''' <summary>
    ''' 计算风管支架
    ''' </summary>
    ''' <param name="ductLength">风管长度</param>
    ''' <param name="ductProperty">风管属性列表</param>
    ''' <returns></returns>
    Public Function CalcAirDuctHanger(ByVal ductLength As Double, ByVal ductProperty As Dictionary(Of String, String), Optional ByRef formula As String = Nothing) As Double
        ' No hanger model means no hanger quantity.
        If Me.AirDuctHanger Is Nothing Then Return 0

        Dim DuctDimension As Integer = 0
        Dim tickness As Double = 0
        Dim crossSectionType As AirDuctCrossSectionType = AzEnum.AirDuctCrossSectionType.圆形
        ' The wall thickness must parse as a number, otherwise the result is 0 without computing.
        If Not Double.TryParse(ductProperty("壁厚(mm)"), tickness) Then Return 0
        ' Only a positive whole-number diameter counts as round; "500.0" fails Integer.TryParse
        ' and is treated as rectangular.
        If Integer.TryParse(ductProperty("公称直径(mm)"), DuctDimension) AndAlso DuctDimension > 0 Then
            crossSectionType = AzEnum.AirDuctCrossSectionType.圆形
        Else
            crossSectionType = AzEnum.AirDuctCrossSectionType.矩形
            ' Rectangular ducts use their larger side, e.g. width 800 and height 400 give 800;
            ' non-numeric sizes make CInt throw.
            DuctDimension = Math.Max(CInt(ductProperty("宽度(mm)")), CInt(ductProperty("高度(mm)")))
        End If

        ' The model returns the hanger factor for this shape, material, size and thickness.
        Dim factor = Me.AirDuctHanger.GetHangerFactor(crossSectionType, ductProperty("材质"), DuctDimension, tickness)

        ' A non-positive factor returns 0 and leaves formula untouched.
        If factor > 0 Then
            '风管转化为以米为单位
            Dim ductCrossSectionLength = Math.Round(CDbl(ductProperty("截面周长(mm)")) / 1000, 3)
            ' Example: length 10, perimeter 2400 mm → 2.4 m, factor 1.5 give
            ' "10【长】*2.4【截面周长】*1.5".
            formula = ductLength & "【长】*" & ductCrossSectionLength & "【截面周长】*" & factor
            ' Computed directly rather than by parsing formula, e.g. 10 × 2.4 × 1.5 = 36.
            Return ductLength * ductCrossSectionLength * factor
        End If
        ' Also reached when the factor is 0 or negative.
        Return 0
    End Function

#End Region


    ''' <summary>
    ''' Only the models' owner project is stored here; every model stays Nothing until a loader
    ''' runs.
    ''' </summary>
    Friend Sub New(ByVal singleProjData As SingleProjectData)
        ' Needed later by InitByXmlDocument to read the quota tag.
        _singleProjData = singleProjData
    End Sub

#Region "读入读出XML部分"

    ''' <summary>
    ''' Builds the CalculateParameter element in the parent's document, and each non-null model
    ''' appends its own node to it.
    ''' </summary>
    Friend Sub WriteToXml(ByVal nodeParent As System.Xml.XmlElement)
        ' Created detached and attached only at the end, after all models have written their
        ' children.
        Dim nodeCalcParameter = nodeParent.OwnerDocument.CreateElement("CalculateParameter")

        '配管相关参数
        If PipeDiameter IsNot Nothing Then Call PipeDiameter.WriteXmlNode(nodeCalcParameter)
        ' Whichever bridge hanger subclass is loaded writes itself, so the saved format follows
        ' the runtime type.
        If BridgeHanger IsNot Nothing Then Call BridgeHanger.WriteXmlNode(nodeCalcParameter)
        If ConduitDiameter IsNot Nothing Then Call ConduitDiameter.WriteXmlNode(nodeCalcParameter)
        If SprayConduitDiameter IsNot Nothing Then Call SprayConduitDiameter.WriteXmlNode(nodeCalcParameter)
        ' The formula models use WriteToXml, the other models WriteXmlNode.
        If ConduitInsulationFormula IsNot Nothing Then Call ConduitInsulationFormula.WriteToXml(nodeCalcParameter)
        If ConduitPaintFormula IsNot Nothing Then Call ConduitPaintFormula.WriteToXml(nodeCalcParameter)
        If ConduitConnect IsNot Nothing Then Call ConduitConnect.WriteXmlNode(nodeCalcParameter)
        If ConduitInsulateThickness IsNot Nothing Then Call ConduitInsulateThickness.WriteXmlNode(nodeCalcParameter)
        If AirDuctThickness IsNot Nothing Then Call AirDuctThickness.WriteXmlNode(nodeCalcParameter)
        If AirDuctInsulateFormula IsNot Nothing Then Call AirDuctInsulateFormula.WriteXmlNode(nodeCalcParameter)
        If AirConditionPipe IsNot Nothing Then Call AirConditionPipe.WriteXmlNode(nodeCalcParameter)

        '支架相关参数
        If PipeHanger IsNot Nothing Then Call PipeHanger.WriteXmlNode(nodeCalcParameter)
        If ConduitHanger IsNot Nothing Then Call ConduitHanger.WriteXmlNode(nodeCalcParameter)
        If AirDuctHanger IsNot Nothing Then Call AirDuctHanger.WriteXmlNode(nodeCalcParameter)
        If AirDuctValveDeduct IsNot Nothing Then Call AirDuctValveDeduct.WriteXmlNode(nodeCalcParameter)

        ' Appending last means the parent receives the finished element in a single step.
        nodeParent.AppendChild(nodeCalcParameter)
    End Sub

    ''' <summary>
    ''' Reads Parameter children selected by DataName, choosing the class from FormatType. The first
    ''' ten lookups call GetAttribute on the result directly, so those Parameter elements must
    ''' exist; the hanger entries are optional. Any entry whose format is not recognised keeps its
    ''' current model.
    ''' </summary>
    Friend Sub ReadFromXml(ByVal nodeData As System.Xml.XmlElement)

        ' Reused for 冷媒管径 and for each hanger lookup.
        Dim node As XmlElement '临时节点
        '配管管径
        Dim nodePipeDiameter As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='配管管径']")
        ' Saved data uses FormatType, where the configuration file uses 参数类型.
        If nodePipeDiameter.GetAttribute("FormatType") = "A" Then
            _pipeDiameter = New CalcParameter.PipeDiameterModelA
            _pipeDiameter.ReadXmlNode(nodePipeDiameter)
        End If
        '桥架支架
        Dim nodeBridgeHanger As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='桥架支架']")
        ' Both B and A are accepted; any other format leaves _bridgeHanger unchanged.
        If nodeBridgeHanger.GetAttribute("FormatType") = "B" Then
            _bridgeHanger = New AzData.CalcParameter.BridgeHangerModelB
            _bridgeHanger.ReadXmlNode(nodeBridgeHanger)
        ElseIf nodeBridgeHanger.GetAttribute("FormatType") = "A" Then
            _bridgeHanger = New AzData.CalcParameter.BridgeHangerModelA
            _bridgeHanger.ReadXmlNode(nodeBridgeHanger)
        End If
        '管道管径
        Dim nodeConduInitDiameter As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='管道管径']")
        If nodeConduInitDiameter.GetAttribute("FormatType") = "A" Then
            _conduitDiameter = New CalcParameter.ConduitDiameterModelA
            _conduitDiameter.ReadXmlNode(nodeConduInitDiameter)
        End If
        '喷淋管径
        Dim nodeSprayConduInitDiameter As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='喷淋管径']")
        If nodeSprayConduInitDiameter.GetAttribute("FormatType") = "A" Then
            _sprayConduitDiameter = New CalcParameter.SprayConduitDiameterModelA
            _sprayConduitDiameter.ReadXmlNode(nodeSprayConduInitDiameter)
        End If
        '管道保温
        Dim nodeInsulationFormula As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='管道保温']")
        ' Unlike InitByXmlDocument, this formula is rebuilt only when FormatType is "A".
        If nodeInsulationFormula.GetAttribute("FormatType") = "A" Then
            _conduitInsulationFormula = New CalcParameter.ConvertFormula
            _conduitInsulationFormula.ReadXmlNode(nodeInsulationFormula)
        End If
        '管道刷漆
        Dim nodeConduitPaintFormula As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='管道刷漆']")
        If nodeConduitPaintFormula.GetAttribute("FormatType") = "A" Then
            _conduitPaintFormula = New CalcParameter.ConvertFormula
            _conduitPaintFormula.ReadXmlNode(nodeConduitPaintFormula)
        End If
        '管道连接
        Dim nodeConduitConnect As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='管道连接']")
        ' Also gated on FormatType "A" here, although InitByXmlDocument builds it unconditionally.
        If nodeConduitConnect.GetAttribute("FormatType") = "A" Then
            _conduitConnect = New CalcParameter.ConduitConnectModelA
            Call _conduitConnect.ReadXmlNode(nodeConduitConnect)
        End If
        '管道保温厚度
        Dim nodeConduitInsulateThickness As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='管道保温厚度']")
        If nodeConduitInsulateThickness.GetAttribute("FormatType") = "A" Then
            _conduitInsulateThickness = New CalcParameter.ConduitInsulateThicknessModelA
            Call _conduitInsulateThickness.ReadXmlNode(nodeConduitInsulateThickness)
        End If
        '风管厚度
        Dim nodeAirDuctThickness As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='风管厚度']")
        ' Read from saved data, so the ventilation acceptance code is not consulted.
        If nodeAirDuctThickness.GetAttribute("FormatType") = "A" Then
            _airDuctThickness = New CalcParameter.AirDuctThicknessModelA
            Call _airDuctThickness.ReadXmlNode(nodeAirDuctThickness)
        End If
        '风管保温
        Dim nodeAirDuctInsulateFormula As XmlElement = nodeData.SelectSingleNode("./Parameter[@DataName='风管保温']")
        If nodeAirDuctInsulateFormula.GetAttribute("FormatType") = "A" Then
            _airDuctInsulateFormula = New CalcParameter.AirDuctInsulateFormulaModelA
            Call _airDuctInsulateFormula.ReadXmlNode(nodeAirDuctInsulateFormula)
        End If
        '冷媒管径
        node = nodeData.SelectSingleNode("./Parameter[@DataName='冷媒管径']")
        ' node is assigned without a type check, so it must be an element for GetAttribute to
        ' apply.
        If node.GetAttribute("FormatType") = "A" Then
            _airConditionPipe = New CalcParameter.AirConditionPipeModelA
            Call _airConditionPipe.ReadXmlNode(node)
        End If

        '配管支架
        node = nodeData.SelectSingleNode("./Parameter[@DataName='配管支架']")
        ' A missing node clears the hanger; a node with an unknown format keeps the previous
        ' model.
        If node Is Nothing Then
            _pipeHanger = Nothing
        ElseIf node.GetAttribute("FormatType") = "B" Then
            _pipeHanger = New CalcParameter.PipeHangerModelB
            Call _pipeHanger.ReadXmlNode(node)
        End If
        '管道支架
        node = nodeData.SelectSingleNode("./Parameter[@DataName='管道支架']")
        If node Is Nothing Then
            _conduitHanger = Nothing
        ElseIf node.GetAttribute("FormatType") = "B" Then
            _conduitHanger = New CalcParameter.ConduitHangerModelB
            Call _conduitHanger.ReadXmlNode(node)
        ElseIf node.GetAttribute("FormatType") = "C" Then
            _conduitHanger = New CalcParameter.ConduitHangerModelC
            Call _conduitHanger.ReadXmlNode(node)
        End If
        '风管支架
        node = nodeData.SelectSingleNode("./Parameter[@DataName='风管支架']")
        ' Same optional handling: absent means Nothing, and format B is the only recognised type.
        If node Is Nothing Then
            _airDuctHanger = Nothing
        ElseIf node.GetAttribute("FormatType") = "B" Then
            _airDuctHanger = New CalcParameter.AirDuctHangerModelB
            Call _airDuctHanger.ReadXmlNode(node)
        End If

        '风管阀门扣减
        node = nodeData.SelectSingleNode("./Parameter[@DataName='风管阀门扣减']")
        ' Absent means Nothing, and format B is the only recognised type.
        If node Is Nothing Then
            _airDuctValveDeduct = Nothing
        ElseIf node.GetAttribute("FormatType") = "B" Then
            _airDuctValveDeduct = New CalcParameter.AirDuctValveDeductModelB
            Call _airDuctValveDeduct.ReadXmlNode(node)
        End If
    End Sub

    ''' <summary>
    ''' 读取计算参数节点
    ''' </summary>
    ''' <param name="xmlCalcParameter"></param>
    ''' <param name="paramNodeName"></param>
    ''' <param name="quotaCode"></param>
    ''' <param name="speciality"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetParamNode(xmlCalcParameter As System.Xml.XmlDocument, paramNodeName As String, quotaCode As String,
                                Optional speciality As AzSpecialityCategory = AzSpecialityCategory.未定义) As XmlElement
        '获取计算参数节点
        quotaCode = quotaCode.Replace("(", "").Replace(")", "")
        ' Parentheses are stripped from quotaCode first, so both the full code and the derived tag
        ' are compared without them.
        Dim node As XmlNode = Nothing
        ' The tag is the code minus its last four characters, e.g. "ABC1234" gives "ABC"; codes
        ' shorter than four characters make Mid throw.
        Dim quotaTag As String = Mid(quotaCode, 1, quotaCode.Length - 4)
        ' Without a speciality, lookup falls back from /计算参数/tag/name/code to /计算参数/tag/name and
        ' then to /计算参数/通用/name; the first hit wins.
        If speciality = AzSpecialityCategory.未定义 Then
            '暂时这样，专业已经断开，这个暂时未认同
            node = xmlCalcParameter.SelectSingleNode("/计算参数/" & quotaTag & "/" & paramNodeName & "/" & quotaCode)
            If node Is Nothing Then node = xmlCalcParameter.SelectSingleNode("/计算参数/" & quotaTag & "/" & paramNodeName)
            If node Is Nothing Then node = xmlCalcParameter.SelectSingleNode("/计算参数/通用/" & paramNodeName)
        Else
            ' With a speciality, the same three levels are tried, each with the speciality's enum
            ' name appended as a final step.
            node = xmlCalcParameter.SelectSingleNode("/计算参数/" & quotaTag & "/" & paramNodeName & "/" & quotaCode & "/" & speciality.ToString)
            If node Is Nothing Then node = xmlCalcParameter.SelectSingleNode("/计算参数/" & quotaTag & "/" & paramNodeName & "/" & speciality.ToString)
            If node Is Nothing Then node = xmlCalcParameter.SelectSingleNode("/计算参数/通用/" & paramNodeName & "/" & speciality.ToString)
        End If

        ' Nothing when all three paths miss, which callers must allow for before reading
        ' attributes.
        Return node
    End Function

#End Region

End Class
End Namespace
