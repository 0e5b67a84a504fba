' Holds the editable data of one electric circuit: its power box and circuit IDs, name, system
' type, up to two wiring specifications, the conduit and how it is laid, the load name and a slack
' factor. The Category, DisplayName and Browsable attributes let a property grid show and edit it.
' Each setter trims or uppercases its input and ignores a value equal to the current one. It
' rejects bad input, often with an information message box, and on a real change moves DataState
' from Unchanged to Modified. Text properties such as WiringModel1, WiringModel2 and PipeModel
' split the input into backing fields and rebuild the text from those fields on read. Clone copies
' a circuit under new IDs, and the IComparer implementation orders circuits by circuit ID.
Imports GardaTro.AzEnum
Imports GardaTro.CommonControl
Imports System.ComponentModel
Imports System.Text.RegularExpressions


Namespace Electrical

    Public Class ElectricCircuitData
        Implements IComparer(Of ElectricCircuitData)

#Region "字段"
        ''' <summary>
        ''' The defaults describe a new circuit: three BV-2.5 wires with the bundled flag set, in
        ''' PVC16 conduit laid CC, in the lighting/socket system.
        ''' </summary>
        Private _powerBoxId As Integer
        Private _circuitId As Integer
        Private _circuitName As String = "W"
        Private _systemType As ElectricalSystem = ElectricalSystem.照明插座
        Private _wiringSize1 As String = "2.5"
        ''' <summary>
        ''' The second wiring specification is optional. Empty material and size with a count of 0
        ''' mean it is absent, and the WiringCount2 and WiringModel2 setters clear all three fields
        ''' together.
        ''' </summary>
        Private _wiringSize2 As String
        Private _wiringCount1 As Byte = 3
        Private _wiringCount2 As Byte = 0
        Private _wiringMaterial1 As String = "BV"
        Private _wiringMaterial2 As String
        Private _isCombine1 As Boolean = True
        Private _isCombine2 As Boolean = False

        Private _pipeMaterial As String = "PVC"
        Private _pipeDiameter As UInt16 = 16
        Private _layType As String = "CC"

        Private _loadName As String
        ''' <summary>
        ''' A value of 0 in _reserveValue or _slackFactor is shown as an empty string by the
        ''' matching text property.
        ''' </summary>
        Private _reserveValue As Double
        Private _slackFactor As Double
        ''' <summary>
        ''' The SlackFactor setter keeps this flag False whenever the factor is 0. The
        ''' IsUseSlackFactor setter turns it on only after making the factor non-zero.
        ''' </summary>
        Private _isUseSlack As Boolean

        Private _wiringType As WiringType = WiringType.电线
#End Region

#Region "构造函数"

        Public Sub New(ByVal powerBoxId As Integer, ByVal circuitId As Integer, ByVal circuitName As String)
            _powerBoxId = powerBoxId
            _circuitId = circuitId
            _circuitName = circuitName

            ' These calls go through the property setters, so they can flag the object as
            ' Modified. DataState is set to Unchanged last so that a newly built circuit starts
            ' clean. Moving that line earlier would leave new circuits marked Modified. The name
            ' is stored directly, without trimming and without raising CircuitNameChanging.
            LoadName = "照明"
            WiringType = WiringType.电线
            SystemType = ElectricalSystem.照明插座
            DataState = DataState.[Unchanged]
        End Sub

#End Region

#Region "属性"

        Private _DataState As DataState

        ''' <summary>
        ''' Every setter in this class changes the state only from Unchanged to Modified. Any other
        ''' state is left as it is, and only this property or the constructor sets Unchanged.
        ''' </summary>
        <Browsable(False)> _
        <Description("指示当前数据对象的数据更改状态。")> _
        <DisplayName("状态")> _
        Friend Property DataState() As DataState
            Get
                Return _DataState
            End Get
            Set(ByVal value As DataState)
                _DataState = value
            End Set
        End Property

        ''' <summary>
        ''' 主箱ID
        ''' </summary>
        <Browsable(False)> _
        <Category("常规")> _
        <Description("用于标识主箱的唯一ID值，该值不会重复")> _
        <DisplayName("主箱ID")> _
        Public ReadOnly Property PowerBoxId() As Integer
            Get
                Return _powerBoxId
            End Get
        End Property

        ''' <summary>
        ''' 回路标识码，代号
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        <Category("常规")> _
        <Description("用于标识回路唯一ID值，该值在同一工程项目中是唯一的")> _
         <DisplayName("回路ID")> _
        Public ReadOnly Property CircuitId() As Integer
            Get
                Return _circuitId
            End Get
        End Property


        ''' <summary>
        ''' 回路名称，功能名
        ''' </summary>
        ''' <remarks></remarks>
        Friend Event CircuitNameChanging(ByVal sender As Object, ByVal e As CircuitNameChangingEventArgs)

        ''' <summary>
        ''' A changed name is offered first to CircuitNameChanging handlers, which can veto it
        ''' through e.Cancel. A name that is empty after trimming is ignored silently.
        ''' </summary>
        <Category("常规")> _
        <Description("与回路关联的文本名称")> _
        <DisplayName("回路名称")> _
        Public Property CircuitName() As String
            Get
                Return _circuitName
            End Get
            Set(ByVal value As String)
                value = value.Trim()
                If _circuitName = value Then Return
                If Not String.IsNullOrEmpty(value) Then
                    Dim e = New CircuitNameChangingEventArgs(value)
                    RaiseEvent CircuitNameChanging(Me, e)
                    If e.Cancel Then Return
                    _circuitName = value
                    ' This is reached only after no handler cancelled, so a vetoed rename neither
                    ' changes the field nor flags the object.
                    If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
                End If
            End Set
        End Property

        ''' <summary>
        ''' 系统类型
        ''' </summary>
        ''' <remarks></remarks>
        <Category("常规")> _
        <Description("回路系统所属的系统类型")> _
        <DisplayName("系统类型")> _
        Public Property SystemType() As AzEnum.ElectricalSystem
            Get
                Return _systemType
            End Get
            Set(ByVal Value As AzEnum.ElectricalSystem)
                If _systemType = Value Then Return
                _systemType = Value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' 配线材质
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
        <Description("第1种配线材质名称")> _
        <Browsable(False)> _
        <DisplayName("配线材质1")> _
        Friend Property WiringMaterial1() As String
            Get
                Return _wiringMaterial1
            End Get
            Set(ByVal value As String)
                value = value.Trim
                If _wiringMaterial1 = value Then Return
                _wiringMaterial1 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' 配线根数
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
        <Description("第1种配线对应根数值，值需大于0的整数")> _
        <DisplayName("配线根数1")> _
        Public Property WiringCount1() As Byte
            Get
                Return _wiringCount1
            End Get
            Set(ByVal value As Byte)
                ' Byte limits the count to the range 0 to 255. Zero is refused with a message and
                ' the old count is kept.
                If WiringCount1 = value Then Return
                If value = 0 Then
                    MessageBox.Show("【配线根数1】值必须为大于0的整数。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                _wiringCount1 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' 配线截面尺寸
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
         <Description("第1种配线截面尺寸，电线直接取配线截面面积，电缆由[芯数*截面面积]构成")> _
        <Browsable(False)> _
         <DisplayName("配线尺寸1")> _
        Friend Property WiringSize1() As String
            Get
                Return _wiringSize1
            End Get
            Set(ByVal value As String)
                value = value.Trim()
                If _wiringSize1 = value Then Return
                _wiringSize1 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' 配线是否捆绑敷设(作为整体视之)
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
        <Browsable(False)> _
        Friend Property IsCombine1() As Boolean
            Get
                Return _isCombine1
            End Get
            Set(ByVal value As Boolean)
                If _isCombine1 = value Then Return
                _isCombine1 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' Reading joins material and size with a hyphen, so "BV" and "2.5" give "BV-2.5", or just
        ''' the material when the size is empty. Writing uppercases the input first, so "bv-2.5"
        ''' equals the current text and changes nothing.
        ''' </summary>
        <Category("配线")> _
        <Description("第1种配线规格，不含配线根数，但包含构成截面的芯数，如BV-2.5、YJV-3*50")> _
        <DisplayName("配线规格1")> _
        Public Property WiringModel1() As String
            Get
                If String.IsNullOrEmpty(_wiringSize1) Then
                    Return _wiringMaterial1
                Else
                    Return _wiringMaterial1 + "-" + _wiringSize1
                End If
            End Get
            Set(ByVal value As String)
                value = value.Trim.ToUpper()
                If WiringModel1 = value Then Return
                If String.IsNullOrEmpty(value) Then
                    MessageBox.Show("【配线规格1】值不能为空。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                ' The parsing helper splits the text into the material (Key) and the size (Value).
                ' The bundled flag is passed along with the text.
                Dim p = StrOperate.GetWiringModelInfo(value.Trim, _isCombine1)
                _wiringMaterial1 = p.Key
                _wiringSize1 = p.Value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        <Category("配线")> _
             <Description("第2种配线材质名称")> _
            <Browsable(False)> _
              <DisplayName("配线材质2")> _
        Friend Property WiringMaterial2() As String
            Get
                Return _wiringMaterial2
            End Get
            Set(ByVal value As String)
                value = value.Trim
                If _wiringMaterial2 = value Then Return
                _wiringMaterial2 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' The count is stored as a Byte but edited as text, and an empty string means no second
        ''' wiring. The model must be set before the count.
        ''' </summary>
        <Category("配线")>
        <Description("第2种配线对应根数值")> _
        <DisplayName("配线根数2")> _
        Public Property WiringCount2() As String
            Get
                If _wiringCount2 = 0 Then Return String.Empty
                Return _wiringCount2.ToString()
            End Get
            Set(ByVal value As String)
                value = value.Trim
                ' The comparison is on text, so "007" passes this check when the count is 7. It
                ' then parses back to 7 and still flags the object as Modified.
                If Me.WiringCount2 = value Then Return
                ' Clearing the count also clears the second material and size, so a model cannot
                ' remain without a count.
                If String.IsNullOrEmpty(value) Then
                    _wiringMaterial2 = ""
                    _wiringSize2 = ""
                    _wiringCount2 = 0
                    If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
                    Return
                End If
                ' Text that is not all digits, such as "2.5" or "-1", is dropped with no message.
                If Regex.IsMatch(value, "^\d+$") = False Then Return
                If String.IsNullOrEmpty(Me.WiringModel2) Then
                    MessageBox.Show("【配线规格2】值不能为空，请先设置【配线规格2】值", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                Dim count As Byte
                If Byte.TryParse(value, count) = False OrElse count = 0 Then
                    MessageBox.Show("【配线根数2】值必须为大于0的整数", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                ' Digit strings above 255, such as "300", are rejected above in the same way as 0.
                _wiringCount2 = count
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        <Category("配线")> _
        <Description("第2种配线截面尺寸，电线直接取配线截面面积，电缆由[芯数*截面面积]构成")> _
        <DisplayName("配线尺寸2")> _
         <Browsable(False)> _
        Friend Property WiringSize2() As String
            Get
                Return _wiringSize2
            End Get
            Set(ByVal value As String)
                value = value.Trim()
                If _wiringSize2 = value Then Return
                _wiringSize2 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        <Category("配线")> _
        <Browsable(False)> _
        Friend Property IsCombine2() As Boolean
            Get
                Return _isCombine2
            End Get
            Set(ByVal value As Boolean)
                If _isCombine2 = value Then Return
                _isCombine2 = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' The text is built the same way as WiringModel1. An empty string removes the whole second
        ''' wiring specification.
        ''' </summary>
        <Category("配线")> _
        <Description("第2种配线规格，不含配线根数，但包含构成截面的芯数，如BV-2.5、YJV-3*50")> _
        <DisplayName("配线规格2")> _
        Public Property WiringModel2() As String
            Get
                If String.IsNullOrEmpty(_wiringSize2) Then
                    Return _wiringMaterial2
                Else
                    Return _wiringMaterial2 + "-" + _wiringSize2
                End If
            End Get
            Set(ByVal value As String)
                value = value.Trim.ToUpper()
                If WiringModel2 = value Then Return
                If String.IsNullOrEmpty(value) Then
                    _wiringMaterial2 = ""
                    _wiringSize2 = ""
                    _wiringCount2 = 0
                Else
                    Dim p = StrOperate.GetWiringModelInfo(value, _isCombine2)
                    _wiringMaterial2 = p.Key
                    _wiringSize2 = p.Value
                    ' A new model with no count defaults to one conductor, so WiringCount2 then
                    ' reads "1" and not empty.
                    If _wiringCount2 = 0 Then _wiringCount2 = 1
                End If
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        <Category("配线")> _
        <Description("配线类型，从电线、电缆中取值")> _
        <DisplayName("配线类型")> _
        Public Property WiringType() As WiringType
            Get
                Return _wiringType
            End Get
            Set(ByVal value As WiringType)
                If _wiringType = value Then Return
                _wiringType = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        <Category("配管")> _
        <Description("与配管材质关联的文本信息")> _
        <Browsable(False)> _
        <DisplayName("配管材质")> _
        Friend Property PipeMaterial() As String
            Get
                Return _pipeMaterial
            End Get
            Set(ByVal value As String)
                value = value.Trim
                If _pipeMaterial = value Then Return
                _pipeMaterial = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        <Category("配管")> _
        <Description("与配管材质关联的文本信息")> _
        <Browsable(False)> _
        <DisplayName("配管材质")> _
        Friend Property PipeDiameter() As UInt16
            Get
                Return _pipeDiameter
            End Get
            Set(ByVal value As UInt16)
                ' UInt16 cannot be negative, so this check refuses only 0 and keeps the old
                ' diameter.
                If _pipeDiameter = value OrElse value <= 0 Then Return
                _pipeDiameter = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' Reading joins material and diameter with no separator, so "PVC" and 16 give "PVC16".
        ''' Writing goes through the pipe pattern: group A becomes the material and group B is
        ''' parsed as the diameter.
        ''' </summary>
        <Category("配管")> _
        <Description("配管规格类型,格式如PVC16")> _
        <DisplayName("配管规格")> _
        Public Property PipeModel() As String
            Get
                Return _pipeMaterial + _pipeDiameter.ToString()
            End Get
            Set(ByVal value As String)
                value = value.Trim.ToUpper
                If Me.PipeModel = value Then Return
                Dim reg = AzRegex.ReWiringPipe.Match(value)
                If reg.Success Then
                    _pipeMaterial = reg.Groups("A").Value
                    _pipeDiameter = UInt16.Parse(reg.Groups("B").Value)
                    If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
                Else
                    ' Empty input is ignored silently and keeps the current pipe. Only text that
                    ' is not empty and does not match the pattern shows a message.
                    If String.IsNullOrEmpty(value) = False Then
                        MessageBox.Show("配管规格值输入不合法。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' The input is normalized so that each run of non-letters becomes one comma and commas at
        ''' either end are removed. For example, " cc; ce  fc " becomes "CC,CE,FC", and "1CC"
        ''' becomes "CC".
        ''' </summary>
        <Category("配管")> _
          <Description("管道的敷设方式，如果存在多种敷设方式中间用逗号隔开，如CC、CE,FC")> _
          <DisplayName("敷设方式")> _
        Public Property LayType() As String
            Get
                Return _layType
            End Get
            Set(ByVal value As String)
                Dim layTypeValue As String
                value = value.Trim.ToUpper
                layTypeValue = Regex.Replace(value, "[^A-Z]+", ",").Trim(Char.Parse(","))

                If _layType = layTypeValue Then Return
                If Not String.IsNullOrEmpty(layTypeValue) Then
                    _layType = layTypeValue
                    If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
                Else
                    ' Input made only of non-letters, such as "123", becomes empty after
                    ' normalizing and shows a message. A blank input leaves the value unchanged
                    ' with no message.
                    If String.IsNullOrEmpty(value) = False Then
                        MessageBox.Show("敷设方式值输入不合法。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' 工程/负荷的名称
        ''' </summary>
        ''' <remarks></remarks>
        <Description("用于表征末端用电设备的文本值")> _
        <DisplayName("负荷")> _
        Public Property LoadName() As String
            Get
                Return _loadName
            End Get
            Set(ByVal value As String)
                ' Unlike CircuitName, an empty load name is accepted and stored.
                value = value.Trim
                If _loadName = value Then Return
                _loadName = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property


        ''' <summary>
        ''' 预留
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
        <Browsable(False)> _
        <Description("系统回路配电箱处的预留值，该属性暂时不使用")> _
        <DisplayName("预留值")> _
        Public Property ReserveValue() As String
            Get
                If _reserveValue = 0 Then Return String.Empty
                Return _reserveValue.ToString()
            End Get
            Set(ByVal value As String)
                ' Only non-negative decimals in the form of digits with an optional fraction are
                ' accepted, and other text is ignored silently. Since the value is reformatted on
                ' read, "1.50" is stored as 1.5 and then reads "1.5". "0" clears it, the same as
                ' an empty string.
                value = value.Trim
                If Me.ReserveValue = value Then Return
                If String.IsNullOrEmpty(value) Then
                    _reserveValue = 0
                ElseIf Regex.IsMatch(value.Trim, "^\d+(\.\d+)?$") Then
                    _reserveValue = Double.Parse(value)
                Else
                    Return
                End If
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' 松弛系数
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
        <Description("回路系统中的桥架配线所要考虑的松弛系数")> _
        <DisplayName("松弛系数")> _
        Public Property SlackFactor() As String
            Get
                If _slackFactor = 0.0 Then Return String.Empty
                Return _slackFactor.ToString()
            End Get
            Set(ByVal value As String)
                value = value.Trim
                If Me.SlackFactor = value Then Return
                ' An empty string or a value that parses to zero both disable the factor, which
                ' keeps the rule that a zero factor is never in use.
                If String.IsNullOrEmpty(value) Then
                    _slackFactor = 0.0
                    _isUseSlack = False
                ElseIf Regex.IsMatch(value.Trim(), "^\d+(\.\d+)?$") Then
                    _slackFactor = Double.Parse(value)
                    If _slackFactor = 0.0 Then
                        _isUseSlack = False
                    Else
                        ' This goes through IsUseSlackFactor, not the field. Because the factor is
                        ' already non-zero there, its default-filling branch is skipped, and the
                        ' flag is set only if it was off.
                        Me.IsUseSlackFactor = True
                    End If
                Else
                    Return
                End If
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

        ''' <summary>
        ''' 是否用到松弛系数
        ''' </summary>
        ''' <remarks></remarks>
        <Category("配线")> _
            <Description("回路系统中的桥架配线是否启用松弛系数")> _
            <DisplayName("使用系数")> _
        Public Property IsUseSlackFactor() As Boolean
            Get
                Return _isUseSlack
            End Get
            Set(ByVal value As Boolean)
                If _isUseSlack = value Then Return
                ' Turning slack on with no factor fills in a default: 1.025 for the
                ' lightning-protection/grounding system and 1.039 for all others. A request to
                ' turn it off while the factor is zero is ignored. Turning it off later keeps the
                ' factor, so SlackFactor still shows it.
                If _slackFactor = 0 Then
                    If value = False Then Return
                    If Me.SystemType = ElectricalSystem.防雷接地 Then
                        _slackFactor = 1.025  '防雷接地默认系数
                    Else
                        _slackFactor = 1.039
                    End If
                End If
                _isUseSlack = value
                If Me.DataState = AzEnum.DataState.Unchanged Then Me.DataState = AzEnum.DataState.Modified
            End Set
        End Property

#End Region

#Region "方法"

        ''' <summary>
        ''' This changes the ID directly, with no validation and no change to DataState, so
        ''' renumbering a circuit does not flag it as Modified.
        ''' </summary>
        Friend Sub SetCircuitId(ByVal circuitId As Integer)
            Me._circuitId = circuitId
        End Sub
        ''' <summary>
        ''' Circuits are ordered by ascending circuit ID. The method is Private, so it is reached
        ''' only through the IComparer interface, for example when an instance is passed as the
        ''' comparer to a list sort.
        ''' </summary>
        Private Function Compare(ByVal x As ElectricCircuitData, ByVal y As ElectricCircuitData) As Integer Implements System.Collections.Generic.IComparer(Of ElectricCircuitData).Compare
            Return x._circuitId.CompareTo(y._circuitId)
        End Function
        ''' <summary>
        ''' The copy gets the given power box and circuit IDs. Its fields are assigned directly,
        ''' which skips validation, message boxes and the CircuitNameChanging event. DataState is
        ''' not copied, so the constructor leaves the clone Unchanged whatever the state of the
        ''' source.
        ''' </summary>
        Public Function Clone(ByVal powerBoxId As Integer, ByVal circuitId As Integer) As ElectricCircuitData
            Dim obj = New ElectricCircuitData(powerBoxId, circuitId, _circuitName)
            obj._systemType = _systemType
            obj._pipeMaterial = _pipeMaterial
            obj._pipeDiameter = _pipeDiameter
            obj._layType = _layType
            obj._wiringCount1 = _wiringCount1
            obj._wiringMaterial1 = _wiringMaterial1
            obj._wiringSize1 = _wiringSize1
            obj._isCombine1 = _isCombine1
            obj._wiringCount2 = _wiringCount2
            obj._wiringMaterial2 = _wiringMaterial2
            obj._wiringSize2 = _wiringSize2
            obj._isCombine2 = _isCombine2
            obj._wiringType = _wiringType
            obj._reserveValue = _reserveValue
            obj._slackFactor = _slackFactor
            obj._isUseSlack = _isUseSlack
            ' The load name is copied last and replaces the default that the constructor set.
            obj._loadName = _loadName
            Return obj
        End Function

#End Region



    End Class

End Namespace
