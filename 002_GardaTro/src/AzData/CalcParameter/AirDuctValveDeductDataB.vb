' Holds one valve deduction expression for a given duct cross-section and valve type, plus the
' symbols the expression may use. The Formula setter trims and upper-cases its input. Once Symbols
' is set, it accepts only an expression that StrOperate.CalcSimpleStrValue3 can evaluate with
' every symbol set to 1. Blank or rejected input shows a prompt and keeps the previous value.
' Records sort by cross-section and then by valve type.
Imports GardaTro.AzEnum

Namespace AzData.CalcParameter

#Region "保温"

    ''' <summary>
    ''' 风管阀门扣减附加表达式数据结构
    ''' </summary>
    ''' <remarks></remarks>
    <Xml.Serialization.XmlRoot("Formula")> _
    Public Class AirDuctValveDeductDataB
        Implements IComparable(Of AirDuctValveDeductDataB)

#Region "属性定义"

        <ComponentModel.DisplayName("截面类型")> _
        <ComponentModel.Description("适用当前风管阀门扣减表达式的风管截面类型")> _
        <Xml.Serialization.XmlAttribute("CrossSection")> _
        Public Property CrossSection As AirDuctCrossSectionType     '截面类型

        Private _valveType As String
        <ComponentModel.Description("适用当前风管阀门扣减表达的风管阀门类型")> _
        <Xml.Serialization.XmlAttribute("ValveType")> _
        <ComponentModel.DisplayName("阀门类型")> _
        Public Property ValveType As String     '阀门类型
            Get
                Return _valveType
            End Get
            Set(value As String)
                ' Blank or whitespace-only names are ignored, keeping the previous type (default
                ' 蝶阀).
                value = value.Trim
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _valveType = value
            End Set
        End Property

        Private _formula As String
        <ComponentModel.DisplayName("计算式")> _
        <Xml.Serialization.XmlAttribute("Formula")> _
        <ComponentModel.Description("由风管截面类型、阀门类型所确定的风管阀门扣减表达式")> _
        Public Property Formula As String       '计算公式
            Get
                Return _formula
            End Get
            Set(value As String)
                value = UCase(value.Trim)
                If value.Length = 0 Then
                    MessageBox.Show("计算式不能为空。", "提示")
                    Exit Property
                End If
                ' With no symbols there is nothing to check against, so the text is stored as is.
                ' Assign Symbols before Formula to get validation.
                If Symbols Is Nothing Then
                    _formula = value
                Else
                    Dim tmpDict As New Dictionary(Of String, String)
                    ' Each symbol name maps to 1 for a trial evaluation. Names must be unique,
                    ' because Dictionary.Add throws on a repeat.
                    For Each symbol As FormulaSymbol In Symbols
                        tmpDict.Add(symbol.Name, "1")
                    Next
                    Dim blnRtnVal As Boolean
                    Dim dblCalcVal As Double
                    blnRtnVal = StrOperate.CalcSimpleStrValue3(value, dblCalcVal, tmpDict)
                    If blnRtnVal Then
                        _formula = value
                    Else
                        MessageBox.Show("计算公式有误，检查是否存在未定义的符号或不合法的运算符组合。", "提示")
                    End If
                End If
            End Set
        End Property

        Private _Symbols As FormulaSymbol()
        <ComponentModel.Browsable(False)> _
        <Xml.Serialization.XmlElement("Symbol")> _
        Public Property Symbols As FormulaSymbol()     '计算符号
            Get
                Return _Symbols
            End Get
            Set(value As FormulaSymbol())
                _Symbols = value
            End Set
        End Property

#End Region

        Public Sub New()
            ' The defaults are written to the fields directly, skipping the Formula and ValveType
            ' checks.
            _formula = "0.15"
            _valveType = "蝶阀"
            Me.CrossSection = AirDuctCrossSectionType.矩形
        End Sub

        Private Function IComparable_CompareTo(other As AirDuctValveDeductDataB) As Integer Implements IComparable(Of AirDuctValveDeductDataB).CompareTo
            Dim rtnVal As Integer
            ' Two 矩形 records fall back to their valve type names, compared with culture-sensitive
            ' String.CompareTo.
            rtnVal = Me.CrossSection.CompareTo(other.CrossSection)
            If rtnVal = 0 Then
                rtnVal = _valveType.CompareTo(other._valveType)
            End If
            Return rtnVal
        End Function

    End Class

#End Region

#Region "排风管"

#End Region





End Namespace
