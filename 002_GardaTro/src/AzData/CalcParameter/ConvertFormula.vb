' Stores a named data conversion formula together with the symbols it may use, where each symbol
' has a name, a description and a numeric factor, and reads and writes them as a Parameter XML
' element. The Formula setter checks new text against the current Symbols, so whether a formula is
' checked depends on whether Symbols is set at that moment. ReadXmlNode relies on this: it clears
' Symbols, assigns the formula, then rebuilds the array. WriteToXml writes the same attributes and
' Symbol children back out.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization

Namespace AzData.CalcParameter
#Region "需调整的默认部分设定数据定义"
<Xml.Serialization.XmlRoot("Parameter")>
Public Class ConvertFormula
    ''' <summary>
    ''' 指示数据列表的数据名称，例如：电缆敷设条件
    ''' </summary>
    <XmlAttribute("DataName"), Browsable(False)>
    Public Property DataName As String
    ''' <summary>
    ''' 指示数据类型的版本号
    ''' </summary>
    <XmlAttribute("FormatType"), Browsable(False)>
    Public Property FormatType As String
    ''' <summary>
    ''' 指示当前数据列表所使用的所有有效运算符定义列表
    ''' </summary>
    <XmlElement("Symbol"), Browsable(False)>
    Public Property Symbols() As FormulaSymbol()

    Private _formula As String
    ''' <summary>
    ''' 指示当前数据列表使用的数据转换计算公式
    ''' </summary>
    <XmlAttribute("Formula"), DisplayName("计算式")>
    Public Property Formula() As String
        Get
            Return _formula
        End Get
        Set(ByVal value As String)
            ' A Nothing value throws on Trim before any check runs; the value is stored without
            ' its surrounding whitespace.
            value = value.Trim

            ' An empty or all-blank formula is refused with a message box, and the previous
            ' formula stays.
            If value.Length = 0 Then
                MessageBox.Show("计算式不能为空。", "提示")
            ElseIf (Symbols Is Nothing) Then
                _formula = value
            Else
                ' Each symbol name maps to the string "1" so that StrOperate.CalcSimpleStrValue3
                ' can evaluate the formula, and its result alone decides whether the text is kept.
                ' Two symbols with the same name make Dictionary.Add throw an ArgumentException.
                Dim dicSymbol As New Dictionary(Of String, String)
                For Each tmpSymbol As FormulaSymbol In Symbols
                    dicSymbol.Add(tmpSymbol.Name, "1")
                Next

                If StrOperate.CalcSimpleStrValue3((value), 0, dicSymbol) Then
                    _formula = value
                Else
                    MessageBox.Show("计算公式有误，检查是否存在未定义的符号或不合法的运算符组合。", "提示")
                End If
            End If
        End Set
    End Property

    Sub New()

    End Sub

    ''' <summary>
    ''' 获取在指定的Parameter节点xml元数据中的设定
    ''' </summary>
    ''' <param name="nodeXml"></param>
    Public Function ReadXmlNode(nodeXml As Xml.XmlElement) As Boolean
        Try
            ' A missing DataName falls back to the element's own name, and a missing FormatType
            ' falls back to the 参数类型 attribute, the same attribute name that PipeDiameterModelA
            ' tags its FormatType with.
            If nodeXml.HasAttribute("DataName") Then
                Me.DataName = nodeXml.GetAttribute("DataName")
            Else
                Me.DataName = nodeXml.Name
            End If

            If nodeXml.HasAttribute("FormatType") Then
                Me.FormatType = nodeXml.GetAttribute("FormatType")
            Else
                Me.FormatType = nodeXml.GetAttribute("参数类型")
            End If

            ' Formula is set before Symbols is rebuilt. Symbols is cleared first, so it is stored
            ' without the symbol check on both new and reused objects.
            Symbols = Nothing
            ' A missing Formula attribute yields an empty string, so the setter shows its
            ' empty-formula message and keeps the previous formula while the read continues.
            Me.Formula = nodeXml.GetAttribute("Formula")

            ' Every child element is taken as a Symbol element, and no child elements gives an empty
            ' array. A missing or non-numeric Factor throws, and the method returns False.
            Dim childElements As System.Xml.XmlElement() = nodeXml.ChildNodes.OfType(Of System.Xml.XmlElement)().ToArray()
            ReDim Symbols(childElements.Length - 1)
            For i As Integer = 0 To childElements.Length - 1
                Dim xmlSymbol As System.Xml.XmlElement = childElements(i)

                Symbols(i) = New FormulaSymbol
                Symbols(i).Name = xmlSymbol.GetAttribute("Name")
                Symbols(i).Description = xmlSymbol.GetAttribute("Description")
                ' CType from String and Factor.ToString in WriteToXml both use the current
                ' culture.
                Symbols(i).Factor = CType(xmlSymbol.GetAttribute("Factor"), Double)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub WriteToXml(ByVal nodeParent As Xml.XmlElement)
        Dim xmlParameter As System.Xml.XmlElement
        xmlParameter = nodeParent.OwnerDocument.CreateElement("Parameter")

        xmlParameter.SetAttribute("DataName", DataName)
        xmlParameter.SetAttribute("FormatType", FormatType)
        xmlParameter.SetAttribute("Formula", Formula)

        ' When Symbols is Nothing, the Parameter element is written with no Symbol children.
        If Symbols IsNot Nothing Then
            Dim xmlSymbol As System.Xml.XmlElement
            For Each symbolObj As FormulaSymbol In Symbols
                xmlSymbol = nodeParent.OwnerDocument.CreateElement("Symbol")

                xmlSymbol.SetAttribute("Name", symbolObj.Name)
                xmlSymbol.SetAttribute("Description", symbolObj.Description)
                xmlSymbol.SetAttribute("Factor", symbolObj.Factor.ToString)

                xmlParameter.AppendChild(xmlSymbol)
            Next
        End If

        nodeParent.AppendChild(xmlParameter)
    End Sub

End Class
#End Region
End Namespace
