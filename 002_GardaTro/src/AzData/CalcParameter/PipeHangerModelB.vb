' Holds the pipe hanger factor table as a list of PipeHangerDataB rows keyed by diameter and looks
' up the factor for a given diameter. Rows are loaded by InitByXmlNode or ReadXmlNode. The two
' differ in reading the code name from 规范名称 or from CodeName, and in whether exceptions are
' caught. WriteXmlNode writes the Factor layout that ReadXmlNode reads. The readers and Add append
' without sorting, so the order changes only through Sort.
Imports System.Xml
Imports System.Xml.Serialization

Namespace AzData.CalcParameter
<XmlRoot("Parameter")>
Partial Public Class PipeHangerModelB
    Inherits AzProjConfigModel

#Region "类成员变量"
    '类成员变量
    Private _dataItems As New List(Of PipeHangerDataB)

#End Region
#Region "基类重载函数/属性"

    '指示数据列表的数据项集合
    Protected Overrides ReadOnly Property DataItems As System.Collections.IList
        Get
            Return _dataItems
        End Get
    End Property

    '指示数据列表的名称，例如：管道水力管径
    Public Overrides ReadOnly Property DataName As String
        Get
            Return "配管支架"
        End Get
    End Property

    '指示数据列表的数据类型
    Protected Overrides ReadOnly Property DataType As System.Type
        Get
            Return GetType(PipeHangerDataB)
        End Get
    End Property

    '指示数据参数的格式类型版本
    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "B"
        End Get
    End Property

    '指示格式化为Xml文件中的Parameter对象的Xml子节点对象
    Public Overrides Function InitByXmlNode(nodeXml As XmlElement) As Boolean
        Try
            CodeName = nodeXml.GetAttribute("规范名称")

            Dim xmlChild As XmlElement
            For Each xmlChild In nodeXml.ChildNodes
                ' A missing or non-numeric attribute fails the String to Double conversion and
                ' ends the read with False, and the rows already added are kept.
                Dim dataObj As New PipeHangerDataB

                '指示适用的配管管径信息，单位：mm
                dataObj.Diameter = xmlChild.GetAttribute("Diameter")
                '指示当前配管的支架系数
                dataObj.Factor = xmlChild.GetAttribute("Value")
                _dataItems.Add(dataObj)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' 添加一项新的设定，返回插入后的索引
    ''' </summary>
    Public Function Add() As Integer
        Dim newItem As New PipeHangerDataB

        ' For example, a largest diameter of 50 gives a new row of 55 with factor 0.149, and an
        ' empty list gives the default 15. The row is appended unsorted, so its index is Count -
        ' 1.
        If _dataItems.Count > 0 Then
            Dim maxSize As Double = _dataItems.Max(Function(dataObj) dataObj.Diameter)
            newItem.Diameter = maxSize + 5
        End If

        _dataItems.Add(newItem)

        Return _dataItems.Count - 1
    End Function

    ''' <summary>
    ''' 获取指定管径的管道支架系数，未找到返回0
    ''' </summary>
    ''' <param name="diameter">管径数值（单位：mm）</param>
    Public Function GetHangerFactor(diameter As Double) As Double
        For Each dataObj As PipeHangerDataB In _dataItems
            ' Matching is by nearness within 0.1, not by range: a row of 20 matches 20.05 but not
            ' 20.2, and the first such row in list order wins.
            If Math.Abs(dataObj.Diameter - diameter) < 0.1 Then
                Return dataObj.Factor
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' 按照规则重排数据对象
    ''' </summary>
    Public Overrides Sub Sort()
        _dataItems.Sort()
    End Sub

#Region "内部函数"

    '从Xml节点中获取数据
    Friend Overrides Sub ReadXmlNode(nodeXml As XmlElement)
        '读取物料编码
        CodeName = nodeXml.GetAttribute("CodeName")

        Dim dataObj As PipeHangerDataB
        Dim xmlChild As XmlElement
        For Each xmlChild In nodeXml.ChildNodes
            dataObj = New PipeHangerDataB

            ' No exception is caught here, so a bad attribute stops the loop and propagates after
            ' the earlier rows have been added.
            dataObj.Diameter = xmlChild.GetAttribute("Diameter")
            dataObj.Factor = xmlChild.GetAttribute("Value")

            _dataItems.Add(dataObj)
        Next
    End Sub

    '向指定的Xml文件节点中写入数据
    Friend Overrides Sub WriteXmlNode(nodeParent As XmlElement)
        Dim xmlParameter As System.Xml.XmlElement
        xmlParameter = nodeParent.OwnerDocument.CreateElement("Parameter")
        xmlParameter.SetAttribute("DataName", DataName)
        xmlParameter.SetAttribute("FormatType", FormatType)
        xmlParameter.SetAttribute("CodeName", CodeName)

        Dim dataObj As PipeHangerDataB
        Dim xmlChild As XmlElement
        For Each dataObj In _dataItems
            xmlChild = nodeParent.OwnerDocument.CreateElement("Factor")

            xmlChild.SetAttribute("Diameter", dataObj.Diameter.ToString)
            xmlChild.SetAttribute("Value", dataObj.Factor.ToString)

            xmlParameter.AppendChild(xmlChild)
        Next

        nodeParent.AppendChild(xmlParameter)
    End Sub

#End Region
End Class
End Namespace
