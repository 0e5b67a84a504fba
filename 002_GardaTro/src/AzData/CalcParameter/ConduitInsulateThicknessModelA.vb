' Holds pipe insulation thickness tables grouped by insulation system type, where each system owns
' a list of diameter intervals and each interval has a thickness, and looks up the thickness for a
' given system and diameter. Data comes in through InitByXmlNode, which takes the system type from
' each child element's name, or through ReadXmlNode, which takes it from a Name attribute.
' WriteXmlNode writes the System/Thickness layout that ReadXmlNode reads back. Both readers append
' to _dataItems without clearing it. Add and GetThickness find a system through GetSystemData,
' which returns the first system with a matching type.
Imports System.Xml
Imports GardaTro.AzEnum

Namespace AzData.CalcParameter
#Region "配管保温厚度-风格A"
<Xml.Serialization.XmlRoot("Parameter")>
Partial Public Class ConduitInsulateThicknessModelA
    Inherits AzProjConfigModel

    '类成员变量
    Private _dataItems As New List(Of ConduitInsulateSystemA)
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
            Return "管道保温厚度"
        End Get
    End Property

    '指示数据列表的数据类型
    Protected Overrides ReadOnly Property DataType As System.Type
        Get
            Return GetType(ConduitInsulateSystemA)
        End Get
    End Property

    '指示数据参数的格式类型版本
    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "A"
        End Get
    End Property

    '指示格式化为Xml文件中的Parameter对象的Xml子节点对象
    Public Overrides Function InitByXmlNode(nodeXml As System.Xml.XmlElement) As Boolean
        ' Any exception ends the read with False, but the systems appended before it stay in
        ' _dataItems.
        Try
            Dim xmlSystem As System.Xml.XmlElement
            For Each xmlSystem In nodeXml.ChildNodes

                Dim dataObj As New ConduitInsulateSystemA

                '保温系统类型
                [Enum].TryParse(Of AzSystemType)(xmlSystem.Name, dataObj.SystemType)

                Dim xmlThickness As System.Xml.XmlElement
                For Each xmlThickness In xmlSystem.ChildNodes
                    Dim itemObj As New ConduitInsulateThicknessDataA

                    itemObj.EndSize = xmlThickness.GetAttribute("EndSize")
                    itemObj.StartSize = xmlThickness.GetAttribute("StartSize")
                    itemObj.Thickness = xmlThickness.GetAttribute("Value")

                    dataObj.InsulateThicknessItem.Add(itemObj)
                Next

                _dataItems.Add(dataObj)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' 将指定保温系统类型的数据插入到列表最后一个位置，并返回插入的位置索引
    ''' </summary>
    Public Function Add(systemType As AzSystemType) As Integer
        Dim itemObj As New ConduitInsulateThicknessDataA
        Dim dataObj As ConduitInsulateSystemA = GetSystemData(systemType)
        ' A system type that is not yet present gets a new system, and its first item keeps the
        ' item's default sizes.
        If dataObj Is Nothing Then
            dataObj = New ConduitInsulateSystemA
            dataObj.SystemType = systemType
            _dataItems.Add(dataObj)
        ElseIf dataObj.InsulateThicknessItem.Count > 0 Then
            Dim maxSize As Integer = dataObj.InsulateThicknessItem.Max(Function(dataObj2) dataObj2.EndSize)
            Dim nextSize As Integer = maxSize + 10
            '默认追加一个+10mm的管径区间
            UShort.TryParse(nextSize.ToString(), itemObj.EndSize)
            itemObj.StartSize = maxSize
        End If

        dataObj.InsulateThicknessItem.Add(itemObj)

        ' The returned index is a position in that system's InsulateThicknessItem list, not in
        ' _dataItems.
        Return dataObj.InsulateThicknessItem.Count - 1
    End Function

    ''' <summary>
    ''' 查找指定保温系统类型的数据对象，未找到返回Nothing
    ''' </summary>
    Public Function GetSystemData(systemType As AzSystemType) As ConduitInsulateSystemA
        For Each dataObj As ConduitInsulateSystemA In _dataItems
            If dataObj.SystemType = systemType Then
                Return dataObj
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' 获取指定系统类型和管径下的保温厚度数据（单位：mm），未找到返回0
    ''' </summary>
    ''' <param name="systemType">保温系统类型</param>
    ''' <param name="diameter">管径（单位：mm）</param>
    ''' <returns></returns>
    Public Function GetThickness(systemType As AzSystemType, diameter As Double) As Double
        Dim systemObj As ConduitInsulateSystemA = GetSystemData(systemType)
        If systemObj Is Nothing Then Return 0

        For Each thicknessObj As ConduitInsulateThicknessDataA In systemObj.InsulateThicknessItem
            ' Each interval is open at StartSize and closed at EndSize, and the first matching
            ' item in list order wins. With items 0–15 and 15–25, a diameter of 15 gives the first
            ' thickness and 15.5 gives the second.
            If thicknessObj.StartSize < diameter AndAlso thicknessObj.EndSize >= diameter Then
                Return thicknessObj.Thickness
            End If
        Next

        ' Zero is also returned when the system exists but no interval covers the diameter.
        Return 0
    End Function

    Public Overrides Sub Sort()
        _dataItems.Sort()
    End Sub

#Region "内部函数"

    Friend Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement)
        ' Unlike InitByXmlNode, this reads the code name from a CodeName attribute and the system
        ' type from a Name attribute, which matches what WriteXmlNode writes; no exception is
        ' caught here.
        CodeName = nodeXml.GetAttribute("CodeName")
        Dim xmlSystem As System.Xml.XmlElement

        For Each xmlSystem In nodeXml.ChildNodes
            Dim dataObj As New ConduitInsulateSystemA

            '保温系统类型
            [Enum].TryParse(Of AzSystemType)(xmlSystem.GetAttribute("Name"), dataObj.SystemType)

            Dim xmlThickness As System.Xml.XmlElement
            For Each xmlThickness In xmlSystem.ChildNodes
                Dim itemObj As New ConduitInsulateThicknessDataA

                itemObj.EndSize = xmlThickness.GetAttribute("EndSize")
                itemObj.StartSize = xmlThickness.GetAttribute("StartSize")
                itemObj.Thickness = xmlThickness.GetAttribute("Value")

                dataObj.InsulateThicknessItem.Add(itemObj)
            Next

            _dataItems.Add(dataObj)
        Next
    End Sub

    Friend Overrides Sub WriteXmlNode(nodeParent As Xml.XmlElement)
        Dim xmlParameter As System.Xml.XmlElement
        ' Elements are created from nodeParent's owner document because a node from another
        ' document cannot be appended under nodeParent.
        xmlParameter = nodeParent.OwnerDocument.CreateElement("Parameter")
        xmlParameter.SetAttribute("DataName", DataName)
        xmlParameter.SetAttribute("FormatType", FormatType)
        xmlParameter.SetAttribute("CodeName", CodeName)

        Dim dataObj As ConduitInsulateSystemA
        Dim xmlSystem As System.Xml.XmlElement
        For Each dataObj In _dataItems
            xmlSystem = nodeParent.OwnerDocument.CreateElement("System")
            xmlSystem.SetAttribute("Name", dataObj.SystemType.ToString())

            Dim thicknessObj As ConduitInsulateThicknessDataA
            For Each thicknessObj In dataObj.InsulateThicknessItem
                Dim xmlThickness As System.Xml.XmlElement
                xmlThickness = nodeParent.OwnerDocument.CreateElement("Thickness")

                xmlThickness.SetAttribute("StartSize", thicknessObj.StartSize.ToString())
                xmlThickness.SetAttribute("EndSize", thicknessObj.EndSize.ToString())
                xmlThickness.SetAttribute("Value", thicknessObj.Thickness.ToString())

                xmlSystem.AppendChild(xmlThickness)
            Next

            xmlParameter.AppendChild(xmlSystem)
        Next

        nodeParent.AppendChild(xmlParameter)
    End Sub

#End Region


End Class
#End Region
End Namespace
