' Holds the format "B" air duct valve deduction parameters as a list of AirDuctValveDeductDataB
' items. Each item pairs a cross-section type and a valve type with a formula and its symbols.
' InitByXmlNode reads a nested layout in which element names carry the cross section, the valve
' type and the symbol names. WriteXmlNode and ReadXmlNode instead share a flat layout of Formula
' elements with Symbol children. List editing, data binding and IXmlSerializable support come from
' AzProjConfigModel through DataItems and DataType.
Imports System.Xml.Serialization
Imports GardaTro.AzEnum

Namespace AzData.CalcParameter
<XmlRoot("Parameter")> _
Public Class AirDuctValveDeductModelB : Inherits AzProjConfigModel
    Private _dataItems As New List(Of AirDuctValveDeductDataB)
    Protected Overrides ReadOnly Property DataItems As System.Collections.IList
        Get
            Return _dataItems
        End Get
    End Property
    Public Overrides ReadOnly Property DataName As String
        Get
            Return "风管阀门扣减"
        End Get
    End Property

    Protected Overrides ReadOnly Property DataType As System.Type
        Get
            Return GetType(AirDuctValveDeductDataB)
        End Get
    End Property
    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "B"
        End Get
    End Property

    Public Overrides Function InitByXmlNode(nodeXml As System.Xml.XmlElement) As Boolean
        Try
            CodeName = nodeXml.GetAttribute("规范名称")
            For Each xmlVT As Xml.XmlElement In nodeXml.ChildNodes
                ' Each child element name must be a member name of AirDuctCrossSectionType.
                ' Enum.Parse throws on any other name, the Catch then returns False, and items
                ' added before the failure stay in the list.
                Dim crossType As AzEnum.AirDuctCrossSectionType = [Enum].Parse(GetType(AzEnum.AirDuctCrossSectionType), xmlVT.Name)
                For Each formulaTemp As Xml.XmlElement In xmlVT.ChildNodes
                    Dim dataObj As New AirDuctValveDeductDataB
                    dataObj.CrossSection = crossType
                    ' In this layout the valve type and the symbol name are element names, and a
                    ' symbol's description comes from its "Name" attribute, unlike the
                    ' Name/Description attributes used by ReadXmlNode.
                    dataObj.ValveType = formulaTemp.Name
                    dataObj.Formula = formulaTemp.GetAttribute("Formula")
                    ' A formula element without children leaves Symbols as Nothing, which
                    ' WriteXmlNode checks for.
                    If formulaTemp.ChildNodes.Count > 0 Then
                        ReDim dataObj.Symbols(formulaTemp.ChildNodes.Count - 1)
                        For index As Integer = 0 To formulaTemp.ChildNodes.Count - 1
                            Dim xmlVariables As Xml.XmlElement = formulaTemp.ChildNodes.Item(index)
                            dataObj.Symbols(index) = New FormulaSymbol()
                            dataObj.Symbols(index).Name = xmlVariables.Name
                            dataObj.Symbols(index).Description = xmlVariables.GetAttribute("Name")
                            ' CDbl throws on a missing or non-numeric Factor, which also ends the
                            ' load with False.
                            dataObj.Symbols(index).Factor = CDbl(xmlVariables.GetAttribute("Factor"))
                        Next
                    End If
                    _dataItems.Add(dataObj)
                Next
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Sub Sort()
        ' Uses the default comparison of AirDuctValveDeductDataB; List.Sort throws
        ' InvalidOperationException if the item type provides none.
        _dataItems.Sort()
    End Sub

    Friend Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
        CodeName = nodeXml.GetAttribute("CodeName")

        For Each xmlVT As Xml.XmlElement In nodeXml.ChildNodes
            Dim dataObj As New AirDuctValveDeductDataB()
            dataObj.ValveType = xmlVT.GetAttribute("ValveType")
            dataObj.Formula = xmlVT.GetAttribute("Formula")
            ' TryParse leaves CrossSection at its default value when the attribute is missing or
            ' not a member name, so a bad value does not stop the read.
            [Enum].TryParse(xmlVT.GetAttribute("CrossSection"), dataObj.CrossSection)

            If xmlVT.ChildNodes.Count > 0 Then
                Dim index As Integer = 0
                ReDim dataObj.Symbols(xmlVT.ChildNodes.Count - 1)
                ' Symbols are stored in document order, matching the order WriteXmlNode wrote
                ' them.
                For Each xmlVariables As Xml.XmlElement In xmlVT.ChildNodes
                    Dim simbol As New FormulaSymbol()
                    simbol.Name = xmlVariables.GetAttribute("Name")
                    simbol.Description = xmlVariables.GetAttribute("Description")
                    simbol.Factor = xmlVariables.GetAttribute("Factor")
                    dataObj.Symbols(index) = simbol
                    index += 1
                Next
            End If
            _dataItems.Add(dataObj)
        Next
    End Sub

    Friend Overrides Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
        Dim nodeThis As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
        nodeThis.SetAttribute("DataName", Me.DataName)
        nodeThis.SetAttribute("FormatType", Me.FormatType)
        nodeThis.SetAttribute("CodeName", Me.CodeName)

        For Each item As AirDuctValveDeductDataB In Me._dataItems
            Dim elementVT As Xml.XmlElement = nodeThis.OwnerDocument.CreateElement("Formula")
            elementVT.SetAttribute("CrossSection", item.CrossSection.ToString)
            elementVT.SetAttribute("ValveType", item.ValveType)
            elementVT.SetAttribute("Formula", item.Formula)

            ' Items without symbols get no Symbol children, and ReadXmlNode then leaves their
            ' Symbols as Nothing, so a write/read round trip keeps that state.
            If Not item.Symbols Is Nothing Then
                For Each simbol As FormulaSymbol In item.Symbols
                    Dim varItem As Xml.XmlElement = nodeThis.OwnerDocument.CreateElement("Symbol")
                    varItem.SetAttribute("Name", simbol.Name)
                    varItem.SetAttribute("Description", simbol.Description)
                    varItem.SetAttribute("Factor", simbol.Factor.ToString)
                    elementVT.AppendChild(varItem)
                Next
            End If
            nodeThis.AppendChild(elementVT)
        Next
        nodeParent.AppendChild(nodeThis)
    End Sub
End Class
End Namespace
