' Extends the physical quantity row with wiring data: a wire spec, a wire count, a factor, a
' reserve length and the resulting wiring quantity. The four-argument constructor reads these from
' the component's property dictionary according to its component type. When a second wire spec
' exists, it builds one child row for it, and that child receives every quantity added to this
' row. Changing the set count, reserve or factor recomputes the wiring quantity through
' RefreshData, which runs the base formula merge first. XML persistence and user data extend the
' base versions with the wiring fields.
Namespace AzData
    ''' <summary>
    ''' 电气实物量数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ElectricPhysicalQuantityData
        Inherits PhysicalQuantityData
        ''' <summary>
        ''' 仅在配线构件中使用,表示配线规格名称
        ''' </summary>
        ''' <remarks></remarks>
        Private _wiringModel As String = ""
        ''' <summary>
        ''' 仅在配线构件中使用,表示配线计算系数
        ''' </summary>
        ''' <remarks></remarks>
        Private _factor As Double = 1.0#
        ''' <summary>
        ''' 仅在配线构件中使用,表示配线预留值
        ''' </summary>
        ''' <remarks></remarks>
        Private _reserve As Double = 0.0#
        ''' <summary>
        ''' 获取或设置配线根数
        ''' </summary>
        ''' <remarks></remarks>
        Private _wiringCount As Byte = 0
        ''' <summary>
        ''' 获取或设置配线工程量
        ''' </summary>
        ''' <remarks></remarks>
        Private _wiringQuantity As Double = 0.0#
        ''' <summary>
        ''' 获取多根配线子数组
        ''' </summary>
        ''' <remarks></remarks>
        Private _childPhysicalItem As ElectricPhysicalQuantityData() = New ElectricPhysicalQuantityData(-1) {}

        ''' <summary>
        ''' 获取配线规格名称文本值
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("线规格")> _
        <System.ComponentModel.Description("获取配线规格名称文本值")> _
        Public ReadOnly Property WiringModel() As String
            Get
                Return Me._wiringModel
            End Get
        End Property

        ''' <summary>
        ''' 获取当前配线根数值，该值必须取自1～255
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("线根数")> _
        <System.ComponentModel.Description("获取当前配线根数值，该值必须取自1～255")> _
        Public ReadOnly Property WiringCount() As Byte
            Get
                Return Me._wiringCount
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
        Public Overrides Property Multiple() As Byte
            Get
                Return MyBase.Multiple
            End Get
            Set(ByVal value As Byte)
                ' Only component rows can change their set count; system rows ignore the
                ' assignment.
                If Not Me.IsComponentData Then Return
                ' The base setter turns 0 into 1 and recomputes Total from the current Subtotal,
                ' without rounding.
                MyBase.Multiple = value
                ' VB compares a string to Nothing as it would to an empty string, so the refresh
                ' runs only when a wire spec is set. Rows without a spec keep their WiringQuantity
                ' unchanged.
                If Me._wiringModel <> Nothing Then
                    ' Rebuilds Subtotal and Total, rounded to the project's digit count, and then
                    ' the wiring quantity with the new set count. It walks
                    ' PhysicalQuantityItem.KindProjData.SingleProjData, so that whole chain must
                    ' be populated.
                    Me.RefreshData(Me.PhysicalQuantityItem.KindProjData.SingleProjData.CalcDigit)
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置当前配线预留值，该值必须为大于等于0的数值
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("预留")> _
        <System.ComponentModel.Description("获取或设置当前配线预留值，该值必须为大于等于0的数值")> _
        Public Property Reserve() As Double
            Get
                Return Me._reserve
            End Get
            Set(ByVal value As Double)
                ' A reserve is accepted only for the three wiring-bearing component types. Any
                ' other type shows a message and forces the reserve back to zero.
                Select Case Me.ComponentType
                    Case GardaTro.AzEnum.AzComponentType.配线, GardaTro.AzEnum.AzComponentType.桥架配线, GardaTro.AzEnum.AzComponentType.配线配管
                        ' A negative reserve is ignored without notice and the old value stays.
                        ' Zero is allowed and removes the extra length from the formula.
                        If value < 0.0# Then Return
                        Me._reserve = value
                        ' Recomputes WiringQuantity at once so the new reserve shows in the
                        ' result. For example, subtotal 10, count 2, factor 1, one set and reserve
                        ' 1 gives (10 + 1) × 2 = 22.
                        Me.RefreshData(Me.PhysicalQuantityItem.KindProjData.SingleProjData.CalcDigit)
                    Case Else
                        MessageBox.Show("构件类型不为""配线""的不支持输入预留！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me._reserve = 0.0#
                End Select
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置配线系数值
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Description("获取或设置配线系数值")> _
        <System.ComponentModel.DisplayName("系数")> _
        Public Property Factor() As Double
            Get
                Return Me._factor
            End Get
            Set(ByVal value As Double)
                Select Case Me.ComponentType
                    Case GardaTro.AzEnum.AzComponentType.配线, GardaTro.AzEnum.AzComponentType.桥架配线, GardaTro.AzEnum.AzComponentType.配线配管
                        ' Only strictly positive factors are stored. A factor of 0 or below is
                        ' dropped without a message, and the old factor stays.
                        If value > 0.0# Then
                            Me._factor = value
                            Me.RefreshData(Me.PhysicalQuantityItem.KindProjData.SingleProjData.CalcDigit)
                        End If
                    Case Else
                        MessageBox.Show("构件类型不为""配线""的不支持输入系数！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Non-wiring types always carry the neutral factor 1, which also keeps
                        ' GetUserData from treating them as changed.
                        Me._factor = 1.0#
                End Select
            End Set
        End Property

        ''' <summary>
        ''' 获取当前配线工程量
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.DisplayName("配线")> _
        <System.ComponentModel.Description("获取当前配线工程量")> _
        Public ReadOnly Property WiringQuantity() As Double
            Get
                Return Me._wiringQuantity
            End Get
        End Property

        ''' <summary>
        ''' 获取多根配线子数组
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ChildPhysicalItem() As ElectricPhysicalQuantityData()
            Get
                Return Me._childPhysicalItem
            End Get
        End Property

        ''' <summary>
        ''' 仅由模块内部调用,构建一个电气实物量数据子类实例
        ''' </summary>
        ''' <param name="physicalQuantityItem"></param>
        ''' <param name="systemData"></param>
        ''' <param name="parent"></param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal physicalQuantityItem As PhysicalQuantityItem, ByVal systemData As SimpleSystemData, ByVal parent As PhysicalQuantityData)
            ' The system-row constructor sets only the base fields. All wiring values stay at
            ' their neutral defaults, and the child array is empty.
            MyBase.New(physicalQuantityItem, systemData, parent)
            Me._wiringModel = ""
            Me._factor = 1.0#
            Me._reserve = 0.0#
            Me._wiringCount = 0
            Me._wiringQuantity = 0.0#
            Me._childPhysicalItem = New ElectricPhysicalQuantityData(-1) {}
        End Sub

        Friend Sub New(ByVal physicalQuantityItem As PhysicalQuantityItem, ByVal systemData As SimpleSystemData, ByVal parent As PhysicalQuantityData, ByVal propertyId As Integer)

            ' The base constructor has already read the component name and type from the property
            ' dictionary, so ComponentType is known before the switch below.
            MyBase.New(physicalQuantityItem, systemData, parent, propertyId)
            Me._wiringModel = ""
            Me._factor = 1.0#
            Me._reserve = 0.0#
            Me._wiringCount = 0
            Me._wiringQuantity = 0.0#
            Me._childPhysicalItem = New ElectricPhysicalQuantityData(-1) {}

            ' Each branch reads the property dictionary of propertyId. A key absent from that
            ' dictionary makes the indexer throw KeyNotFoundException.
            Select Case Me.ComponentType
                Case GardaTro.AzEnum.AzComponentType.配线配管
                    Dim propDic As Dictionary(Of String, String) = physicalQuantityItem.KindProjData.GetPropertyById(propertyId)
                    ' For 配线配管 the row name is replaced by the pipe spec instead of the component
                    ' name.
                    Me._name = propDic("配管规格")
                    Me._wiringModel = propDic("配线规格1")
                    ' TryParse leaves the count at 0 when the text is not a byte (blank, above 255
                    ' or non-numeric), and a count of 0 makes the wiring quantity 0.
                    Byte.TryParse(propDic("配线根数1"), Me._wiringCount)
                    ' A non-empty second wire spec creates exactly one child row. The child shares
                    ' this row's item and system and has this row as its parent.
                    If Not String.IsNullOrEmpty(propDic("配线规格2")) Then
                        Me._childPhysicalItem = New ElectricPhysicalQuantityData(0) {}
                        ' This branch gives the child the sub-property id at index 2, while the
                        ' 桥架配线 branch uses index 1. The returned array must be long enough for
                        ' that index.
                        Dim subPropertyId As Integer() = physicalQuantityItem.KindProjData.GetSubPropertyId(propertyId)
                        ' The child constructor runs this same switch on its own property's
                        ' component type. Its spec and count therefore first come from that
                        ' sub-property, and the count is then overwritten below.
                        Me._childPhysicalItem(0) = New ElectricPhysicalQuantityData(physicalQuantityItem, systemData, Me, subPropertyId(2))
                        ' A cleared name makes CompareTo skip the name comparison whenever this
                        ' child is involved.
                        Me._childPhysicalItem(0)._name = Nothing
                        ' The child's wire count comes from the second count field of this row's
                        ' dictionary and replaces whatever its own constructor set. A failed parse
                        ' gives 0.
                        Byte.TryParse(propDic("配线根数2"), Me._childPhysicalItem(0)._wiringCount)
                    End If

                Case GardaTro.AzEnum.AzComponentType.桥架配线
                    Dim propDic As Dictionary(Of String, String) = physicalQuantityItem.KindProjData.GetPropertyById(propertyId)
                    ' 桥架配线 rows are named after the enum member itself, not after the stored
                    ' component name.
                    Me._name = Me.ComponentType.ToString()
                    Me._wiringModel = propDic("配线规格1")
                    Byte.TryParse(propDic("配线根数1"), Me._wiringCount)
                    If Not String.IsNullOrEmpty(propDic("配线规格2")) Then
                        Me._childPhysicalItem = New ElectricPhysicalQuantityData(0) {}
                        Dim subPropertyId As Integer() = physicalQuantityItem.KindProjData.GetSubPropertyId(propertyId)
                        ' Builds the child the same way as the 配线配管 branch, but with the
                        ' sub-property id at index 1.
                        Me._childPhysicalItem(0) = New ElectricPhysicalQuantityData(physicalQuantityItem, systemData, Me, subPropertyId(1))
                        Me._childPhysicalItem(0)._name = Nothing
                        Byte.TryParse(propDic("配线根数2"), Me._childPhysicalItem(0)._wiringCount)
                    End If

                Case GardaTro.AzEnum.AzComponentType.配线
                    Dim propDic As Dictionary(Of String, String) = physicalQuantityItem.KindProjData.GetPropertyById(propertyId)
                    Me._name = Me.ComponentType.ToString()
                    ' Plain 配线 has a single wire, so the count is fixed at 1. The spec is the
                    ' component name with any "(CT)" marker removed, so "ABC(CT)" becomes "ABC".
                    Me._wiringCount = 1
                    Me._wiringModel = propDic("构件名称").Replace("(CT)", "")

                Case Else
                    ' Other types have no spec, and the empty _wiringModel keeps RefreshData from
                    ' computing a wiring quantity for them.
                    Me._wiringCount = 0
            End Select
        End Sub

        ''' <summary>
        ''' 仅在模块内部调用,添加配线实物量子数据项
        ''' </summary>
        ''' <param name="singleQuantityData"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub AddQuantity(ByVal singleQuantityData As SingleCptQuantity)
            ' The base call stores the single quantity that feeds this row's merged formula.
            MyBase.AddQuantity(singleQuantityData)
            ' The child row, when present, receives the same single quantity straight into its
            ' list, bypassing its own AddQuantity. Both wire specs are thus based on identical
            ' pieces.
            If Me._childPhysicalItem.Length > 0 Then
                Me._childPhysicalItem(0).lisQuantityData.Add(singleQuantityData)
            End If
        End Sub

        ''' <summary>
        ''' 由模块内部调用，将当前数据写入xml文档对象
        ''' </summary>
        ''' <param name="nodeParent"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub WriteToXml(ByVal nodeParent As System.Xml.XmlElement)
            ' Writes the same layout as the base class plus the wiring attributes. The base method
            ' is not called, so the two writers have to stay in step for ReadFromXml to read both.
            Dim physicalData As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("PhsyicalData")
            physicalData.SetAttribute("ParentId", Me.ParentID.ToString())
            physicalData.SetAttribute("Id", Me.ID.ToString())
            physicalData.SetAttribute("SystemId", Me.SystemId.ToString())
            physicalData.SetAttribute("Name", Me.Name)
            ' Only component rows write formula, totals, wiring data and quantities; system rows
            ' write identity and name with IsComponent set to 0.
            If Me.IsComponentData Then
                physicalData.SetAttribute("PropertyId", Me.PropertyId.ToString())
                physicalData.SetAttribute("WiringModel", Me.WiringModel)
                physicalData.SetAttribute("WiringCount", Me.WiringCount.ToString())
                physicalData.SetAttribute("Formula", Me.Formula)
                physicalData.SetAttribute("Subtotal", Me.Subtotal.ToString())
                physicalData.SetAttribute("Multiple", Me.Multiple.ToString())
                physicalData.SetAttribute("Total", Me.Total.ToString())
                physicalData.SetAttribute("Reserve", Me.Reserve.ToString())
                physicalData.SetAttribute("Factor", Me.Factor.ToString())
                physicalData.SetAttribute("WiringQuantity", Me.WiringQuantity.ToString())
                physicalData.SetAttribute("Remark", Me.Remark)
                physicalData.SetAttribute("IsComponent", "1")
                ' Only the graphic id of each single quantity is saved, and ReadFromXml looks each
                ' one up again to rebuild the list.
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
        ''' 由模块内部调用，将xml数据文档对象的配线实物量信息读入到当前配线数据对象
        ''' </summary>
        ''' <param name="nodeData"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub ReadFromXml(ByVal nodeData As System.Xml.XmlElement)
            ' The base read sets IsComponentData, the property id, the formula and the totals. It
            ' refills the quantities through the overridable AddQuantity, so a child row that
            ' already exists receives them too.
            MyBase.ReadFromXml(nodeData)
            If Me.IsComponentData Then
                Me._wiringModel = nodeData.GetAttribute("WiringModel")
                ' GetAttribute returns an empty string for a missing attribute, and CByte and CDbl
                ' then throw InvalidCastException. A count above 255 overflows.
                Me._wiringCount = CByte(nodeData.GetAttribute("WiringCount"))
                Me._reserve = CDbl(nodeData.GetAttribute("Reserve"))
                Me._factor = CDbl(nodeData.GetAttribute("Factor"))
                ' The wiring quantity is taken as saved and is not recomputed until the next
                ' RefreshData.
                Me._wiringQuantity = CDbl(nodeData.GetAttribute("WiringQuantity"))
            End If
        End Sub

        ''' <summary>
        ''' 由外部模块调用，获取当前数据对象的用户数据，如果当前数据为不可写，则不进行导出获取数据返回空
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Overrides Function GetUserData() As PhysicalUserData
            ' System rows never yield user data.
            If Me.IsComponentData Then
                ' The base returns data only when the set count, unit or remark differ from their
                ' defaults.
                Dim userDt As PhysicalUserData = MyBase.GetUserData()
                If userDt Is Nothing Then
                    '基类数据没有发生变化
                    If Me._reserve > 0.0# OrElse Me._factor <> 1.0# Then
                        ' User data is created only when reserve is above 0 or factor differs
                        ' from 1. Unit is passed as "", which SetUserData ignores
                        ' through the Unit setter.
                        userDt = New PhysicalUserData(Me.Multiple, Me._reserve, Me._factor, "", Me.Remark)
                    End If
                Else
                    '已经有其他数据发生变化
                    userDt.Reserve = Me._reserve
                    ' The base data carries 0 for reserve and factor, so both are overwritten with
                    ' this row's values even when those values are still the defaults.
                    userDt.Factor = Me._factor
                End If

                ' With one set, no unit or remark, reserve 0 and factor 1, the result is Nothing.
                ' The same row with factor 1.2 returns data holding one set, reserve 0 and factor
                ' 1.2.
                Return userDt
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' 由外部数据调用向当前对象设置用户数据
        ''' </summary>
        ''' <param name="userData"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub SetUserData(ByVal userData As PhysicalUserData)

            If Not Me.IsComponentData Then Return
            ' The set count goes through the overriding setter, so 0 becomes 1 and a row with a
            ' wire spec is refreshed at this point.
            Me.Multiple = userData.Multiple
            ' Reserve and factor are written to the fields directly, which skips their setters'
            ' component-type check, range filters and refresh.
            Me._reserve = userData.Reserve
            Me._factor = userData.Factor
            ' The unit goes through its setter, which trims the text and ignores a blank value, so
            ' an empty unit in the user data leaves the current unit in place.
            Me.Unit = userData.Unit
            Me.Remark = userData.Remark
        End Sub

        ''' <summary>
        ''' 由模块内部调用,依据配线实物量基础实物量数据计算配线实物量，这些数据包括工程量计算表达式，工程量套算基本系数等，
        ''' 如果工程量计算表达式为空白或者小计为0.0时相应的实物量结果都设为0.0
        ''' </summary>
        ''' <remarks></remarks>
        Friend Overrides Sub RefreshData(ByVal calcDigit As Byte)
            ' The base refresh runs first because the wiring formula uses the freshly rounded
            ' Subtotal.
            MyBase.RefreshData(calcDigit)
            If Not String.IsNullOrEmpty(Me._wiringModel) Then
                ' The result is not rounded to calcDigit. For example, subtotal 10, reserve 1.5,
                ' count 3, factor 1.05 and 2 sets gives 11.5 × 3 × 1.05 × 2, about 72.45. With no
                ' quantities Subtotal is 0, so only the reserve contributes.
                Me._wiringQuantity = (Me.Subtotal + Me._reserve) * Me._wiringCount * Me._factor * Me.Multiple
            End If
        End Sub
    End Class


End Namespace
