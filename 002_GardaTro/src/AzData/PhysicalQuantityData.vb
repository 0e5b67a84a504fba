' Represents one row of the physical quantity table: either a system row, built by the
' three-argument constructor, or a component row tied to a property id. Component rows collect
' single component quantities through AddQuantity. RefreshData then merges their formulas,
' evaluates the result and fills Subtotal, and Total is Subtotal multiplied by the set count.
' WriteToXml and ReadFromXml persist a row together with the graphic ids of its quantities.
' GetUserData and SetUserData carry the user's set count, unit and remark across rebuilds, and
' CompareTo orders rows by parent, order id and name.
Namespace AzData
    ''' <summary>
    ''' 用于存储所有类型实物量数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Class PhysicalQuantityData
        Implements IComparable(Of PhysicalQuantityData)

        ''' <summary>
        ''' 实物量数据不存储到外存，中间文件通过组装内存中数据再写入
        ''' </summary>
        ''' <remarks></remarks>
        Protected lisQuantityData As New List(Of SingleCptQuantity)
        ''' <summary>
        ''' CompareTo uses this sort key after the parent id. It comes from the system for system
        ''' rows and from the component config for component rows.
        ''' </summary>
        Private _orderId As UInt16
        ''' <summary>
        ''' 获取或设置当前数据对象的名称标识
        ''' </summary>
        ''' <remarks></remarks>
        Protected _name As String = ""
        ''' <summary>
        ''' 获取当前数据对象的计算表达式
        ''' </summary>
        ''' <remarks></remarks>
        Private _formula As String = ""

        Private _remark As String = ""
        ''' <summary>
        ''' 获取或设置当前数据对象的单位文本
        ''' </summary>
        ''' <remarks></remarks>
        Private _unit As String = ""
        ''' <summary>
        ''' 获取或设置当前数据对象工程量套数，该值必须为大于0，且小于等于255的整数
        ''' </summary>
        ''' <remarks></remarks>
        Private _multiple As Byte = 1
        ''' <summary>
        ''' 获取当前数据对象所属系统对象
        ''' </summary>
        ''' <remarks></remarks>
        Private _system As SimpleSystemData
        ''' <summary>
        ''' 存储当前数据对象的流水号编号
        ''' </summary>
        ''' <remarks></remarks>
        Private _id As Integer
        ''' <summary>
        ''' 获取当前数据对象所对应的构建编号如果为0值表示当前对象为系统项
        ''' </summary>
        ''' <remarks></remarks>
        Private _propertyId As Integer
        ''' <summary>
        ''' 获取当前数据对象所属的物理类型
        ''' </summary>
        ''' <remarks></remarks>
        Private _isComponentData As Boolean
        ''' <summary>
        ''' 获取当前数据对象的父级实物量构件对象
        ''' </summary>
        ''' <remarks></remarks>
        Private _parent As PhysicalQuantityData

        ''' <summary>
        ''' Holds the value of the merged formula, rounded to calcDigit by RefreshData.
        ''' </summary>
        Private _subtotal As Double
        ''' <summary>
        ''' 存储当前实物量的计算合计值
        ''' </summary>
        ''' <remarks></remarks>
        Private _total As Double

        Private _reserve As Double
        ''' <summary>
        ''' 存储当前数据对象的物理类型
        ''' </summary>
        ''' <remarks></remarks>
        Private _componentType As GardaTro.AzEnum.AzComponentType

        ''' <summary>
        ''' The owning item's KindProjData supplies the property dictionaries, the component config
        ''' and the single-quantity lookups that this class relies on.
        ''' </summary>
        Private _physicalQuantityItem As PhysicalQuantityItem
        ''' <summary>
        ''' The read-only wrapper is built over lisQuantityData when the object is created, so that
        ''' list must be initialized above this field. The wrapper views the list rather than
        ''' copying it, so it reflects later Add and Clear calls.
        ''' </summary>
        Private _quantityItem As New ObjectModel.ReadOnlyCollection(Of SingleCptQuantity)(lisQuantityData)

        Public ReadOnly Property PhysicalQuantityItem() As PhysicalQuantityItem
            Get
                Return Me._physicalQuantityItem
            End Get
        End Property

        ''' <summary>
        ''' 获取当前数据对象所属系统对象
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property System() As SimpleSystemData
            Get
                Return Me._system
            End Get
        End Property

        ''' <summary>
        ''' 获取当前数据对象的父级实物量构件对象
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Parent() As PhysicalQuantityData
            Get
                Return Me._parent
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property [ID]() As Integer
            Get
                Return Me._id
            End Get
        End Property

        ''' <summary>
        ''' 返回父级ID
        ''' </summary>
        Public ReadOnly Property ParentID() As Integer
            Get
                ' A row without a parent reports parent id 0.
                If Me._parent Is Nothing Then Return 0
                Return Me._parent.ID
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property SystemId() As Integer
            Get
                Return Me._system.Id
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property PropertyId() As Integer
            Get
                Return Me._propertyId
            End Get
        End Property

        ''' <summary>
        ''' 获取当前数据对象对应构件的名称标识，如果当前对象"IsComponentData"属性为"False"则返回对应的系统名称
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("构件名称")> _
        <System.ComponentModel.Description("获取当前数据对象对应构件的名称标识，如果当前对象""IsComponentData""属性为""False""则返回对应的系统名称")> _
    Public ReadOnly Property Name() As String
            Get
                ' Component rows show their stored name. System rows show the system's name, which
                ' itself falls back to a placeholder built from the system id when that name is
                ' empty.
                If Me.IsComponentData Then
                    Return Me._name
                End If
                Return Me.System.Name
            End Get
        End Property

        ''' <summary>
        ''' 获取当前实物量数据对象对应的构件类型
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Description("获取当前实物量数据对象对应的构件类型")> _
        <System.ComponentModel.DisplayName("构件类型")> _
    Public ReadOnly Property ComponentType() As GardaTro.AzEnum.AzComponentType
            Get
                ' System rows never assign this field, so it stays at the enum's default value for
                ' them.
                Return Me._componentType
            End Get
        End Property

        ''' <summary>
        ''' 获取当前数据对象计算表达式
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("计算式")> _
        <System.ComponentModel.Description("获取当前数据对象计算表达式")> _
    Public ReadOnly Property Formula() As String
            Get
                Return Me._formula
            End Get
        End Property

        ''' <summary>
        ''' 获取当前数据对象工程量小计值，该值由"Formula"属性决定，当"Formula"表达式不产生值时，该值为0
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("小计")> _
        <System.ComponentModel.Description("获取当前数据对象工程量小计值，该值由""Formula""属性决定，当""Formula""表达式不产生值时，该值为0")> _
    Public ReadOnly Property Subtotal() As Double
            Get
                Return Me._subtotal
            End Get
        End Property

        ''' <summary>
        ''' 获取或设置当前工程量套数，该值必须为大于0，且小于等于255的整数
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("套数")> _
        <System.ComponentModel.Description("获取或设置当前工程量套数，该值必须为大于0，且小于等于255的整数")> _
    Public Overridable Property Multiple() As Byte
            Get
                Return Me._multiple
            End Get
            Set(ByVal value As Byte)
                ' Assigning the current value returns early and leaves Total untouched.
                If value = Me._multiple Then Return
                ' A Byte cannot exceed 255, so 0 and 1 both become 1 and every other value is
                ' stored; for example, 0 yields 1.
                If value < 2 Then
                    Me._multiple = 1
                ElseIf value < 256 Then
                    Me._multiple = value
                Else
                    Return
                End If
                ' Total is not rounded here, unlike in RefreshData. For example, subtotal 2.5 with
                ' 3 sets gives 7.5.
                Me._total = Me._subtotal * Me._multiple
            End Set
        End Property

        ''' <summary>
        ''' 获取当前数据对象工程量合计值，该值由"小计×套数"计算所得
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("合计")> _
        <System.ComponentModel.Description("获取当前数据对象工程量合计值，该值由""小计×套数""计算所得")> _
    Public ReadOnly Property Total() As Double
            Get
                ' Total is set by RefreshData (rounded), by the Multiple setter (unrounded) and by
                ' ReadFromXml (as saved).
                Return Me._total
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property OrderId() As UInt16
            Get
                Return Me._orderId
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property IsComponentData() As Boolean
            Get
                ' The constructor that was used sets this flag, and ReadFromXml overwrites it from
                ' the IsComponent attribute.
                Return Me._isComponentData
            End Get
        End Property

        ''' <summary>
        ''' 获取或设置当前数据对象的单位文本
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Unit() As String
            Get
                ' An empty unit falls back to the unit configured for this component type, so a
                ' row without its own unit follows the config.
                If String.IsNullOrEmpty(Me._unit) Then
                    Return Me._physicalQuantityItem.KindProjData.GetComponentConfigData(Me._componentType).Unit
                End If
                Return Me._unit
            End Get
            Set(ByVal value As String)
                ' The value must not be Nothing. A blank value is ignored, so this setter cannot
                ' clear a custom unit back to the configured default.
                value = value.Trim()
                If Not String.IsNullOrEmpty(value) Then Me._unit = value
            End Set
        End Property

        Public Property Remark() As String
            Get
                Return Me._remark
            End Get
            Set(ByVal value As String)
                ' System rows ignore remarks; component rows store the trimmed text.
                If Me._isComponentData Then
                    Me._remark = value.Trim()
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取当前工程量数据中实物量数据子集
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property QuantityItem() As ObjectModel.ReadOnlyCollection(Of SingleCptQuantity)
            Get
                Return Me._quantityItem
            End Get
        End Property

        ''' <summary>
        ''' 仅系统项创建时使用。
        ''' </summary>
        ''' <param name="physicalQuantityItem"></param>
        ''' <param name="systemData"></param>
        ''' <param name="parent"></param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal physicalQuantityItem As PhysicalQuantityItem, ByVal systemData As SimpleSystemData, ByVal parent As PhysicalQuantityData)
            ' System rows carry no property id, component type or name of their own. The order id
            ' comes from the system, so systemData must not be Nothing.
            Me._physicalQuantityItem = physicalQuantityItem
            Me._parent = parent
            Me._isComponentData = False
            Me._system = systemData
            Me._orderId = systemData.OrderId
        End Sub

        ''' <summary>
        ''' 但实物量项初始化
        ''' </summary>
        ''' <param name="physicalQuantityItem"></param>
        ''' <param name="systemData"></param>
        ''' <param name="parent"></param>
        ''' <param name="propertyId"></param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal physicalQuantityItem As PhysicalQuantityItem, ByVal systemData As SimpleSystemData, ByVal parent As PhysicalQuantityData, ByVal propertyId As Integer)
            Me._physicalQuantityItem = physicalQuantityItem
            Me._parent = parent
            Me._isComponentData = True
            Me._system = systemData
            Me._propertyId = propertyId

            ' The name and type come from the property dictionary. A type string that does not
            ' parse leaves ComponentType at the enum's default, and that default's config then
            ' supplies the order id.
            Dim propDic As Dictionary(Of String, String) = Me._physicalQuantityItem.KindProjData.GetPropertyById(propertyId)
            Me._name = propDic("构件名称")
            [Enum].TryParse(propDic("构件类型"), Me._componentType)
            Me._orderId = Me._physicalQuantityItem.KindProjData.GetComponentConfigData(Me._componentType).OrderId

        End Sub

        ''' <summary>
        ''' 仅由模块内部调用,设置当前实物量数据流水号编号
        ''' </summary>
        ''' <param name="serialId"></param>
        ''' <remarks></remarks>
        Friend Sub SetId(ByVal serialId As Integer)
            ' ID stays 0 until SetId or ReadFromXml assigns it, and child rows report it as their
            ' ParentID.
            Me._id = serialId
        End Sub

        Friend Overridable Sub AddQuantity(ByVal singleQuantityData As SingleCptQuantity)
            Me.lisQuantityData.Add(singleQuantityData)
        End Sub

        Friend Sub Clear()
            ' Empties the list without recomputing, so Formula, Subtotal and Total keep their
            ' values until RefreshData runs.
            Me.lisQuantityData.Clear()
        End Sub

        ''' <summary>
        ''' 由模块内部调用,根据其子数据来刷新自己对应的数据,一般在数据导入、删除实物量数据等时需要调用
        ''' </summary>
        ''' <remarks></remarks>
        Friend Overridable Sub RefreshData(ByVal calcDigit As Byte)
            ' With no quantities, Formula, Subtotal and Total are reset.
            If lisQuantityData.Count = 0 Then
                Me._formula = ""
                Me._subtotal = 0.0#
                Me._total = 0.0#
                Return
            End If
            ' Groups quantities first by set count and then by formula text, counting repeats. For
            ' example, set count 1 with "2*3" twice and set count 2 with "4" once gives {1:
            ' {"2*3": 2}, 2: {"4": 1}}.
            Dim dicComponent As New Dictionary(Of Integer, Dictionary(Of String, Integer))   '套数、表达式限定、表达式重复数
            For Each singleQuantityData As SingleCptQuantity In lisQuantityData
                If Not dicComponent.ContainsKey(singleQuantityData.Multiple) Then
                    dicComponent.Add(singleQuantityData.Multiple, New Dictionary(Of String, Integer))
                End If
                If dicComponent(singleQuantityData.Multiple).ContainsKey(singleQuantityData.Formula) Then
                    dicComponent(singleQuantityData.Multiple).Item(singleQuantityData.Formula) += 1
                Else
                    dicComponent(singleQuantityData.Multiple).Add(singleQuantityData.Formula, 1)
                End If
            Next
            Dim strFormula As String = Nothing
            For Each multiplekvp As KeyValuePair(Of Integer, Dictionary(Of String, Integer)) In dicComponent
                Dim subFormula As String = Nothing
                For Each kvp As KeyValuePair(Of String, Integer) In multiplekvp.Value
                    ' Each distinct formula is combined with its repeat count, and each piece is
                    ' appended with a leading plus sign.
                    subFormula &= "+" & StrOperate.CombineFormula(kvp.Key, kvp.Value, 1)
                Next
                ' Mid(..., 2) drops the first plus sign of the group, and the joined group is then
                ' combined with its set count.
                strFormula &= "+" & StrOperate.CombineFormula(Mid(subFormula, 2), multiplekvp.Key, 1)
            Next
            ' Removes the leading plus of the outer join, leaving one formula for all single
            ' quantities.
            strFormula = Mid(strFormula, 2)

            Dim errorString As String = Nothing
            ' Evaluates the merged formula into _subtotal. On success it stores the formula and
            ' the rounded subtotal, then rounds the total after multiplying by the row's own set
            ' count.
            If StrOperate.CalcSimpleStrValue5(strFormula, Me._subtotal, errorString) Then
                Me._formula = strFormula
                Me._subtotal = Math.Round(Me._subtotal, calcDigit)
                Me._total = Math.Round(Me._subtotal * Me._multiple, calcDigit)
            Else
                ' On failure only a warning is shown, and Formula and Total keep their previous
                ' values.
                MessageBox.Show("由单构件计算式合并实物量计算式失败，错误有计算""" & strFormula & """产生，错误信息为：" & errorString, "提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Sub

        ''' <summary>
        ''' 由模块内部调用,将当前数据写入xml文档对象
        ''' </summary>
        ''' <param name="nodeParent"></param>
        ''' <remarks></remarks>
        Friend Overridable Sub WriteToXml(ByVal nodeParent As Xml.XmlElement)
            ' The electric subclass writes this same element layout, adding its wiring attributes.
            Dim physicalData As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("PhsyicalData")
            physicalData.SetAttribute("ParentId", Me.ParentID.ToString())
            physicalData.SetAttribute("Id", Me.ID.ToString())
            physicalData.SetAttribute("SystemId", Me.SystemId.ToString())
            physicalData.SetAttribute("Name", Me.Name)
            If Me.IsComponentData Then
                physicalData.SetAttribute("PropertyId", Me.PropertyId.ToString())
                physicalData.SetAttribute("Formula", Me.Formula)
                physicalData.SetAttribute("Subtotal", Me.Subtotal.ToString())
                physicalData.SetAttribute("Multiple", Me.Multiple.ToString())
                physicalData.SetAttribute("Total", Me.Total.ToString())
                physicalData.SetAttribute("Remark", Me.Remark)
                physicalData.SetAttribute("IsComponent", "1")
                For Each singleQuantityData As SingleCptQuantity In Me.lisQuantityData
                    Dim singleNode As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("SingleQuantity")
                    singleNode.SetAttribute("Id", singleQuantityData.GraphicId)
                    physicalData.AppendChild(singleNode)
                Next
            Else
                physicalData.SetAttribute("IsComponent", "0")
            End If
            nodeParent.AppendChild(physicalData)
        End Sub

        ''' <summary>
        ''' 仅由模块内部调用,从一个xml数据文档对象读入数据到当前实例
        ''' </summary>
        ''' <param name="nodeData"></param>
        ''' <remarks></remarks>
        Friend Overridable Sub ReadFromXml(ByVal nodeData As Xml.XmlElement)
            Me._id = CInt(nodeData.GetAttribute("Id"))
            If nodeData.GetAttribute("IsComponent") = "0" Then
                Me._isComponentData = False
            Else
                ' The component type is looked up from the current property dictionary, while the
                ' name, formula and totals are taken from the file as saved.
                Me._propertyId = CInt(nodeData.GetAttribute("PropertyId"))
                [Enum].TryParse(Me._physicalQuantityItem.KindProjData.GetPropertyById(Me._propertyId, "构件类型"), Me._componentType)
                Me._name = nodeData.GetAttribute("Name")
                Me._formula = nodeData.GetAttribute("Formula")
                Me._subtotal = CDbl(nodeData.GetAttribute("Subtotal"))
                ' The set count goes straight to the field, so the Multiple setter's clamping and
                ' Total recomputation do not run.
                Me._multiple = CByte(nodeData.GetAttribute("Multiple"))
                Me._total = CDbl(nodeData.GetAttribute("Total"))
                Me._remark = nodeData.GetAttribute("Remark")
                ' Each child element's Id is resolved back to a single quantity and added through
                ' the overridable AddQuantity.
                For Each subNode As Xml.XmlElement In nodeData.ChildNodes
                    Me.AddQuantity(Me._physicalQuantityItem.KindProjData.GetCptQuantityById(subNode.GetAttribute("Id")))
                Next
                Me._isComponentData = True
            End If
        End Sub

        ''' <summary>
        ''' 获取当前数据对象的用户数据，如果当前数据为不可写，则不进行导出获取数据返回空
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Overridable Function GetUserData() As PhysicalUserData
            ' Only component rows that differ from the defaults produce user data: more than one
            ' set, a custom unit or a remark. Reserve and factor are sent as 0.
            If Me._isComponentData AndAlso (Me._multiple > 1 OrElse Not String.IsNullOrEmpty(Me._unit) OrElse Not String.IsNullOrEmpty(Me._remark)) Then
                Return New PhysicalUserData(Me._multiple, 0.0#, 0.0#, Me._unit, Me._remark)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' 由外部数据调用向当前对象设置用户数据
        ''' </summary>
        ''' <param name="userData"></param>
        ''' <remarks></remarks>
        Friend Overridable Sub SetUserData(ByVal userData As PhysicalUserData)
            If Not Me._isComponentData Then Return
            ' The fields are written directly, so a set count of 0 is stored as is and Total is
            ' not recomputed until RefreshData. An empty unit brings back the configured default
            ' through the Unit getter.
            Me._multiple = userData.Multiple
            Me._unit = userData.Unit
            Me._remark = userData.Remark
        End Sub

        ''' <summary>
        ''' This method is private, so it is reached only through IComparable, for example by
        ''' List.Sort.
        ''' </summary>
        Private Function CompareTo(ByVal other As PhysicalQuantityData) As Integer Implements IComparable(Of PhysicalQuantityData).CompareTo
            ' Rows are ordered by parent id, then order id, then name. Names take part only when
            ' both are non-empty, so a row with a cleared name ties with peers of equal rank.
            Dim compareValue As Integer = Me.ParentID.CompareTo(other.ParentID)
            If compareValue = 0 Then compareValue = Me._orderId.CompareTo(other._orderId)
            If compareValue = 0 AndAlso Me._name <> Nothing AndAlso other._name <> Nothing Then compareValue = Me._name.CompareTo(other._name)
            Return compareValue
        End Function
    End Class


End Namespace
