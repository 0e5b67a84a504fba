' Holds two calculation-parameter tables and the row type of one of them; each table loads from
' and saves to an XML element and hashes its contents. PipeHangerTableC keeps PipeHangerDataC rows
' plus a keyword for each material, and stores one element per material with Factor children.
' SprayPipeDiameterTableA maps a fire rating and a sprinkler-count range to a pipe diameter, and
' stores one element per rating. Reading fills Rows and then records GetHashCodeByString in
' _originHash and the 参数类型 attribute. Writing sorts Rows, clears the target element and rebuilds
' it.
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports GardaTro.Plumbing

Namespace Plumbing

    ''' <summary>
    ''' 计算参数表：水管支吊架比例系数
    ''' </summary>
    Public Class PipeHangerTableC
        Inherits GardaTro.AzData.AzCalculateParamTable(Of PipeHangerDataC)

        ''' <summary>
        ''' Maps each material name (the XML element name) to its KeyWord attribute. Every row's
        ''' Material must be a key here, because WriteXmlNode groups rows by indexing this map; a
        ''' missing key throws inside the Try, and the write then returns False.
        ''' </summary>
        Private dicKeyWord As New Dictionary(Of String, String)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Trims and upper-cases the material, then picks a diameter that is new for that material.
        ''' It registers the material in dicKeyWord with an empty keyword and returns the index of
        ''' the appended row.
        ''' </summary>
        Public Function AddRow(material As String) As Integer
            material = UCase(material.Trim())

            Dim diameter As Double

            ' The comparison uses the upper-cased name, so a row matches only if its stored
            ' Material equals that text exactly. Example: rows for "PPR" at 15 and 65 give a new
            ' diameter of 65 + 50 = 115. A material with no rows starts at 15.
            If Me.Rows.Any(Function(dataObj) dataObj.Material = material) Then
                diameter = Me.Rows.Where(Function(dataObj) dataObj.Material = material).Max(Function(dataObj) dataObj.Diameter)
                diameter += 50
            Else
                diameter = 15
            End If

            ' Registering the material is what makes WriteXmlNode create a group for it; without
            ' this the write would fail on the new row.
            If Not dicKeyWord.ContainsKey(material) Then
                dicKeyWord.Add(material, "")
            End If

            Dim newRow As New PipeHangerDataC(material, diameter)

            Me.Rows.Add(newRow)

            Return Me.Rows.Count - 1
        End Function

        ''' <summary>
        ''' Expects material elements that carry KeyWord, each holding Factor elements with
        ''' Diameter, Insulation, PipeType and Value. The schema check looks only at the first
        ''' material and its first Factor. Parsed rows are appended to whatever Rows already holds.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement, ParamArray propertyName() As String)

            ' An empty element is a valid empty table: the hash and the parameter type are still
            ' recorded, and no rows are added.
            If nodeXml.FirstChild Is Nothing Then
                Me._originHash = Me.GetHashCodeByString()
                Me._parameterType = nodeXml.GetAttribute("参数类型")
                Exit Sub
            End If

            If Not CType(nodeXml.FirstChild, System.Xml.XmlElement).HasAttribute("KeyWord") Then
                MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim factorNode As System.Xml.XmlElement = CType(nodeXml.FirstChild.FirstChild, System.Xml.XmlElement)

            If Not (factorNode.HasAttribute("Diameter") AndAlso factorNode.HasAttribute("Insulation") AndAlso
                    factorNode.HasAttribute("PipeType") AndAlso factorNode.HasAttribute("Value")) Then

                MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Element names must be unique, because Dictionary.Add rejects a repeated key. Each
            ' child element is turned into a row by the PipeHangerDataC constructor.
            For Each itemNode As System.Xml.XmlElement In nodeXml.ChildNodes
                dicKeyWord.Add(itemNode.Name, itemNode.GetAttribute("KeyWord"))

                For Each factorNode In itemNode.ChildNodes
                    Me.Rows.Add(New PipeHangerDataC(itemNode.Name, factorNode))
                Next
            Next

            ' The hash is taken only after all rows are loaded, so _originHash reflects the file's
            ' contents.
            Me._originHash = Me.GetHashCodeByString()

            Me._parameterType = nodeXml.GetAttribute("参数类型")
        End Sub

        Public Overrides Function WriteXmlNode(nodeXml As System.Xml.XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean

            Try
                Me.Rows.Sort()

                nodeXml.RemoveAll()

                Dim dicMatGroup As New Dictionary(Of String, List(Of PipeHangerDataC))

                ' Groups are created in dicKeyWord order before the rows are distributed. Material
                ' elements therefore follow that order, and each group can look up its keyword.
                For Each pair As KeyValuePair(Of String, String) In dicKeyWord
                    dicMatGroup.Add(pair.Key, New List(Of PipeHangerDataC))
                Next

                For Each dataObj As PipeHangerDataC In Me.Rows
                    dicMatGroup(dataObj.Material).Add(dataObj)
                Next

                Dim xmlDoc As System.Xml.XmlDocument = nodeXml.OwnerDocument

                For Each pair As KeyValuePair(Of String, List(Of PipeHangerDataC)) In dicMatGroup
                    Dim matNode As System.Xml.XmlElement = xmlDoc.CreateElement(pair.Key)

                    matNode.SetAttribute("KeyWord", dicKeyWord(pair.Key))

                    For Each dataObj As PipeHangerDataC In pair.Value
                        ' Rows whose factor is zero or negative are not written, so they are gone
                        ' after the next reload.
                        If dataObj.HangerFactor <= 0 Then
                            Continue For
                        End If

                        Dim factorNode As System.Xml.XmlElement = xmlDoc.CreateElement("Factor")

                        factorNode.SetAttribute("Diameter", dataObj.Diameter.ToString())

                        ' Insulation is written only when it is non-empty. A file saved this way
                        ' can lack the attribute on some Factor elements.
                        If dataObj.Insulation.Length > 0 Then
                            factorNode.SetAttribute("Insulation", dataObj.Insulation)
                        End If

                        factorNode.SetAttribute("PipeType", dataObj.PipeType)

                        factorNode.SetAttribute("Value", dataObj.HangerFactor.ToString())

                        matNode.AppendChild(factorNode)
                    Next

                    ' A material whose rows were all skipped gets no element, so its keyword is
                    ' not saved.
                    If matNode.ChildNodes.Count > 0 Then
                        nodeXml.AppendChild(matNode)
                    End If
                Next

                nodeXml.SetAttribute("参数类型", Me.ParameterType)

                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Sorting first gives the concatenation a fixed order, so the same set of rows yields the
        ''' same string whatever their insertion order; as a side effect, Rows stays sorted. Fields
        ''' are joined with "|" and rows are ended with ";".
        ''' </summary>
        Protected Overrides Function GetHashCodeByString() As Integer
            Me.Rows.Sort()

            Dim strBin As String = ""

            For Each dataObj As PipeHangerDataC In Me.Rows
                strBin += dataObj.Material & "|" & CStr(dataObj.Diameter) & "|" & dataObj.Insulation & "|" &
                    dataObj.PipeType & "|" & dataObj.HangerFactor & ";"

            Next

            Return strBin.GetHashCode()
        End Function

    End Class

    ''' <summary>
    ''' One spray-pipe sizing row: a fire rating, a sprinkler-count range from start to end, and the
    ''' diameter for that range. Rows sort by rating, then by start count.
    ''' </summary>
    Public Class SprayPipeDiameterDataA
        Implements IComparable(Of GardaTro.Plumbing.SprayPipeDiameterDataA)

        Private _fireRatio As String
        Private _endSprinklerCount As UShort
        Private _startSprinklerCount As UShort
        Private _sprayPipeDiameter As Double

#Region "DataGridView列属性"
        <System.ComponentModel.DisplayName("防火等级")>
        Public ReadOnly Property FireRatio As String
            Get
                Return _fireRatio
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the grid; users edit the range through CountRange instead. This setter does
        ''' no check against the end count.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.DisplayName("起始个数")>
        Friend Property StartSprinklerCount As UShort
            Get
                Return _startSprinklerCount
            End Get
            Set(value As UShort)
                _startSprinklerCount = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.DisplayName("终止个数")>
        Friend Property EndSprinklerCount As UShort
            Get
                Return _endSprinklerCount
            End Get
            Set(value As UShort)
                ' A value below the start count is rejected with a message, and the old end count
                ' is kept.
                If value >= _startSprinklerCount Then
                    _endSprinklerCount = value
                Else
                    MessageBox.Show("值输入不合法。", "提示")
                End If
            End Set
        End Property

        <System.ComponentModel.DisplayName("喷淋头个数")>
        Public Property CountRange As String
            Get
                ' Equal bounds display as a single number; otherwise start 3 and end 8 display as
                ' "3＜个数≤8".
                If _startSprinklerCount = _endSprinklerCount Then
                    Return _startSprinklerCount.ToString()
                End If

                Return _startSprinklerCount & "＜个数≤" & _endSprinklerCount
            End Get
            Set(value As String)

                ' Plain digits set both bounds, so "5" gives 5..5. Any other text must match
                ' AzRegex.ReValueRange, whose groups A and C become start and end. If A exceeds C
                ' a message is shown, and text that matches neither pattern changes nothing.
                ' Digits beyond the UShort range make CUShort throw.
                If Regex.IsMatch(value, "^\d+$") Then   '如果是单个数则赋相同值
                    _startSprinklerCount = CUShort(value)
                    _endSprinklerCount = CUShort(value)
                Else
                    Dim valMatch As System.Text.RegularExpressions.Match = AzRegex.ReValueRange.Match(value.Trim())

                    If valMatch.Success Then
                        If CUShort(valMatch.Groups("A").Value) > CUShort(valMatch.Groups("C").Value) Then
                            MessageBox.Show("终止值须大于等于起始值。", "提示")
                        Else
                            _startSprinklerCount = CUShort(valMatch.Groups("A").Value)
                            _endSprinklerCount = CUShort(valMatch.Groups("C").Value)
                        End If
                    End If
                End If

            End Set
        End Property

        <System.ComponentModel.DisplayName("管径(mm)")>
        Public Property SprayPipeDiameter As Double
            Get
                Return _sprayPipeDiameter
            End Get
            Set(value As Double)
                ' Zero or negative diameters are refused with a message, and the previous value
                ' stays.
                If value > 0 Then
                    _sprayPipeDiameter = value
                Else
                    MessageBox.Show("管径值必须大于0。", "提示")
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        ''' The constructor assigns the fields directly, so none of the property setter checks apply
        ''' here.
        ''' </summary>
        Public Sub New(startSprinklerCount As UShort, endSprinklerCount As UShort, sprayPipeDiameter As Double, fireRatio As String)
            Me._fireRatio = fireRatio
            Me._startSprinklerCount = startSprinklerCount
            Me._endSprinklerCount = endSprinklerCount
            Me._sprayPipeDiameter = sprayPipeDiameter
        End Sub

        ''' <summary>
        ''' Only the fire rating (a string comparison) and the start count take part. Two rows of
        ''' the same rating with the same start count compare equal even if their end counts or
        ''' diameters differ.
        ''' </summary>
        Private Function CompareTo(other As SprayPipeDiameterDataA) As Integer Implements IComparable(Of SprayPipeDiameterDataA).CompareTo
            Dim result As Integer = Me._fireRatio.CompareTo(other._fireRatio)

            If result = 0 Then
                Return Me._startSprinklerCount.CompareTo(other._startSprinklerCount)
            End If

            Return result
        End Function
    End Class

    ''' <summary>
    ''' 喷淋管：根据开式自动喷淋系统喷头的个数确定管径
    ''' </summary>
    Public Class SprayPipeDiameterTableA
        Inherits GardaTro.AzData.AzCalculateParamTable(Of SprayPipeDiameterDataA)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The row type defines no equality of its own, so Contains skips only an instance that is
        ''' already in this table.
        ''' </summary>
        Private Sub AddRow(newRow As SprayPipeDiameterDataA)
            If Not Rows.Contains(newRow) Then
                Rows.Add(newRow)
            End If
        End Sub

        ''' <summary>
        ''' 默认添加与参数表已有的数据矛盾最小的一组数据。
        ''' </summary>
        Public Function AddRow(fireRatio As String) As SprayPipeDiameterDataA
            ' Both maxima start at 0. If no row has this rating, the new row is 0..0 with diameter
            ' 0.
            Dim maxEndSprinklerCount As UInt16      '同一防火等级下，最大设计喷淋头个数
            Dim maxDiameter As Double       '同一防火等级下，最大喷淋管管径

            For Each dataObj As SprayPipeDiameterDataA In Rows
                If dataObj.FireRatio <> fireRatio Then
                    Continue For
                End If

                If maxEndSprinklerCount < dataObj.EndSprinklerCount Then
                    maxEndSprinklerCount = dataObj.EndSprinklerCount
                End If

                If maxDiameter < dataObj.SprayPipeDiameter Then
                    maxDiameter = dataObj.SprayPipeDiameter
                End If
            Next

            ' Example: rows 0..3 at 25 and 3..8 at 32 for one rating give a new row 8..8 at 32.
            ' The user then widens the range.
            Dim newRow As New SprayPipeDiameterDataA(maxEndSprinklerCount, maxEndSprinklerCount, maxDiameter, fireRatio)

            Rows.Add(newRow)

            Return newRow
        End Function

        ''' <summary>
        ''' Expects fire-rating elements, each holding data elements with StartCount, EndCount and
        ''' Value. A missing or non-numeric attribute makes the conversion throw. Any failure clears
        ''' all rows, including earlier ones, and leaves the hash and parameter type unset.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement, ParamArray propertyName() As String)
            Try
                For Each fireNode As System.Xml.XmlElement In nodeXml.ChildNodes    '防火等级层
                    For Each dataNode As System.Xml.XmlElement In fireNode.ChildNodes  '管段的管径及可接喷头个数
                        Me.Rows.Add(New SprayPipeDiameterDataA(CUShort(dataNode.GetAttribute("StartCount")),
                                                               CUShort(dataNode.GetAttribute("EndCount")),
                                                               CDbl(dataNode.GetAttribute("Value")),
                                                               fireNode.Name))
                    Next
                Next

                Me._originHash = Me.GetHashCodeByString()

                Me._parameterType = nodeXml.GetAttribute("参数类型")
            Catch ex As Exception
                Me.Rows.Clear()
                MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Builds a new table that holds the same row instances for one rating. The new table's
        ''' _originHash and _parameterType are not set.
        ''' </summary>
        Public Function FilerDataByFireRatio(fireRatio As String) As SprayPipeDiameterTableA
            Dim newTable As New SprayPipeDiameterTableA

            For Each dataObj As SprayPipeDiameterDataA In Rows
                If dataObj.FireRatio = fireRatio Then
                    newTable.AddRow(dataObj)
                End If
            Next

            Return newTable
        End Function

        ''' <summary>
        ''' Sorting puts each rating's rows in start-count order and fixes the order in which rating
        ''' elements are appended. The rating text becomes an element name, so it must be a valid
        ''' XML name, or CreateElement throws and the user gets the failure message.
        ''' </summary>
        Public Overrides Function WriteXmlNode(nodeXml As System.Xml.XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
            Try
                Me.Rows.Sort()

                nodeXml.RemoveAll()     '清除原XML数据

                Dim xmlDoc As System.Xml.XmlDocument = nodeXml.OwnerDocument
                Dim dicFireRatioNode As New Dictionary(Of String, System.Xml.XmlElement)

                For Each dataObj As SprayPipeDiameterDataA In Me.Rows
                    Dim dataNode As System.Xml.XmlElement = xmlDoc.CreateElement("Diameter")

                    dataNode.SetAttribute("StartCount", dataObj.StartSprinklerCount.ToString())
                    dataNode.SetAttribute("EndCount", dataObj.EndSprinklerCount.ToString())
                    dataNode.SetAttribute("Value", dataObj.SprayPipeDiameter.ToString())

                    ' Each rating element is created on the first row of that rating, then reused
                    ' for later rows through the dictionary.
                    If Not dicFireRatioNode.ContainsKey(dataObj.FireRatio) Then     '添加防火等级节点（通常有三个）
                        Dim fireRatioNode As System.Xml.XmlElement = xmlDoc.CreateElement(dataObj.FireRatio)        '创建防火等级节点
                        dicFireRatioNode.Add(dataObj.FireRatio, fireRatioNode)      '添加到字典表中并记录级别
                        nodeXml.AppendChild(fireRatioNode)       '添加到数据容器节点中
                    End If

                    dicFireRatioNode(dataObj.FireRatio).AppendChild(dataNode)     '添加数据到节点中
                Next

                nodeXml.SetAttribute("参数类型", Me.ParameterType)

                Return True
            Catch ex As Exception
                MessageBox.Show("保存喷淋管径计算参数失败。" & ex.Message, "提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Uses the same sort-then-concatenate scheme as the pipe hanger table, built over start,
        ''' end, diameter and rating.
        ''' </summary>
        Protected Overrides Function GetHashCodeByString() As Integer
            Me.Rows.Sort()

            Dim strBin As String = ""

            For Each dataObj As SprayPipeDiameterDataA In Me.Rows
                strBin += CStr(dataObj.StartSprinklerCount) & "|" & CStr(dataObj.EndSprinklerCount) & "|" & CStr(dataObj.SprayPipeDiameter) & "|" & dataObj.FireRatio & ";"
            Next

            Return strBin.GetHashCode()
        End Function

    End Class

End Namespace
