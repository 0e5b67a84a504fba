' Holds hanger conversion factors per pipe system, where each system carries a list of
' diameter/factor rows, and provides lookup, row addition and XML load and save. GetSystemData
' finds a system's entry by type, and both Add and GetHangerFactor start from it. InitByXmlNode
' reads a layout with the spec name in 规范名称, while ReadXmlNode reads the layout that WriteXmlNode
' writes. Both loaders append to the existing list rather than replacing it.
Imports System.Xml
Imports System.Xml.Serialization

Namespace AzData.CalcParameter

    <XmlRoot("Parameter")>
    Partial Public Class ConduitHangerModelB
        Inherits AzProjConfigModel
        ''' <summary>
        ''' GetSystemData returns the first entry for a system type, so a second entry for the same
        ''' system, for example from loading twice, is never used for lookups.
        ''' </summary>
        Private _dataItems As List(Of ConduitHangerSystemB)

        Public Sub New()
            Me._dataItems = New List(Of ConduitHangerSystemB)
        End Sub

        Protected Overrides ReadOnly Property DataItems As System.Collections.IList
            Get
                Return Me._dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName As String
            Get
                Return "管道支架"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType As System.Type
            Get
                Return GetType(ConduitHangerSystemB)
            End Get
        End Property

        ''' <summary>
        ''' Written as the FormatType attribute, so saved XML tells this layout apart from the C
        ''' layout, which shares the same DataName.
        ''' </summary>
        Public Overrides ReadOnly Property FormatType As String
            Get
                Return "B"
            End Get
        End Property

        ''' <summary>
        ''' Any failure, such as an unknown system Name or a non-numeric Diameter or Value, returns
        ''' False. Systems completed before the failure remain in the list.
        ''' </summary>
        Public Overrides Function InitByXmlNode(nodeXml As XmlElement) As Boolean
            Try
                Me.CodeName = nodeXml.GetAttribute("规范名称")
                For Each xmlSystem As XmlElement In nodeXml.ChildNodes
                    Dim systemdata As New ConduitHangerSystemB
                    ' Enum.Parse throws on an unknown system name, which aborts the load through
                    ' the Catch.
                    systemdata.SystemType = [Enum].Parse(GetType(AzEnum.AzSystemType), xmlSystem.GetAttribute("Name"))

                    For Each xmlFactor As XmlElement In xmlSystem.ChildNodes
                        Dim factorData As New ConduitHangerDataB
                        factorData.Diameter = xmlFactor.GetAttribute("Diameter")
                        factorData.Factor = xmlFactor.GetAttribute("Value")
                        systemdata.HangerFactorItem.Add(factorData)
                    Next

                    Me._dataItems.Add(systemdata)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Linear search that returns Nothing when the system has no entry; Add relies on this to
        ''' decide whether to create one.
        ''' </summary>
        Public Function GetSystemData(systemType As AzEnum.AzSystemType) As ConduitHangerSystemB
            For Each item As ConduitHangerSystemB In Me._dataItems
                If item.SystemType = systemType Then
                    Return item
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 在指定的管道系统中添加一个支架换算系数项
        ''' </summary>
        ''' <param name="systemType">管道系统类型</param>
        ''' <returns>添加项的索引号</returns>
        Public Function Add(systemType As AzEnum.AzSystemType) As Integer
            ' The new row keeps its constructor defaults unless the system already has rows.
            Dim factorItem As New ConduitHangerDataB
            Dim systemData As ConduitHangerSystemB = Me.GetSystemData(systemType)
            ' An unknown system gets a new entry on the spot, so Add never fails for a missing
            ' system.
            If systemData Is Nothing Then
                systemData = New ConduitHangerSystemB
                systemData.SystemType = systemType
                Me._dataItems.Add(systemData)
            ElseIf systemData.HangerFactorItem.Count > 0 Then
                ' The next diameter is the largest existing one plus 10: rows at 50 and 100 give
                ' 110, so a freshly added row sorts after the existing ones.
                Dim maxValue As Integer = systemData.HangerFactorItem.Max(Function(dataObj As ConduitHangerDataB) dataObj.Diameter)
                maxValue += 10
                ' The sum reaches the ByRef Diameter through UShort.TryParse, so a value beyond
                ' the UShort range fails the parse instead of throwing.
                UShort.TryParse(maxValue.ToString(), factorItem.Diameter)
            End If
            systemData.HangerFactorItem.Add(factorItem)
            ' The index refers to this system's HangerFactorItem list, not to the top-level list.
            Return systemData.HangerFactorItem.Count - 1
        End Function

        ''' <summary>
        ''' Returns 0 both when the system has no entry and when no row lies within 0.1 of the
        ''' diameter. For example, with rows at 50 and 65, a diameter of 65.05 returns the 65 row's
        ''' factor.
        ''' </summary>
        Public Function GetHangerFactor(systemType As AzEnum.AzSystemType, diameter As Double) As Double
            Dim systemData As ConduitHangerSystemB = Me.GetSystemData(systemType)
            If systemData Is Nothing Then
                Return 0
            End If

            For Each item As ConduitHangerDataB In systemData.HangerFactorItem
                If Math.Abs(item.Diameter - diameter) < 0.1 Then
                    Return item.Factor
                End If
            Next
            Return 0
        End Function

        ''' <summary>
        ''' Each system's rows are sorted first, then the system list, using the IComparable
        ''' implementations of those types.
        ''' </summary>
        Public Overrides Sub Sort()
            For Each item As ConduitHangerSystemB In Me._dataItems
                item.HangerFactorItem.Sort()
            Next
            Me._dataItems.Sort()
        End Sub

        ''' <summary>
        ''' Unknown system names fall back to the enum's zero value through TryParse instead of
        ''' throwing. With no Try here, a bad Diameter or Value still throws to the caller.
        ''' </summary>
        Friend Overrides Sub ReadXmlNode(nodeXml As XmlElement)
            Me.CodeName = nodeXml.GetAttribute("CodeName")
            For Each xmlSystem As XmlElement In nodeXml.ChildNodes
                Dim systemdata As New ConduitHangerSystemB
                [Enum].TryParse(Of AzEnum.AzSystemType)(xmlSystem.GetAttribute("Name"), systemdata.SystemType)

                For Each xmlFactor As XmlElement In xmlSystem.ChildNodes
                    Dim factorData As New ConduitHangerDataB
                    factorData.Diameter = xmlFactor.GetAttribute("Diameter")
                    factorData.Factor = xmlFactor.GetAttribute("Value")
                    systemdata.HangerFactorItem.Add(factorData)
                Next

                Me._dataItems.Add(systemdata)
            Next
        End Sub

        ''' <summary>
        ''' Mirrors ReadXmlNode: a Parameter element with DataName, FormatType and CodeName, then
        ''' System elements named by SystemType, each holding Factor children.
        ''' </summary>
        Friend Overrides Sub WriteXmlNode(nodeParent As XmlElement)
            Dim xmlparam As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            xmlparam.SetAttribute("DataName", Me.DataName)
            xmlparam.SetAttribute("FormatType", Me.FormatType)
            xmlparam.SetAttribute("CodeName", Me.CodeName)

            For Each valueSystem As ConduitHangerSystemB In Me._dataItems
                Dim xmlSystem As XmlElement = nodeParent.OwnerDocument.CreateElement("System")
                xmlSystem.SetAttribute("Name", valueSystem.SystemType.ToString)
                For Each valueFactor As ConduitHangerDataB In valueSystem.HangerFactorItem
                    Dim xmlFactor As XmlElement = nodeParent.OwnerDocument.CreateElement("Factor")
                    xmlFactor.SetAttribute("Diameter", valueFactor.Diameter.ToString)
                    xmlFactor.SetAttribute("Value", valueFactor.Factor.ToString)
                    xmlSystem.AppendChild(xmlFactor)
                Next
                xmlparam.AppendChild(xmlSystem)
            Next

            nodeParent.AppendChild(xmlparam)
        End Sub
    End Class

End Namespace
