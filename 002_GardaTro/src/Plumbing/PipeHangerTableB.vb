' Keeps the pipe hanger factor rows and converts them to and from XML. In that XML, each System
' element, named by its Name attribute, holds Factor children with Diameter and Value. AddRow adds
' a new row for a system just past that system's largest diameter. ReadXmlNode loads every Factor
' as a row and records a hash of the sorted rows. WriteXmlNode rebuilds the node grouped by
' system, leaving out rows whose factor is not positive except in the system named 其它.
Imports GardaTro.AzData
Imports System.Xml
Imports System.Windows.Forms

Namespace Plumbing
''' <summary>
''' 管道安装工程量计算参数表格，托架与托座数据
''' </summary>
''' <remarks></remarks>
Public Class PipeHangerTableB
    Inherits AzCalculateParamTable(Of PipeHangerDataB)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Function AddRow(systemType As String) As Integer
        ' Uppercasing matches what the SysType setter stores, so the lookup below finds existing
        ' rows of the same system.
        systemType = UCase(systemType.Trim)
        Dim data As PipeHangerDataB
        Dim maxDiameter As Double
        ' If this system has no rows, maxDiameter stays 0 and the new row gets diameter 50. If it
        ' has rows at 100 and 150, the new one gets 200. The factor always starts at 0.
        If Rows.Any(Function(dataObj As PipeHangerDataB) dataObj.SysType = systemType) Then
            maxDiameter = Rows.Where(Function(dataObj As PipeHangerDataB) dataObj.SysType = systemType).Max(Function(dataObj As PipeHangerDataB) dataObj.Diameter)
        End If
        data = New PipeHangerDataB(systemType, maxDiameter + 50, 0)
        Rows.Add(data)
        Return Rows.Count - 1
    End Function
    ''' <summary>
    ''' 加载XML数据
    ''' </summary>
    ''' <param name="nodeXml">加载数据的根节点</param>
    ''' <remarks></remarks>
    Public Overrides Sub ReadXmlNode(nodeXml As XmlElement, ParamArray propertyName() As String)
        ' Only the first System element and its first Factor are checked for the expected
        ' attributes. A node with no children loads nothing.
        If nodeXml.FirstChild Is Nothing Then Return
        If Not CType(nodeXml.FirstChild, XmlElement).HasAttribute("Name") Then
            MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim factorNode As XmlElement = CType(nodeXml.FirstChild.FirstChild, XmlElement)
        If Not factorNode.HasAttribute("Diameter") OrElse Not factorNode.HasAttribute("Value") Then
            MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim systemName As String = Nothing
        For Each systemNode As XmlElement In nodeXml.ChildNodes
            systemName = systemNode.GetAttribute("Name")
            For Each factor As XmlElement In systemNode.ChildNodes
                ' CDbl parses the attribute text with the current culture, the same culture that
                ' ToString uses when writing.
                Rows.Add(New PipeHangerDataB(systemName, CDbl(factor.GetAttribute("Diameter")), CDbl(factor.GetAttribute("Value"))))
            Next
        Next
        ' Hashing sorts Rows, so after loading the rows are in system, diameter and factor order.
        Me._originHash = Me.GetHashCodeByString
        Me._ParameterType = nodeXml.GetAttribute("参数类型")
    End Sub
    ''' <summary>
    ''' 将数据写入XML数据
    ''' </summary>
    ''' <param name="nodeXml">写入数据的根节点</param>
    ''' <remarks></remarks>
    Public Overrides Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
        Try
            ' The lists are filled from Rows before the Sort below, so Factor elements within a
            ' system follow the order Rows had when the call started.
            Dim dicSystem As New Dictionary(Of String, List(Of PipeHangerDataB))
            For Each dataObj As PipeHangerDataB In Rows
                If Not dicSystem.ContainsKey(dataObj.SysType) Then
                    dicSystem.Add(dataObj.SysType, New List(Of PipeHangerDataB))
                End If
                dicSystem(dataObj.SysType).Add(dataObj)
            Next
            Rows.Sort()
            ' Clears both children and attributes, so 参数类型 is set again at the end.
            nodeXml.RemoveAll()
            Dim doc As XmlDocument = nodeXml.OwnerDocument
            Dim systemNode As XmlElement
            Dim factorNode As XmlElement
            For Each systemPair As KeyValuePair(Of String, List(Of PipeHangerDataB)) In dicSystem
                systemNode = doc.CreateElement("System")
                systemNode.SetAttribute("Name", systemPair.Key)
                For Each dataObj As PipeHangerDataB In systemPair.Value
                    ' For example, a row from AddRow with factor 0 under system 给水 is not saved,
                    ' while the same row under 其它 is saved with Value 0.
                    If dataObj.HangerFactor <= 0 AndAlso systemPair.Key <> "其它" Then
                        Continue For
                    End If
                    factorNode = doc.CreateElement("Factor")
                    factorNode.SetAttribute("Diameter", dataObj.Diameter.ToString)
                    factorNode.SetAttribute("Value", dataObj.HangerFactor.ToString)
                    systemNode.AppendChild(factorNode)
                Next
                nodeXml.AppendChild(systemNode)
            Next
            nodeXml.SetAttribute("参数类型", Me.ParameterType)
            Return True
        Catch ex As Exception
            ' Any exception returns False, and by then nodeXml may already have been cleared.
            Return False
        End Try
    End Function
    Protected Overrides Function GetHashCodeByString() As Integer
        Rows.Sort()
        Dim objStr As String = ""
        For Each dataObj As PipeHangerDataB In Rows
            ' The & operator converts the doubles to text with the current culture before hashing.
            objStr = objStr & dataObj.SysType & "|" & dataObj.Diameter & "|" & dataObj.HangerFactor & ";"
        Next
        Return objStr.GetHashCode
    End Function
End Class
End Namespace
