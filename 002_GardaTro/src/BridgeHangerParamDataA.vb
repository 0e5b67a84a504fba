' Represents one row of a tray-width parameter table: a width band start＜b≤end in millimetres, a
' formula used within that band, a hanger type, and the symbols the formula may use. Rows come
' from an XML element and are edited in a property grid, where each setter shows a message box and
' keeps the old value on bad input. Rows are ordered by their band.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Xml
Imports GardaTro.AzData
Imports GardaTro.StrOperate

<Serializable()>
Class BridgeHangerParamDataA
	Implements ICloneable, IComparable(Of BridgeHangerParamDataA)
	Private _formula As String
	Private _startSize As UInt16
	Private _endSize As UInt16
	Private _hangerType As String

	''' <summary>
	''' Maps each formula symbol, taken from a child element name, to its PropertyName attribute;
	''' Formula validation and XML writing both read it.
	''' </summary>
	<Browsable(False)>
	Friend Property dicSymbolTip As Dictionary(Of String, String) = New Dictionary(Of String, String)

	<Browsable(False)>
	<DisplayName("尺寸类型")>
	ReadOnly Property SizeType As String

	<Browsable(False)>
	<DisplayName("起始尺寸(mm)")>
	Friend Property StartSize As UInt16
		Get
			Return _startSize
		End Get
		Set(value As UInt16)
			' Checked only against the stored end, so raising a band must set EndSize first.
			If value < _endSize Then
				_startSize = value
			Else
				MessageBox.Show("起始尺寸需小于终止尺寸。", "提示")
			End If
		End Set
	End Property

	<Browsable(False)>
	<DisplayName("终止尺寸(mm)")>
	Friend Property EndSize As UInt16
		Get
			Return _endSize
		End Get
		Set(value As UInt16)
			If value > _startSize Then
				_endSize = value
			Else
				MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
			End If
		End Set
	End Property

	<DisplayName("桥架宽度b(mm)")>
	Property SizeRange As String
		Get
			Return _startSize & "＜b≤" & _endSize
		End Get
		Set(value As String)
			' Sets both bounds together and checks them only against each other: with 100 and 200
			' stored, groups A=300 and C=400 are accepted here, though StartSize alone would
			' refuse 300.
			Dim mt As Match = AzRegex.ReValueRange.Match(value.Trim)
			If mt.Success Then
				If IsNumeric(mt.Groups.Item("C").Value) AndAlso CUShort(mt.Groups.Item("A").Value) >= CInt(mt.Groups.Item("C").Value) Then
					MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
				Else
					_startSize = CUShort(mt.Groups.Item("A").Value)
					_endSize = CUShort(mt.Groups.Item("C").Value)
				End If
			End If
		End Set
	End Property

	<DisplayName("公式")>
	Property Formula As String
		Set(value As String)
			value = UCase(value.Trim)
			If value.Length = 0 Then
				MessageBox.Show("计算式不能为空。", "提示")
			Else
				' Validates by evaluating the formula with every known symbol bound to "1"; the
				' result is discarded, and a rejected formula keeps the previous one.
				Dim dic As New Dictionary(Of String, String)
				For Each item In dicSymbolTip
					dic.Add(item.Key, "1")
				Next

				Dim tempstr As String = value
				Dim dblSampleNum As Double = 0
				If StrOperate.CalcSimpleStrValue3(tempstr, dblSampleNum, dic) Then
					_formula = value
				Else
					MessageBox.Show("计算公式有误，检查是否存在未定义的符号或不合法的运算符组合。", "提示")
				End If
			End If
		End Set
		Get
			Return _formula
		End Get
	End Property

	Property HangerType As String
		Set(value As String)
			value = UCase(value.Trim)
			If value.Length = 0 Then
				MessageBox.Show("支架类型名称不能为空", "提示")
			Else
				_hangerType = value
			End If
		End Set
		Get
			Return _hangerType
		End Get
	End Property

	''' <summary>
	''' Fills fields straight from the attributes, skipping the setter checks and upper-casing; a
	''' repeated child element name makes Dictionary.Add throw.
	''' </summary>
	Sub New(xmlNode As XmlElement)
		_sizeType = xmlNode.GetAttribute("SizeType")
		_startSize = CUShort(xmlNode.GetAttribute("StartSize"))
		_endSize = CUShort(xmlNode.GetAttribute("EndSize"))
		_formula = xmlNode.GetAttribute("Formula")
		_hangerType = xmlNode.GetAttribute("HangerType")
		For Each childNode As XmlElement In xmlNode.ChildNodes
			dicSymbolTip.Add(childNode.Name, childNode.GetAttribute("PropertyName"))
		Next
	End Sub

	Public Function CompareTo(other As BridgeHangerParamDataA) As Integer Implements IComparable(Of BridgeHangerParamDataA).CompareTo
		Dim dblResult As Integer = _startSize.CompareTo(other._startSize)
		If dblResult = 0 Then
			dblResult = _endSize.CompareTo(other._endSize)
		End If
		Return dblResult
	End Function

	Public Function Clone() As Object Implements ICloneable.Clone
		Return MemberwiseClone()
	End Function

End Class
