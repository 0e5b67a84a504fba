' Keeps the conduit sizing rows in sorted order and moves them to and from XML. ReadXmlNode
' replaces the rows from the child elements, sorts them and records a content hash. AddRow
' proposes a new row beyond the current largest count and diameter. WriteXmlNode rewrites the
' element from the sorted rows.
Imports System.Xml
Imports GardaTro.AzData
Imports GardaTro.Electrical

Namespace Electrical

    Public Class ElecPipeDiameterTableA
        Inherits AzCalculateParamTable(Of ElecPipeDiameterDataA)

#Region "Constructors and Destructors"

        Public Sub New()
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Scans every row regardless of material, taking the largest count upper bound (starting
        ''' from 1) and the largest diameter (starting from 15). With "1～3"/16 and "4～6"/20 the new
        ''' row gets "7" and 25, and an empty table gives "2" and 20.
        ''' </summary>
        Public Function AddRow(pipeMaterial As String, wiringArea As Double) As Integer
            Dim intWiringCount As Integer
            Dim intMaxWiringCount As Integer = 1
            Dim dblPipeDiameter As Double = 15
            For Each row As ElecPipeDiameterDataA In Rows
                If IsNumeric(row.WiringCount) Then
                    intWiringCount = CInt(row.WiringCount)
                Else
                    intWiringCount = CInt(row.WiringCount.Split("～"c)(1))
                End If

                If intWiringCount > intMaxWiringCount Then intMaxWiringCount = intWiringCount
                If row.PipeDiameter > dblPipeDiameter Then dblPipeDiameter = row.PipeDiameter
            Next

            Dim dataRow As New ElecPipeDiameterDataA(pipeMaterial, (intMaxWiringCount + 1).ToString(), dblPipeDiameter + 5, wiringArea)
            Rows.Add(dataRow)
            Rows.Sort()
            ' Sorting may move the new row, so its index is looked up afterwards.
            Return Rows.IndexOf(dataRow)
        End Function

        Public Overrides Sub ReadXmlNode(nodeXml As XmlElement, ParamArray propertyName As String())
            Dim tempNode As XmlElement = nodeXml.FirstChild
            ' Only the first child is checked; an element without children clears the rows and
            ' loads none.
            If tempNode Is Nothing OrElse (tempNode.HasAttribute("Material") AndAlso tempNode.HasAttribute("WiringArea") AndAlso tempNode.HasAttribute("WiringCount") AndAlso tempNode.HasAttribute("Value")) Then
                Rows.Clear()
                _parameterType = nodeXml.GetAttribute("参数类型")
                For Each child As XmlElement In nodeXml.ChildNodes
                    Dim row As New ElecPipeDiameterDataA(child.GetAttribute("Material"), child.GetAttribute("WiringCount"), CDbl(child.GetAttribute("Value")), CDbl(child.GetAttribute("WiringArea")))
                    Rows.Add(row)
                Next
                Rows.Sort()
                _originHash = GetHashCodeByString()
            Else
                MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Sub
        Public Overrides Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName As String()) As Boolean
            ' RemoveAll also drops attributes, which is why the parameter type is written back
            ' after the rows.
            nodeXml.RemoveAll()
            Try
                Rows.Sort()
                nodeXml.RemoveAll()
                Dim xmlDoc As XmlDocument = nodeXml.OwnerDocument
                Dim tempXmlElement As XmlElement
                For Each row As ElecPipeDiameterDataA In Rows
                    ' Rows are written as Diameter elements whatever nodeName is, using the
                    ' attribute names ReadXmlNode expects.
                    tempXmlElement = xmlDoc.CreateElement("Diameter")
                    tempXmlElement.SetAttribute("Material", row.PipeMaterial)
                    tempXmlElement.SetAttribute("WiringArea", row.WiringArea.ToString)
                    tempXmlElement.SetAttribute("WiringCount", row.WiringCount.ToString)
                    tempXmlElement.SetAttribute("Value", row.PipeDiameter.ToString)
                    nodeXml.AppendChild(tempXmlElement)
                Next
                nodeXml.SetAttribute("参数类型", ParameterType)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Each row contributes text such as "PVC|16|1～3|2.5;".
        ''' </summary>
        Protected Overrides Function GetHashCodeByString() As Integer
            Dim paraStr As String = ""
            For Each row As ElecPipeDiameterDataA In Rows
                paraStr = paraStr & row.PipeMaterial & "|" & row.PipeDiameter & "|" & row.WiringCount & "|" & row.WiringArea & ";"
            Next
            Return paraStr.GetHashCode()
        End Function

#End Region

    End Class

End Namespace
