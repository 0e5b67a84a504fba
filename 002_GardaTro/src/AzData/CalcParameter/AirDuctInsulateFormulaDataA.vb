' Holds one insulation formula: the cross-section type it applies to, the symbols it may use, and
' the formula text. The Formula setter trims its input and refuses an empty value with a message
' box. When symbols are defined, it trial-evaluates the text with every symbol set to 1 through
' StrOperate.CalcSimpleStrValue3 and keeps the text only if that succeeds. Rows sort by
' cross-section alone.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports GardaTro.AzEnum

Namespace AzData.CalcParameter

    ''' <summary>
    ''' 代表一个保温计算公式的公式值及公式变量定注
    ''' </summary>
    <XmlRoot("Insulate")>
    Public Class AirDuctInsulateFormulaDataA
        Implements IComparable(Of AirDuctInsulateFormulaDataA)

        ''' <summary>
        ''' The default text is stored directly and is never passed through the setter's check.
        ''' </summary>
        Private _formula As String = "L*2*(A+B+2*δ*1.033)*δ*1.033"
#Region "属性"

        ''' <summary>此计算公式所适用的风管横截面类型</summary>
        <DisplayName("截面类型")>
        <XmlAttribute("CrossSection")>
        <Description("当前风管保温计算公式适用的截面类型")>
        Public Property CrossSection As GardaTro.AzEnum.AirDuctCrossSectionType = AirDuctCrossSectionType.矩形

        ''' <summary>计算公式所包含的符号集合</summary>
        <XmlElement("Symbol")>
        Public Property Symbols As FormulaSymbol()

        ''' <summary>计算公式描述</summary>
        <DisplayName("计算公式")>
        <XmlAttribute("Formula")>
        <Description("当前截面类型的风管的保温计算公式")>
        Public Property Formula As String
            Get
                Return _formula
            End Get
            Set(value As String)
                value = value.Trim
                If value.Length = 0 Then
                    ' A rejected value shows a dialog and keeps the old formula; no exception is
                    ' raised, so callers cannot tell it was refused.
                    MessageBox.Show("计算式不能为空。", "提示")
                ElseIf Symbols Is Nothing Then
                    _formula = value
                Else
                    ' 计算式执行检测，测试无未定义的符号和符号组合
                    Dim symbolValues As New Dictionary(Of String, String)
                    For Each symbol As FormulaSymbol In Me.Symbols
                        ' Dictionary.Add throws ArgumentException if two symbols share a name.
                        symbolValues.Add(symbol.Name, "1")
                    Next
                    Dim result As Double = 0
                    ' Every symbol is 1 only to test that the text evaluates; the result is
                    ' discarded.
                    If StrOperate.CalcSimpleStrValue3(value, result, symbolValues) Then
                        _formula = value
                    Else
                        MessageBox.Show("计算公式有误，检查是否存在未定义的符号或不合法的运算符组合。", "提示")
                    End If
                End If
            End Set
        End Property
#End Region

        Function CompareTo(other As AirDuctInsulateFormulaDataA) As Integer Implements IComparable(Of AirDuctInsulateFormulaDataA).CompareTo
            ' Compares only the cross-section, so formulas for the same section compare as equal.
            Return Me.CrossSection.CompareTo(other.CrossSection)
        End Function
    End Class

End Namespace
