' Holds the conduit diameter table as a list of PipeDiameterDataA rows and finds the diameter that
' fits a material, wire area and wire count. Rows come in through InitByXmlNode, which reads the
' code name from a 规范名称 attribute, or through ReadXmlNode, which reads it from CodeName and
' matches the layout WriteXmlNode writes. Both readers append to _dataItems without clearing it.
' AddByMaterial extends a material's wire-count ranges and keeps the list sorted. GetPipeDiameter
' scans the rows in list order.
Imports System.Xml
Imports System.Xml.Serialization

Namespace AzData.CalcParameter
<XmlRoot("Parameter")>
Partial Public Class PipeDiameterModelA
    Inherits AzProjConfigModel

#Region "类成员变量"
    '类成员变量
    Private _dataItems As New List(Of PipeDiameterDataA)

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
            Return "配管管径"
        End Get
    End Property

    '指示数据列表的数据类型
    Protected Overrides ReadOnly Property DataType As System.Type
        Get
            Return GetType(PipeDiameterDataA)
        End Get
    End Property

    '指示数据格式的版本定义
    <XmlAttribute("参数类型")>
    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "A"
        End Get
    End Property

    '指示格式化为Xml文件中的Parameter对象的Xml子节点对象
    Public Overrides Function InitByXmlNode(nodeXml As Xml.XmlElement) As Boolean
        ' Any exception ends the read with False, and the rows added before it stay in the list.
        Try
            CodeName = nodeXml.GetAttribute("规范名称")

            Dim xmlChild As System.Xml.XmlElement
            For Each xmlChild In nodeXml.ChildNodes
                ' Each value goes through the row's setter, so a value that parses but is invalid
                ' shows a message box and leaves the default in place. A missing or non-numeric
                ' WiringArea or Value fails the String to Double conversion.
                Dim dataObj As New PipeDiameterDataA

                '指示配管使用的的材质信息
                dataObj.PipeMaterial = xmlChild.GetAttribute("Material")

                '指示配管允许穿线的最大总截面积，单位：mm2
                dataObj.WiringArea = xmlChild.GetAttribute("WiringArea")

                '指示配管允许的配线根数范围，示例：2～5
                dataObj.WiringCount = xmlChild.GetAttribute("WiringCount")

                '指示配管的管径（截面直径），单位：mm
                dataObj.PipeDiameter = xmlChild.GetAttribute("Value")

                _dataItems.Add(dataObj)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' 添加指定材质的数值
    ''' </summary>
    ''' <param name="pipeMaterial">材质名称</param>
    ''' <returns>创建的记录对象在集合中的索引</returns>
    Public Function AddByMaterial(pipeMaterial As String) As Integer
        '检测已有配线根数的最大值
        Dim maxWiringCount As Integer = _dataItems.Where(Function(dataObj) dataObj.PipeMaterial = pipeMaterial).Select(Function(dataObj) CInt(dataObj.EndWiringCount)).DefaultIfEmpty(0).Max()

        ' The argument is compared as given with stored materials, which are trimmed and
        ' upper-cased. With no matching row the maximum is 0, and the new row keeps the default
        ' 1～4 range.
        Dim newItem As New PipeDiameterDataA
        newItem.PipeMaterial = pipeMaterial
        If maxWiringCount > 0 Then
            ' For example, SC rows ending at 4 give a new row of 5～5. End is set before Start
            ' because Start rejects any value above the default end of 4. At a maximum of 255,
            ' parsing 256 fails and TryParse writes 0, which End rejects and Start accepts, so the
            ' row becomes 0～4.
            Dim nextWiringCount As Byte = 255
            Byte.TryParse((maxWiringCount + 1).ToString(), nextWiringCount)
            newItem.EndWiringCount = nextWiringCount
            newItem.StartWiringCount = nextWiringCount
        End If

        _dataItems.Add(newItem)
        ' Sorting before IndexOf makes the returned index the row's position after reordering.
        ' IndexOf finds the row by reference because the row class does not override Equals.
        _dataItems.Sort()

        Return _dataItems.IndexOf(newItem)
    End Function


    ''' <summary>
    ''' 按指定的负载面积和配线根数获取管径数值，未找到返回-1
    ''' </summary>
    ''' <param name="pipeMaterial">配管材质名称</param>
    ''' <param name="wiringArea">负载面积（单位：mm2）</param>
    ''' <param name="wiringCount">穿线根数（单位：根数）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPipeDiameter(pipeMaterial As String, wiringArea As Double, wiringCount As Byte) As Double
        For Each dataObj As PipeDiameterDataA In _dataItems
            ' A row matches when the count lies inside its inclusive range, its area is within 0.1
            ' of the given area and its material equals the given one as stored; the first match
            ' in list order wins. For example, "SC", 2.5 and 3 match a default row and return 15.
            If dataObj.StartWiringCount <= wiringCount AndAlso dataObj.EndWiringCount >= wiringCount AndAlso Math.Abs(dataObj.WiringArea - wiringArea) < 0.1 AndAlso dataObj.PipeMaterial = pipeMaterial Then
                Return dataObj.PipeDiameter
            End If
        Next

        Return -1
    End Function

    Public Overrides Sub Sort()
        _dataItems.Sort()
    End Sub

    '从Xml节点中获取数据
    Friend Overrides Sub ReadXmlNode(nodeXml As XmlElement)
        ' Unlike InitByXmlNode, no exception is caught here, so a bad value propagates to the
        ' caller after the earlier rows have been added.
        CodeName = nodeXml.GetAttribute("CodeName")
        Dim xmlChild As XmlElement

        For Each xmlChild In nodeXml.ChildNodes
            Dim dataObj As New PipeDiameterDataA

            dataObj.PipeMaterial = xmlChild.GetAttribute("Material")
            dataObj.WiringCount = xmlChild.GetAttribute("WiringCount")
            dataObj.WiringArea = xmlChild.GetAttribute("WiringArea")
            dataObj.PipeDiameter = xmlChild.GetAttribute("Value")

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

        Dim dataItem As PipeDiameterDataA
        Dim xmlChild As XmlElement
        For Each dataItem In _dataItems
            xmlChild = nodeParent.OwnerDocument.CreateElement("Diameter")

            xmlChild.SetAttribute("Material", dataItem.PipeMaterial)
            ' WiringCount is written in its "2～5" text form, which the setter parses back when the
            ' file is read.
            xmlChild.SetAttribute("WiringCount", dataItem.WiringCount)
            xmlChild.SetAttribute("WiringArea", dataItem.WiringArea.ToString)
            xmlChild.SetAttribute("Value", dataItem.PipeDiameter.ToString)

            xmlParameter.AppendChild(xmlChild)
        Next

        nodeParent.AppendChild(xmlParameter)
    End Sub

End Class
End Namespace
