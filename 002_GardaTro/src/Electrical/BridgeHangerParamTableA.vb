' Loads, extends and saves a list of tray-width parameter rows under one XML element. ReadXmlNode
' builds one row per child element and stores a content hash in _originHash. AddRow appends a copy
' of the last row moved up 100 mm. WriteXmlNode sorts the rows and rewrites the element in the
' layout the row constructor reads.
Imports System.Xml
Imports GardaTro.AzData
Imports GardaTro.StrOperate

Namespace Electrical
	Class BridgeHangerParamTableA
        Inherits AzCalculateParamTable(Of BridgeHangerParamDataA)


        Public Sub New()

        End Sub
        Public Overrides Sub ReadXmlNode(nodeXml As XmlElement, ParamArray propertyName As String())
            Dim rootNode As XmlElement = nodeXml.FirstChild
            ' Only the first child is checked for the four attributes; an element with no children
            ' passes and loads nothing.
            If rootNode Is Nothing OrElse (rootNode.HasAttribute("SizeType") AndAlso rootNode.HasAttribute("StartSize") AndAlso rootNode.HasAttribute("EndSize") AndAlso rootNode.HasAttribute("Formula")) Then
                _parameterType = nodeXml.GetAttribute("参数类型")
                For Each child As XmlElement In nodeXml.ChildNodes
                    Rows.Add(New BridgeHangerParamDataA(child))
                Next
                _originHash = GetHashCodeByString()
            Else
                MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Sub

        Public Function AddRow() As Integer
            ' Needs at least one row. MemberwiseClone is shallow, so the copy shares its
            ' dicSymbolTip dictionary with the row it came from.
            Dim row As BridgeHangerParamDataA = CType(Rows.Last.Clone, BridgeHangerParamDataA)
            ' End before start: with a 100 to 200 band, moving start first to 200 fails its
            ' start-below-end check, whereas end to 300 and then start to 200 succeeds.
            row.EndSize = CType(row.EndSize + 100, UInt16)
            row.StartSize = CType(row.StartSize + 100, UInt16)
            Rows.Add(row)
            Return Rows.Count - 1
        End Function

        Public Overrides Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName As String()) As Boolean
            Try
                Rows.Sort()
                ' RemoveAll also drops the element's attributes, so the parameter type is set
                ' again after the rows.
                nodeXml.RemoveAll()
                Dim xmlDoc As XmlDocument = nodeXml.OwnerDocument
                Dim tempXmlElement As XmlElement
                For Each row As BridgeHangerParamDataA In Rows
                    tempXmlElement = xmlDoc.CreateElement(nodeName)
                    tempXmlElement.SetAttribute("SizeType", row.SizeType)
                    tempXmlElement.SetAttribute("StartSize", row.StartSize.ToString)
                    tempXmlElement.SetAttribute("EndSize", row.EndSize.ToString)
                    tempXmlElement.SetAttribute("Formula", row.Formula)
                    tempXmlElement.SetAttribute("HangerType", row.HangerType)
                    Dim tempChildXmlElement As XmlElement
                    For Each propName In row.dicSymbolTip
                        tempChildXmlElement = xmlDoc.CreateElement(propName.Key)
                        tempChildXmlElement.SetAttribute("PropertyName", propName.Value)
                        tempXmlElement.AppendChild(tempChildXmlElement)
                    Next
                    nodeXml.AppendChild(tempXmlElement)
                Next
                nodeXml.SetAttribute("参数类型", ParameterType)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Joins start, end, formula and hanger type per row, e.g. "100|200|A*2|H1;"; SizeType and
        ''' the symbol map do not affect the hash.
        ''' </summary>
        Protected Overrides Function GetHashCodeByString() As Integer
            Dim paraStr As String = ""
            For Each row As BridgeHangerParamDataA In Rows
                paraStr = paraStr & row.StartSize & "|" & row.EndSize & "|" & row.Formula & "|" & row.HangerType & ";"
            Next
            Return paraStr.GetHashCode()
        End Function
    End Class
End Namespace
