' Keeps the pipe connection rows and converts them to and from XML. In that XML, each Material
' element (Name, KeyWord) holds ConnectType children with StartSize, EndSize and Value.
' ReadXmlNode first checks the first material and its first child for these attributes, and loads
' nothing if any is missing. It records each material's KeyWord in dicKeyWord, which WriteXmlNode
' reads back. Writing sorts the rows, clears the target node and rebuilds one Material element per
' distinct name.
Imports GardaTro.AzData
Imports System.Xml

Namespace Plumbing
''' <summary>
''' 管道安装工程量计算参数表格，管道连接方式数据
''' </summary>
''' <remarks></remarks>
Public Class PipeConnectTypeTable
    Inherits AzCalculateParamTable(Of PipeConnectTypeData)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Function AddRow(material As String) As Integer
        ' A new row covers the whole range above 0 and gets the constructor's default connection
        ' type.
        Dim Data As New PipeConnectTypeData(material, 0, "+∞")
        Rows.Add(Data)
        Return Me.Rows.Count - 1
    End Function
    ''' <summary>
    ''' 加载XML数据
    ''' </summary>
    ''' <param name="nodeXml">加载数据的根节点</param>
    ''' <remarks></remarks>
    Public Overrides Sub ReadXmlNode(nodeXml As XmlElement, ParamArray propertyName() As String)
        If nodeXml Is Nothing Then
            Return
        Else
            If nodeXml.ChildNodes.Count = 0 Then
                Return
            End If
        End If
        ' Only the first material and its first ConnectType are checked; later elements are read
        ' without these checks.
        Dim typeNode As XmlElement = nodeXml.FirstChild
        If Not typeNode.HasAttribute("Name") Then
            Return
        End If
        If typeNode.HasAttribute("KeyWord") = False Then
            Return
        End If
        Dim childTypeNode As XmlElement = typeNode.FirstChild
        If childTypeNode.HasAttribute("StartSize") = False Then
            Return
        End If
        If childTypeNode.HasAttribute("EndSize") = False Then
            Return
        End If
        If childTypeNode.HasAttribute("Value") = False Then
            Return
        End If
        Me._ParameterType = nodeXml.GetAttribute("参数类型")
        Dim materialName As String
        Dim data As PipeConnectTypeData
        For Each material As XmlElement In nodeXml.ChildNodes
            materialName = material.GetAttribute("Name")
            For Each connectTypeNode As XmlElement In material.ChildNodes
                ' StartSize text is converted implicitly to UShort when passed in, and the
                ' constructor stores start and end without range checks.
                data = New PipeConnectTypeData(materialName, _
                                    connectTypeNode.GetAttribute("StartSize"), _
                                    connectTypeNode.GetAttribute("EndSize"))
                ' Goes through the setter, so the value is uppercased. An empty Value shows a
                ' message box and leaves 螺纹连接 in place.
                data.ConnectType = connectTypeNode.GetAttribute("Value")
                Me.Rows.Add(data)
            Next
            ' Dictionary.Add throws if the same material Name appears twice in the data.
            dicKeyWord.Add(materialName, material.GetAttribute("KeyWord"))
        Next
        Me._originHash = Me.GetHashCodeByString
    End Sub
    ''' <summary>
    ''' Maps material name to KeyWord; it is filled only by ReadXmlNode and used by WriteXmlNode.
    ''' </summary>
    Dim dicKeyWord As New Dictionary(Of String, String)
    ''' <summary>
    ''' 将数据写入XML数据
    ''' </summary>
    ''' <param name="nodeXml">写入数据的根节点</param>
    ''' <remarks></remarks>
    Public Overrides Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
        ' Sorting first puts all rows of one material next to each other in ascending start size,
        ' and the ConnectType children are written in that order.
        Me.Rows.Sort()
        ' RemoveAll drops both the children and the attributes of nodeXml, which is why 参数类型 is
        ' set again right after.
        nodeXml.RemoveAll()
        Dim doc As XmlDocument = nodeXml.OwnerDocument
        nodeXml.SetAttribute("参数类型", Me.ParameterType)
        Dim typeNode As XmlElement = Nothing
        ' Maps each material name to the Material element already created in this call, so each
        ' name gets exactly one element.
        Dim dicMaterial As New Dictionary(Of String, XmlElement)
        Dim subNode As XmlElement
        For Each typeObj As PipeConnectTypeData In Me.Rows
            If dicMaterial.ContainsKey(typeObj.Material) Then
                typeNode = dicMaterial(typeObj.Material)
            Else
                typeNode = doc.CreateElement("Material")
                typeNode.SetAttribute("Name", typeObj.Material)
                ' KeyWord comes from the entries collected by ReadXmlNode. A material with no
                ' entry is written with an empty KeyWord.
                typeNode.SetAttribute("KeyWord", If(dicKeyWord.ContainsKey(typeObj.Material), dicKeyWord(typeObj.Material), ""))
                dicMaterial.Add(typeObj.Material, typeNode)
                nodeXml.AppendChild(typeNode)
            End If
            subNode = doc.CreateElement("ConnectType")
            subNode.SetAttribute("StartSize", typeObj.StartSize.ToString)
            subNode.SetAttribute("EndSize", typeObj.EndSize)
            subNode.SetAttribute("Value", typeObj.ConnectType)
            typeNode.AppendChild(subNode)
        Next
        Return True
    End Function
    Protected Overrides Function GetHashCodeByString() As Integer
        Me.Rows.Sort()
        Dim objStr As New System.Text.StringBuilder
        For Each Data As PipeConnectTypeData In Me.Rows
            objStr.Append(Data.Material).Append("|")
            objStr.Append(Data.StartSize.ToString).Append("|")
            objStr.Append(Data.EndSize).Append("|")
            objStr.Append(Data.ConnectType).Append(";")
        Next
        ' The material, range and connection type of every row, in sorted order, feed the hash.
        Return objStr.ToString.GetHashCode
    End Function
End Class
End Namespace
