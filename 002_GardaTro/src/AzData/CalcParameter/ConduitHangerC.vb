' Holds hanger conversion factors keyed by pipe material, pipe type, nominal diameter and
' insulation, loads and saves them as XML, and looks up a factor for a given pipe.
' ConduitHangerModelC owns a list of ConduitHangerItemC, one per material, and each of those owns
' a list of ConduitHangerDataC rows. GetHangerFactor walks this tree: it first filters materials
' by keyword, then filters rows by type, diameter and insulation. InitByXmlNode reads a layout
' where each material element is named after the material, while ReadXmlNode reads the
' Material/Factor layout that WriteXmlNode produces. Both loaders append to the existing list
' without clearing it, so loading twice duplicates entries.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization

Namespace AzData.CalcParameter

    <XmlRoot("Factor")>
    Public Class ConduitHangerDataC
        Implements IComparable(Of ConduitHangerDataC)
        Private _diameter As Double
        Private _factor As Double
        ''' <summary>
        ''' Nothing or empty means the row applies whether or not the pipe is insulated; IsMatch
        ''' treats it as a wildcard.
        ''' </summary>
        Private _IsInsulate As String
        Private _ConduitType As AzEnum.ConduitType

        ''' <summary>
        ''' The defaults give a usable new row: 50 mm, factor 1.913, type 横管 and no insulation
        ''' condition.
        ''' </summary>
        Public Sub New()
            Me._diameter = 50
            Me._factor = 1.913
            Me.ConduitType = AzEnum.ConduitType.横管
        End Sub

        <Description("适用当前管道支架换算系数的的管道管径值")>
        <DisplayName("公称直径(mm)")>
        <XmlAttribute("Diameter")>
        Public Property Diameter As Double
            Get
                Return Me._diameter
            End Get
            Set(value As Double)
                ' Zero or negative values are ignored silently, so the previous diameter (50 by
                ' default) is kept.
                If value > 0 Then
                    Me._diameter = value
                End If
            End Set
        End Property

        <Xml.Serialization.XmlAttribute("Insulation")>
        <DisplayName("是否保温")>
        <Description("指示是否保温，当值为Nothing时表示适用当前管道支架换算系数时不需要考虑是否保温")>
        Public Property IsInsulate As String
            Get
                Return Me._IsInsulate
            End Get
            Set(value As String)
                Me._IsInsulate = value
            End Set
        End Property

        <DisplayName("管道类型")>
        <Xml.Serialization.XmlAttribute("PipeType")>
        <Description("适用当前管道支架换算系数的管道类型")>
        Public Property ConduitType As AzEnum.ConduitType
            Get
                Return Me._ConduitType
            End Get
            Set(value As AzEnum.ConduitType)
                Me._ConduitType = value
            End Set
        End Property

        <Description("管道支架换算系数")>
        <DisplayName("系数")>
        <XmlAttribute("Value")>
        Public Property Factor As Double
            Get
                Return Me._factor
            End Get
            Set(value As Double)
                ' A rejected value keeps the old factor, so a stored Factor is always greater than
                ' zero; GetHangerFactor relies on this when it uses 0 to mean no match.
                If value > 0 Then
                    Me._factor = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' A row matches only if all three tests pass: the same pipe type, a diameter within
        ''' tolerance, and a compatible insulation flag.
        ''' </summary>
        Public Function IsMatch(conduitType As AzEnum.ConduitType, diameter As Double, isInsulate As String) As Boolean
            If Me.ConduitType <> conduitType Then
                Return False
            End If

            ' Diameters are Doubles, so the test uses a 0.1 mm tolerance instead of equality: a
            ' stored 50 matches 50.05 but not 50.1.
            If Math.Abs(Me._diameter - diameter) >= 0.1 Then
                Return False
            End If

            ' When the stored flag is non-empty, the caller's string must be equal exactly, so a
            ' caller passing Nothing matches only wildcard rows.
            If String.IsNullOrEmpty(Me.IsInsulate) OrElse Me.IsInsulate = isInsulate Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' This is private, but List.Sort still reaches it through IComparable(Of T). Rows are
        ''' ordered by diameter alone, so rows with the same diameter but a different type or
        ''' insulation have no defined relative order.
        ''' </summary>
        Private Function CompareTo(other As ConduitHangerDataC) As Integer Implements IComparable(Of ConduitHangerDataC).CompareTo
            Return Me._diameter.CompareTo(other._diameter)
        End Function
    End Class

    ''' <summary>
    ''' Groups the factor rows for one material; the Keyword, not the Material name, decides which
    ''' pipe materials use these rows.
    ''' </summary>
    <XmlRoot("Material")>
    Public Class ConduitHangerItemC
        Implements IComparable(Of ConduitHangerItemC)

        Private _conduitHangerItem As New List(Of ConduitHangerDataC)
        Private _Material As String
        Private _Keyword As String

        <DisplayName("材质")>
        <Description("适用当前连接方式的管道材质")>
        <XmlAttribute("Name")>
        Public Property Material As String
            Get
                Return _Material
            End Get
            Set(value As String)
                _Material = value
            End Set
        End Property

        <XmlAttribute("Keyword")>
        <DisplayName("关键字")>
        <Description("用于判断给定材质是否与当前限定材质是否相符的关键字")>
        Public Property Keyword As String
            Get
                Return _Keyword
            End Get
            Set(value As String)
                _Keyword = value
            End Set
        End Property

        Public Function IsMatch(material As String) As Boolean
            ' The matching rule lives in StrOperate.IsContain, applied to the caller's material
            ' text and this Keyword.
            Return StrOperate.IsContain(material, Me.Keyword)
        End Function

        ''' <summary>
        ''' Read-only, so XmlSerializer and both loaders fill this same list in place.
        ''' </summary>
        <XmlElement("Factor")>
        <Browsable(False)>
        Public ReadOnly Property ConduitHangerItem As List(Of ConduitHangerDataC)
            Get
                Return Me._conduitHangerItem
            End Get
        End Property

        ''' <summary>
        ''' Materials sort by their name, using String.CompareTo, which is culture-aware.
        ''' </summary>
        Private Function CompareTo(other As ConduitHangerItemC) As Integer Implements IComparable(Of ConduitHangerItemC).CompareTo
            Return Me.Material.CompareTo(other.Material)
        End Function
    End Class

    <XmlRoot("Parameter")>
    Partial Public Class ConduitHangerModelC
        Inherits AzProjConfigModel
        Private _dataItems As List(Of ConduitHangerItemC)

        Public Sub New()
            Me._dataItems = New List(Of ConduitHangerItemC)
        End Sub

        ''' <summary>
        ''' Returns the same list instance, untyped, so changes made through it are seen by
        ''' GetHangerFactor.
        ''' </summary>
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
                Return GetType(ConduitHangerItemC)
            End Get
        End Property

        ''' <summary>
        ''' Written as the FormatType attribute; DataName is identical in the B model, so in saved
        ''' XML only this value tells the two layouts apart.
        ''' </summary>
        Public Overrides ReadOnly Property FormatType As String
            Get
                Return "C"
            End Get
        End Property

        ''' <summary>
        ''' Returns the Factor of the first matching row in current list order. A material whose
        ''' keyword matches but holds no matching row does not end the search, and later materials
        ''' are still tried. Because the first match wins, calling Sort beforehand can change the
        ''' result when rows overlap.
        ''' </summary>
        Public Function GetHangerFactor(material As String, conduitType As AzEnum.ConduitType, diameter As Double, isInsulate As String) As Double
            For Each hanger As ConduitHangerItemC In Me._dataItems
                If Not hanger.IsMatch(material) Then
                    Continue For
                End If

                For Each item As ConduitHangerDataC In hanger.ConduitHangerItem
                    If item.IsMatch(conduitType, diameter, isInsulate) Then
                        Return item.Factor
                    End If
                Next
            Next
            ' 0 means no match was found, since every stored factor is positive.
            Return 0
        End Function

        ''' <summary>
        ''' Reads the spec name from attribute 规范名称 and uses each child element's tag as the
        ''' material name. Any exception returns False, but materials completed before the failure
        ''' stay in the list.
        ''' </summary>
        Public Overrides Function InitByXmlNode(nodeXml As XmlElement) As Boolean
            Try
                Me.CodeName = nodeXml.GetAttribute("规范名称")
                For Each xmlMaterial As XmlElement In nodeXml.ChildNodes
                    Dim material As New ConduitHangerItemC
                    material.Material = xmlMaterial.Name
                    material.Keyword = xmlMaterial.GetAttribute("Keyword")
                    For Each xmlFactor As XmlElement In xmlMaterial.ChildNodes
                        Dim factorData As New ConduitHangerDataC
                        Dim insulate As String = xmlFactor.GetAttribute("Insulation")
                        ' Relies on implicit String-to-Double conversion, so an empty or
                        ' non-numeric attribute throws and ends the load through the Catch.
                        factorData.Diameter = xmlFactor.GetAttribute("Diameter")
                        ' Left unset when absent, so the row keeps Nothing, which IsMatch treats
                        ' the same as an empty wildcard.
                        If Not String.IsNullOrEmpty(insulate) Then
                            factorData.IsInsulate = insulate
                        End If
                        ' Enum.Parse throws on an unknown type name, which aborts the whole load.
                        factorData.ConduitType = [Enum].Parse(GetType(AzEnum.ConduitType), xmlFactor.GetAttribute("PipeType"))
                        factorData.Factor = xmlFactor.GetAttribute("Value")
                        material.ConduitHangerItem.Add(factorData)
                    Next
                    Me._dataItems.Add(material)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Rows are sorted by diameter within each material before the materials are sorted by
        ''' name.
        ''' </summary>
        Public Overrides Sub Sort()
            For Each item As ConduitHangerItemC In Me._dataItems
                item.ConduitHangerItem.Sort()
            Next
            Me._dataItems.Sort()
        End Sub

        ''' <summary>
        ''' Reads the layout WriteXmlNode writes: CodeName, Material elements carrying Name and
        ''' Keyword, and Factor children. There is no Try here, so a bad Diameter or Value throws to
        ''' the caller.
        ''' </summary>
        Friend Overrides Sub ReadXmlNode(nodeXml As XmlElement)
            Me.CodeName = nodeXml.GetAttribute("CodeName")
            For Each xmlMaterial As XmlElement In nodeXml.ChildNodes
                Dim material As New ConduitHangerItemC
                material.Material = xmlMaterial.GetAttribute("Name")
                material.Keyword = xmlMaterial.GetAttribute("Keyword")
                For Each xmlFactor As XmlElement In xmlMaterial.ChildNodes
                    Dim factorData As New ConduitHangerDataC
                    factorData.Diameter = xmlFactor.GetAttribute("Diameter")
                    ' Assigned even when the attribute is empty; an empty string still acts as the
                    ' wildcard in IsMatch.
                    factorData.IsInsulate = xmlFactor.GetAttribute("Insulation")
                    ' TryParse does not throw: for an unknown name, the ByRef copy-back leaves
                    ' ConduitType at the enum's zero value.
                    [Enum].TryParse(Of AzEnum.ConduitType)(xmlFactor.GetAttribute("PipeType"), factorData.ConduitType)
                    factorData.Factor = xmlFactor.GetAttribute("Value")
                    material.ConduitHangerItem.Add(factorData)
                Next
                Me._dataItems.Add(material)
            Next
        End Sub

        ''' <summary>
        ''' Appends one Parameter element under nodeParent, with Material and Factor children using
        ''' the attribute names ReadXmlNode expects. Numbers go through Double.ToString, which
        ''' follows the current culture.
        ''' </summary>
        Friend Overrides Sub WriteXmlNode(nodeParent As XmlElement)
            Dim xmlparam As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            xmlparam.SetAttribute("DataName", Me.DataName)
            xmlparam.SetAttribute("FormatType", Me.FormatType)
            xmlparam.SetAttribute("CodeName", Me.CodeName)

            For Each valueMaterial As ConduitHangerItemC In Me._dataItems
                Dim xmlMaterial As XmlElement = nodeParent.OwnerDocument.CreateElement("Material")
                xmlMaterial.SetAttribute("Name", valueMaterial.Material)
                xmlMaterial.SetAttribute("Keyword", valueMaterial.Keyword)
                For Each valueFactor As ConduitHangerDataC In valueMaterial.ConduitHangerItem
                    Dim xmlFactor As XmlElement = nodeParent.OwnerDocument.CreateElement("Factor")
                    xmlFactor.SetAttribute("Diameter", valueFactor.Diameter.ToString)
                    xmlFactor.SetAttribute("Insulation", valueFactor.IsInsulate)
                    xmlFactor.SetAttribute("PipeType", valueFactor.ConduitType.ToString)
                    xmlFactor.SetAttribute("Value", valueFactor.Factor.ToString)
                    xmlMaterial.AppendChild(xmlFactor)
                Next
                xmlparam.AppendChild(xmlMaterial)
            Next

            nodeParent.AppendChild(xmlparam)
        End Sub
    End Class

End Namespace
