' Holds the editable air-duct wall-thickness tables, keyed by duct size ranges, and converts each
' table between in-memory rows and XML child elements named Size. Every table class inherits from
' AzCalculateParamTable. Its ReadXmlNode fills Rows from a node's children, records a string-based
' hash of the sorted rows, and reads the node's KeyWord and 参数类型 attributes. WriteXmlNode sets
' those attributes back and appends Size elements carrying StartSize, EndSize, Category and Value,
' plus CrossSection in all tables but B1. Tables A1, A3 and A4 merge elements sharing a size range
' into one row, routing each Value by its CrossSection and Category text. A2 and B1 map each
' element to one row through caller-supplied attribute names.
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Namespace HVAC
    ''' <summary>
    ''' One editable row: a size range from _startSize (exclusive) to _endSize (inclusive), as
    ''' SizeRange displays it, plus two thickness texts, one for the 微压、低压、中压 column and one for 高压.
    ''' Rows order by start size alone through CompareTo.
    ''' </summary>
    <Serializable()> Public Class AirDuctThicknessDataB2
        Implements IComparable(Of AirDuctThicknessDataB2)

        ''' <summary>
        ''' Kept as text so it can hold "+∞" as well as whole numbers; the EndSize setter admits
        ''' only those two forms.
        ''' </summary>
        Dim _endSize As String
        Dim _startSize As UShort

        ''' <summary>
        ''' An empty string means no value for that pressure class; the setters store either "" or a
        ''' positive numeric text.
        ''' </summary>
        Dim _highPressure As String = ""
        Dim _unHighPressure As String = ""

        ''' <summary>
        ''' A default row spans the whole range, so SizeRange reads "0＜D(b)≤+∞".
        ''' </summary>
        Sub New()
            _startSize = 0
            _endSize = "+∞"
        End Sub
        ''' <summary>
        ''' Assigns the fields directly, bypassing every setter check, so callers must pass text
        ''' that is already valid.
        ''' </summary>
        Sub New(ByVal startSize As UShort, ByVal endSize As String, ByVal unHighPressure As String, ByVal highPressure As String)
            _startSize = startSize
            _endSize = endSize
            _unHighPressure = unHighPressure
            _highPressure = highPressure
        End Sub

        ''' <summary>
        ''' Browsable(False) hides startSize and EndSize from a property grid; users edit the range
        ''' through the combined SizeRange property instead.
        ''' </summary>
        <ComponentModel.Browsable(False)>
        <ComponentModel.DisplayName("起始尺寸(mm)")>
        Friend Property startSize() As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                _startSize = value
            End Set
        End Property
        <ComponentModel.Browsable(False)>
        <ComponentModel.DisplayName("终止尺寸(mm)")>
        Friend Property EndSize() As String
            Get
                Return _endSize
            End Get
            Set(ByVal value As String)
                ' Trimming first means " 800 " is tested and stored as "800".
                value = value.Trim
                ' The pattern admits positive integers without a leading zero: "800" passes, while
                ' "0", "0800" and "12.5" fail. "+∞" is the only non-numeric text allowed. Rejected
                ' input shows a message and leaves the previous value in place. No comparison with
                ' the start size is made here.
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse value = "+∞" Then
                    _endSize = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        <ComponentModel.DisplayName("风管直径D或长边尺寸b(mm)")>
        Public Property SizeRange() As String
            Get
                ' Builds the display text from both fields, e.g. start 500 and end "1000" give
                ' "500＜D(b)≤1000".
                Return _startSize & "＜D(b)≤" & _endSize
            End Get
            Set(ByVal value As String)
                ' Parses the text with AzRegex.ReValueRange and reads its named groups A (start)
                ' and C (end). Text that does not match is ignored silently, and both fields stay
                ' unchanged.
                Dim m As System.Text.RegularExpressions.Match = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    ' Only a numeric end is checked against the start. With A = "500" and C =
                    ' "400", 500 ≥ 400 shows the message and nothing is stored. With C = "+∞",
                    ' IsNumeric is False, so the check is skipped and the range is accepted.
                    ' CUShort throws if A is not a valid UShort.
                    If IsNumeric(m.Groups("C").Value) AndAlso CUShort(m.Groups("A").Value) >= CInt(m.Groups("C").Value) Then
                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        ' The group text is converted implicitly to UShort. The end text is stored
                        ' directly, without the pattern check that the EndSize setter applies.
                        _startSize = m.Groups("A").Value
                        _endSize = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        <ComponentModel.DisplayName("微压、低压、中压")>
        Public Property UnHighPressure() As String
            Get
                Return _unHighPressure
            End Get
            Set(ByVal value As String)
                value = value.Trim
                ' Empty or blank input clears the value instead of being rejected.
                If value.Length = 0 Then
                    _unHighPressure = ""
                ElseIf IsNumeric(value) AndAlso CDbl(value) > 0.0 Then
                    _unHighPressure = value
                Else
                    MessageBox.Show("风管厚度值输入不合法。", "提示")
                End If
            End Set
        End Property
        <ComponentModel.DisplayName("高压")>
        Public Property HighPressure() As String
            Get
                Return _highPressure
            End Get
            Set(ByVal value As String)
                value = value.Trim
                If value.Length = 0 Then
                    _highPressure = ""
                ElseIf IsNumeric(value) AndAlso CDbl(value) > 0 Then
                    _highPressure = value
                Else
                    MessageBox.Show("风管厚度值输入不合法。", "提示")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Although Private, this method is reached through IComparable(Of T), which a default sort
        ''' uses. Only start sizes are compared, so two rows with the same start compare as equal
        ''' whatever their end or thickness values.
        ''' </summary>
        Private Function CompareTo(ByVal other As AirDuctThicknessDataB2) As Integer Implements IComparable(Of AirDuctThicknessDataB2).CompareTo
            Return _startSize.CompareTo(other._startSize)
        End Function
    End Class


    ''' <summary>
    ''' Thickness table whose rows each hold, for one size range, a circular value, a rectangular
    ''' medium/low value, a rectangular high value and a dust value.
    ''' </summary>
    Friend Class AirDuctThicknessTableA1
        Inherits AzCalculateParamTable(Of AirDuctThicknessDataA1)

        Dim _materialKeyWord As String

        Public ReadOnly Property MaterialKeyWord() As String
            Get
                Return _materialKeyWord
            End Get
        End Property
        ''' <summary>
        ''' Appends an empty row and returns its index, which is always the last position in Rows.
        ''' </summary>
        Public Function AddRow() As Integer
            Rows.Add(New AirDuctThicknessDataA1())
            Return Rows.Count - 1
        End Function
        ''' <summary>
        ''' Merges all Size children into rows by size range. propertyName is not read here; the
        ''' attribute names are fixed. Rows is not cleared beforehand, so loaded rows follow any
        ''' rows already present.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName As String())
            Dim tempSizeName As String = ""
            Dim tempData As AirDuctThicknessDataA1 = Nothing
            ' Maps the "StartSize,EndSize" attribute text to its row, so several elements
            ' describing one range fill a single row. For example, two elements with StartSize 320
            ' and EndSize 450 share the key "320,450": one sets CircleValue and the other
            ' RecHightPressure on the same row.
            Dim hashTable As New Generic.Dictionary(Of String, AirDuctThicknessDataA1)
            Dim egn As System.Collections.IEnumerator

            Dim tempC As Xml.XmlElement

            Try
                _materialKeyWord = nodeXml.GetAttribute("KeyWord")

                egn = nodeXml.ChildNodes.GetEnumerator
                While egn.MoveNext
                    tempC = egn.Current

                    ' The key is built from the raw attribute text, so only identical texts merge.
                    tempSizeName = tempC.GetAttribute("StartSize") & "," & tempC.GetAttribute("EndSize")
                    If hashTable.ContainsKey(tempSizeName) Then
                        tempData = hashTable(tempSizeName)
                    Else
                        tempData = New AirDuctThicknessDataA1
                        ' Only the first element of a range sets start and end. A missing or
                        ' non-numeric StartSize makes CUShort throw, which jumps to the Catch
                        ' block.
                        tempData.startSize = CUShort(tempC.GetAttribute("StartSize"))
                        tempData.EndSize = tempC.GetAttribute("EndSize")
                        Rows.Add(tempData)
                        hashTable.Add(tempSizeName, tempData)
                    End If

                    ' CrossSection is tested before Category. Any element marked 圆形 becomes
                    ' CircleValue, whatever its Category. Dust elements written as "矩形、圆形" are not
                    ' equal to "圆形", so they reach the Category switch.
                    If tempC.GetAttribute("CrossSection") = "圆形" Then
                        tempData.CircleValue = tempC.GetAttribute("Value")
                    Else
                        Select Case tempC.GetAttribute("Category")
                            Case "除尘"
                                tempData.DustValue = tempC.GetAttribute("Value")
                            Case "高压"
                                tempData.RecHightPressure = tempC.GetAttribute("Value")
                            ' Any category other than the two exact labels lands here, including
                            ' the "中压、低压" text that WriteXmlNode produces.
                            Case Else
                                tempData.RecMiddleOrLowerPressure = tempC.GetAttribute("Value")
                        End Select
                    End If

                End While

                ' 原始数据Hash值比较用
                _originHash = GetHashCodeByString()
                _parameterType = nodeXml.GetAttribute("参数类型")
            Catch ex As Exception
                ' On any failure all rows are emptied, including rows present before the call, and
                ' _originHash and _parameterType are left as they were.
                Rows.Clear()
                MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。")
            End Try

        End Sub
        ''' <summary>
        ''' Writes one Size element for each non-empty field, so a row yields up to four elements
        ''' and an empty field writes nothing. The labels chosen below route each element back to
        ''' the same field when ReadXmlNode reads it. New elements are appended after any children
        ''' nodeXml already has.
        ''' </summary>
        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String, ParamArray propertyName As String()) As Boolean
            Dim xDoc As Xml.XmlDocument = nodeXml.OwnerDocument

            Dim tempC As Xml.XmlElement ' 圆值
            Dim tempR_m As Xml.XmlElement ' 中低值
            Dim tempR_h As Xml.XmlElement ' 高值
            Dim tempR_d As Xml.XmlElement ' 除尘值

            Call nodeXml.SetAttribute("KeyWord", _materialKeyWord)

            For Each de As AirDuctThicknessDataA1 In Rows

                ' The .Length checks need each field to be a string object rather than Nothing.
                If de.CircleValue.Length > 0 Then
                    tempC = xDoc.CreateElement("Size")

                    tempC.SetAttribute("StartSize", de.startSize.ToString)
                    tempC.SetAttribute("EndSize", de.EndSize)
                    tempC.SetAttribute("CrossSection", "圆形")
                    ' The Category text is informational here; on reading, the 圆形 CrossSection
                    ' alone routes this element back to CircleValue.
                    tempC.SetAttribute("Category", "高压、中压、低压、除尘")
                    tempC.SetAttribute("Value", de.CircleValue)
                    nodeXml.AppendChild(tempC)
                End If

                If de.RecMiddleOrLowerPressure.Length > 0 Then
                    tempR_m = xDoc.CreateElement("Size")
                    tempR_m.SetAttribute("StartSize", de.startSize.ToString)
                    tempR_m.SetAttribute("EndSize", de.EndSize)
                    tempR_m.SetAttribute("CrossSection", "矩形")
                    tempR_m.SetAttribute("Category", "中压、低压")
                    tempR_m.SetAttribute("Value", de.RecMiddleOrLowerPressure)
                    nodeXml.AppendChild(tempR_m)
                End If

                If de.RecHightPressure.Length > 0 Then
                    tempR_h = xDoc.CreateElement("Size")
                    tempR_h.SetAttribute("StartSize", de.startSize.ToString)
                    tempR_h.SetAttribute("EndSize", de.EndSize)
                    tempR_h.SetAttribute("CrossSection", "矩形")
                    tempR_h.SetAttribute("Category", "高压")
                    tempR_h.SetAttribute("Value", de.RecHightPressure)
                    nodeXml.AppendChild(tempR_h)
                End If

                If de.DustValue.Length > 0 Then
                    tempR_d = xDoc.CreateElement("Size")
                    tempR_d.SetAttribute("StartSize", de.startSize.ToString)
                    tempR_d.SetAttribute("EndSize", de.EndSize)
                    tempR_d.SetAttribute("CrossSection", "矩形、圆形")
                    tempR_d.SetAttribute("Category", "除尘")
                    tempR_d.SetAttribute("Value", de.DustValue)
                    nodeXml.AppendChild(tempR_d)
                End If
            Next

            ' Written last, after all children, and taken from the inherited ParameterType.
            nodeXml.SetAttribute("参数类型", ParameterType)

            Return True
        End Function
        ''' <summary>
        ''' Sorts Rows in place, which reorders the table itself as a side effect. It then joins
        ''' each row's SizeRange and four values with "|" and ends each row with ";", and hashes
        ''' that string. Any edit to a range or a value therefore changes the string being hashed.
        ''' </summary>
        Protected Overloads Overrides Function GetHashCodeByString() As Integer
            Dim origin As String = ""

            Rows.Sort()
            For Each dr As AirDuctThicknessDataA1 In Rows
                origin &= dr.SizeRange & "|" & dr.CircleValue & "|" & dr.RecMiddleOrLowerPressure & "|" & dr.RecHightPressure & "|" & dr.DustValue & ";"
            Next

            Return origin.GetHashCode
        End Function
    End Class

    ''' <summary>
    ''' Thickness table holding one row per Size element, each with its own cross section, category
    ''' and numeric thickness.
    ''' </summary>
    Class AirDuctThicknessTableA2
        Inherits AzCalculateParamTable(Of AirDuctThicknessDataA2)

        Dim _materialKeyWord As String

        Public ReadOnly Property MaterialKeyWord() As String
            Get
                Return _materialKeyWord
            End Get
        End Property
        ''' <summary>
        ''' Sets the cross section before the row is added, then returns its index at the end of
        ''' Rows.
        ''' </summary>
        Public Function AddRow(crossSection As AirDuctCrossSectionType) As Integer
            Dim r As AirDuctThicknessDataA2 = New AirDuctThicknessDataA2()
            r.CrossSection = crossSection
            Rows.Add(r)
            Return Rows.Count - 1
        End Function
        ''' <summary>
        ''' propertyName must list at least five attribute names. Index 0 is parsed with CUShort,
        ''' indexes 1 to 3 are read as text, and index 4 is parsed with CDbl. There is no Try here,
        ''' so a bad number throws to the caller, with the rows read so far already in Rows.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName() As String)
            _materialKeyWord = nodeXml.GetAttribute("KeyWord")

            Dim eC As Xml.XmlElement
            Dim egn As System.Collections.IEnumerator

            egn = nodeXml.ChildNodes.GetEnumerator
            While egn.MoveNext
                eC = egn.Current

                ' Values go to the constructor by position. WriteXmlNode uses the fixed names
                ' StartSize, EndSize, CrossSection, Category and Value, so reading saved data back
                ' needs propertyName to name those attributes.
                Rows.Add(New AirDuctThicknessDataA2(
                         CUShort(eC.GetAttribute(propertyName(0))),
                         eC.GetAttribute(propertyName(1)),
                         eC.GetAttribute(propertyName(2)),
                         eC.GetAttribute(propertyName(3)),
                         CDbl(eC.GetAttribute(propertyName(4)))
                     ))
            End While

            ' 原始数据Hash值比较用
            _originHash = GetHashCodeByString()
            _parameterType = nodeXml.GetAttribute("参数类型")
        End Sub
        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
            Try
                Dim xDoc As Xml.XmlDocument = nodeXml.OwnerDocument
                Call nodeXml.SetAttribute("KeyWord", _materialKeyWord)

                For Each de As AirDuctThicknessDataA2 In Rows
                    ' Rows with zero or negative thickness are skipped, so they do not survive a
                    ' save and reload.
                    If de.Thickness <= 0 Then
                        Continue For
                    End If

                    Dim tC As Xml.XmlElement = xDoc.CreateElement("Size")
                    tC.SetAttribute("StartSize", de.startSize.ToString)
                    tC.SetAttribute("EndSize", de.EndSize)
                    ' The cross section is written as the enum member's name.
                    tC.SetAttribute("CrossSection", de.CrossSection.ToString)
                    tC.SetAttribute("Category", de.Categroy)
                    tC.SetAttribute("Value", de.Thickness.ToString)
                    nodeXml.AppendChild(tC)
                Next

                nodeXml.SetAttribute("参数类型", ParameterType)

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Sorts Rows in place, then hashes each row's start, end, cross section, category and
        ''' thickness, joined by "|" and ended with ";".
        ''' </summary>
        Protected Overloads Overrides Function GetHashCodeByString() As Integer
            Dim origin As String = ""
            Rows.Sort()
            For Each dr As AirDuctThicknessDataA2 In Rows
                origin &= dr.startSize & "|" & dr.EndSize & "|" & dr.CrossSection.ToString & "|" & dr.Categroy & "|" & dr.Thickness & ";"
            Next

            Return origin.GetHashCode
        End Function
    End Class

    ''' <summary>
    ''' Thickness table whose rows each hold, for one size range, a low-pressure value, circular and
    ''' rectangular medium values, a high value and a dust value.
    ''' </summary>
    Public Class AirDuctThicknessTableA3
        Inherits AzCalculateParamTable(Of AirDuctThicknessDataA3)

        Dim _materialKeyWord As String

        Public ReadOnly Property MaterialKeyWord() As String
            Get
                Return _materialKeyWord
            End Get
        End Property
        Public Function AddRow() As Integer
            Rows.Add(New AirDuctThicknessDataA3)
            Return Rows.Count - 1
        End Function
        ''' <summary>
        ''' Merges elements by their "StartSize,EndSize" text, as table A1 does. On any exception it
        ''' clears Rows, shows a message, and skips the hash and parameter-type updates.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName As String())
            Try
                Dim tempSizeName As String = ""
                Dim tempData As AirDuctThicknessDataA3 = Nothing
                Dim hashTable As New Generic.Dictionary(Of String, AirDuctThicknessDataA3)
                Dim egn As System.Collections.IEnumerator
                Dim tmpElement As Xml.XmlElement

                _materialKeyWord = nodeXml.GetAttribute("KeyWord")
                egn = nodeXml.ChildNodes.GetEnumerator
                While egn.MoveNext
                    tmpElement = egn.Current
                    tempSizeName = tmpElement.GetAttribute("StartSize") & "," & tmpElement.GetAttribute("EndSize")
                    If hashTable.ContainsKey(tempSizeName) Then
                        tempData = hashTable(tempSizeName)
                    Else
                        tempData = New AirDuctThicknessDataA3
                        tempData.startSize = CUShort(tmpElement.GetAttribute("StartSize"))
                        tempData.EndSize = tmpElement.GetAttribute("EndSize")
                        Rows.Add(tempData)
                        hashTable.Add(tempSizeName, tempData)
                    End If
                    ' 高压 and 除尘 go straight to their fields. 中压 is split by CrossSection: exactly
                    ' "矩形" fills RecMiddlePressure, and any other text fills CircleMiddlePressure.
                    Select Case tmpElement.GetAttribute("Category")
                        Case "高压"
                            tempData.HightPressure = tmpElement.GetAttribute("Value")
                        Case "除尘"
                            tempData.DustValue = tmpElement.GetAttribute("Value")
                        Case "中压"
                            If tmpElement.GetAttribute("CrossSection") = "矩形" Then
                                tempData.RecMiddlePressure = tmpElement.GetAttribute("Value")
                            Else
                                tempData.CircleMiddlePressure = tmpElement.GetAttribute("Value")
                            End If
                        ' Every other category lands here, including the "微压、低压" label that
                        ' WriteXmlNode uses for this field.
                        Case Else
                            tempData.LowerPressureValue = tmpElement.GetAttribute("Value")
                    End Select
                End While
                ' 原始数据Hash值比较用
                _originHash = GetHashCodeByString()
                _parameterType = nodeXml.GetAttribute("参数类型")
            Catch ex As Exception
                Rows.Clear()
                System.Windows.Forms.MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。")
            End Try
        End Sub
        ''' <summary>
        ''' Writes up to five Size elements per row, one for each non-empty field. Each Category
        ''' label sends the value back to the same field through ReadXmlNode's Select Case.
        ''' </summary>
        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String, ParamArray propertyName As String()) As Boolean
            Dim xDoc As Xml.XmlDocument

            xDoc = nodeXml.OwnerDocument
            Dim tempC As Xml.XmlElement
            Dim tempCr As Xml.XmlElement
            Dim tempR As Xml.XmlElement
            Dim tempR_h As Xml.XmlElement
            Dim tempR_d As Xml.XmlElement

            nodeXml.SetAttribute("KeyWord", _materialKeyWord)

            For Each de As AirDuctThicknessDataA3 In Rows
                If de.LowerPressureValue.Length > 0 Then
                    tempC = xDoc.CreateElement("Size")
                    tempC.SetAttribute("StartSize", de.startSize.ToString)
                    tempC.SetAttribute("EndSize", de.EndSize)
                    ' This combined label matches none of the specific cases, so on reading it
                    ' falls to Case Else and returns to LowerPressureValue.
                    tempC.SetAttribute("CrossSection", "圆形、矩形")
                    tempC.SetAttribute("Category", "微压、低压")
                    tempC.SetAttribute("Value", de.LowerPressureValue)
                    nodeXml.AppendChild(tempC)
                End If
                If de.CircleMiddlePressure.Length > 0 Then
                    tempCr = xDoc.CreateElement("Size")
                    tempCr.SetAttribute("StartSize", de.startSize.ToString)
                    tempCr.SetAttribute("EndSize", de.EndSize)
                    ' Reads back as CircleMiddlePressure, because any 中压 element whose
                    ' CrossSection is not "矩形" goes there.
                    tempCr.SetAttribute("CrossSection", "圆形")
                    tempCr.SetAttribute("Category", "中压")
                    tempCr.SetAttribute("Value", de.CircleMiddlePressure)
                    nodeXml.AppendChild(tempCr)
                End If
                If de.RecMiddlePressure.Length > 0 Then
                    tempR = xDoc.CreateElement("Size")
                    tempR.SetAttribute("StartSize", de.startSize.ToString)
                    tempR.SetAttribute("EndSize", de.EndSize)
                    tempR.SetAttribute("CrossSection", "矩形")
                    tempR.SetAttribute("Category", "中压")
                    tempR.SetAttribute("Value", de.RecMiddlePressure)
                    nodeXml.AppendChild(tempR)
                End If
                If de.HightPressure.Length > 0 Then
                    tempR_h = xDoc.CreateElement("Size")
                    tempR_h.SetAttribute("StartSize", de.startSize.ToString)
                    tempR_h.SetAttribute("EndSize", de.EndSize)
                    tempR_h.SetAttribute("CrossSection", "圆形、矩形")
                    tempR_h.SetAttribute("Category", "高压")
                    tempR_h.SetAttribute("Value", de.HightPressure)
                    nodeXml.AppendChild(tempR_h)
                End If
                If de.DustValue.Length > 0 Then
                    tempR_d = xDoc.CreateElement("Size")
                    tempR_d.SetAttribute("StartSize", de.startSize.ToString)
                    tempR_d.SetAttribute("EndSize", de.EndSize)
                    tempR_d.SetAttribute("CrossSection", "圆形、矩形")
                    tempR_d.SetAttribute("Category", "除尘")
                    tempR_d.SetAttribute("Value", de.DustValue)
                    nodeXml.AppendChild(tempR_d)
                End If
            Next

            nodeXml.SetAttribute("参数类型", ParameterType)

            Return True
        End Function
        Protected Overloads Overrides Function GetHashCodeByString() As Integer
            Dim origin As String = ""
            ' Sorts Rows in place, then hashes each row's range and five values, joined by "|" and
            ' ended with ";".
            Rows.Sort()
            For Each dr As AirDuctThicknessDataA3 In Rows
                origin &= dr.startSize & "|" & dr.EndSize & "|" & dr.LowerPressureValue & "|" & dr.CircleMiddlePressure & "|" & dr.RecMiddlePressure & "|" & dr.HightPressure & "|" & dr.DustValue & ";"
            Next

            Return origin.GetHashCode
        End Function
    End Class

    ''' <summary>
    ''' Thickness table whose rows are keyed by size range and cross section together, each holding
    ''' a medium-pressure value and a value for the other classes.
    ''' </summary>
    Public Class AirDuctThicknessTableA4
        Inherits AzCalculateParamTable(Of AirDuctThicknessDataA4)

        Dim _materialKeyWord As String

        Public ReadOnly Property MaterialKeyWord() As String
            Get
                Return _materialKeyWord
            End Get
        End Property
        Public Function AddRow(crossSection As AirDuctCrossSectionType) As Integer
            Dim r As AirDuctThicknessDataA4 = New AirDuctThicknessDataA4()
            r.CrossSection = crossSection
            Rows.Add(r)
            Return Rows.Count - 1
        End Function
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName As String())
            Try
                Dim tempSizeName As String = ""
                Dim tempData As AirDuctThicknessDataA4 = Nothing
                Dim hashTable As New Generic.Dictionary(Of String, AirDuctThicknessDataA4)
                Dim egn As System.Collections.IEnumerator
                Dim tmpElement As Xml.XmlElement

                _materialKeyWord = nodeXml.GetAttribute("KeyWord")
                egn = nodeXml.ChildNodes.GetEnumerator
                While egn.MoveNext
                    tmpElement = egn.Current
                    ' The key includes CrossSection, so the same range gives separate rows per
                    ' shape, e.g. "320,450,矩形" and "320,450,圆形".
                    tempSizeName = tmpElement.GetAttribute("StartSize") & "," & tmpElement.GetAttribute("EndSize") & "," & tmpElement.GetAttribute("CrossSection")
                    If hashTable.ContainsKey(tempSizeName) Then
                        tempData = hashTable.Item(tempSizeName)
                    Else
                        tempData = New AirDuctThicknessDataA4
                        tempData.startSize = CUShort(tmpElement.GetAttribute("StartSize"))
                        tempData.EndSize = tmpElement.GetAttribute("EndSize")
                        Rows.Add(tempData)
                        hashTable.Add(tempSizeName, tempData)
                    End If
                    ' Only the exact text "中压" fills MiddlePressure. Every other category,
                    ' including the "微压、低压" written below, fills UnMiddlePressure.
                    If tmpElement.GetAttribute("Category") = "中压" Then
                        tempData.MiddlePressure = tmpElement.GetAttribute("Value")
                    Else
                        tempData.UnMiddlePressure = tmpElement.GetAttribute("Value")
                    End If
                    ' Set for every merged element. Any text other than "矩形", including a missing
                    ' attribute, becomes 圆形.
                    If tmpElement.GetAttribute("CrossSection") = "矩形" Then
                        tempData.CrossSection = AirDuctCrossSectionType.矩形
                    Else
                        tempData.CrossSection = AirDuctCrossSectionType.圆形
                    End If
                End While
                ' 原始数据Hash值比较用
                _originHash = GetHashCodeByString()
                _parameterType = nodeXml.GetAttribute("参数类型")
            Catch ex As Exception
                Rows.Clear()
                System.Windows.Forms.MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。")
            End Try
        End Sub
        ''' <summary>
        ''' Writes up to two elements per row, each carrying the enum name as CrossSection, which
        ''' ReadXmlNode compares against "矩形".
        ''' </summary>
        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String, ParamArray propertyName As String()) As Boolean
            Dim xDoc As Xml.XmlDocument

            xDoc = nodeXml.OwnerDocument
            Dim tempR As Xml.XmlElement
            Dim tempC As Xml.XmlElement

            nodeXml.SetAttribute("KeyWord", _materialKeyWord)

            For Each de As AirDuctThicknessDataA4 In Rows
                If de.UnMiddlePressure.Length > 0 Then
                    tempR = xDoc.CreateElement("Size")
                    tempR.SetAttribute("StartSize", de.startSize.ToString)
                    tempR.SetAttribute("EndSize", de.EndSize)
                    tempR.SetAttribute("CrossSection", de.CrossSection.ToString)
                    tempR.SetAttribute("Category", "微压、低压")
                    tempR.SetAttribute("Value", de.UnMiddlePressure)
                    nodeXml.AppendChild(tempR)
                End If
                If de.MiddlePressure.Length > 0 Then
                    tempC = xDoc.CreateElement("Size")
                    tempC.SetAttribute("StartSize", de.startSize.ToString)
                    tempC.SetAttribute("EndSize", de.EndSize)
                    tempC.SetAttribute("CrossSection", de.CrossSection.ToString)
                    tempC.SetAttribute("Category", "中压")
                    tempC.SetAttribute("Value", de.MiddlePressure)
                    nodeXml.AppendChild(tempC)
                End If
            Next

            nodeXml.SetAttribute("参数类型", ParameterType)

            Return True
        End Function
        ''' <summary>
        ''' Sorts Rows in place, then hashes each row's range, cross section and both values, joined
        ''' by "|" and ended with ";".
        ''' </summary>
        Protected Overloads Overrides Function GetHashCodeByString() As Integer
            Dim origin As String = ""
            Rows.Sort()
            For Each dr As AirDuctThicknessDataA4 In Rows
                origin &= dr.startSize & "|" & dr.EndSize & "|" & dr.CrossSection.ToString & "|" & dr.UnMiddlePressure & "|" & dr.MiddlePressure & ";"
            Next

            Return origin.GetHashCode
        End Function
    End Class

    ''' <summary>
    ''' Thickness table with no cross section, holding one row per Size element with a category and
    ''' a numeric thickness.
    ''' </summary>
    Friend Class AirDuctThicknessTableB1
        Inherits AzCalculateParamTable(Of AirDuctThicknessDataB1)

        Dim _materialKeyWord As String

        Public ReadOnly Property MaterialKeyWord() As String
            Get
                Return _materialKeyWord
            End Get
        End Property
        Public Function AddRow() As Integer
            Rows.Add(New AirDuctThicknessDataB1())
            Return Rows.Count - 1
        End Function
        ''' <summary>
        ''' propertyName must list at least four attribute names. Index 0 is parsed with CUShort,
        ''' indexes 1 and 2 are read as text, and index 3 is parsed with CDbl. A bad value throws to
        ''' the caller, with the earlier rows already added.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName As String())
            _materialKeyWord = nodeXml.GetAttribute("KeyWord")

            Dim eC As Xml.XmlElement
            Dim egn As System.Collections.IEnumerator

            egn = nodeXml.ChildNodes.GetEnumerator
            While egn.MoveNext
                eC = egn.Current

                Rows.Add(New AirDuctThicknessDataB1(
                         CUShort(eC.GetAttribute(propertyName(0))),
                         eC.GetAttribute(propertyName(1)),
                         eC.GetAttribute(propertyName(2)),
                         CDbl(eC.GetAttribute(propertyName(3)))))
            End While

            ' 原始数据Hash值比较用
            _originHash = GetHashCodeByString()
            _parameterType = nodeXml.GetAttribute("参数类型")
        End Sub
        ''' <summary>
        ''' Writes StartSize, EndSize, Category and Value only; unlike the other tables, no
        ''' CrossSection attribute is set.
        ''' </summary>
        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String, ParamArray propertyName As String()) As Boolean
            Try
                Dim xDoc As Xml.XmlDocument = nodeXml.OwnerDocument
                Call nodeXml.SetAttribute("KeyWord", _materialKeyWord)
                For Each de As AirDuctThicknessDataB1 In Rows
                    ' Rows with zero or negative thickness are left out of the saved XML.
                    If de.Thickness <= 0 Then
                        Continue For
                    End If
                    Dim tC As Xml.XmlElement = xDoc.CreateElement("Size")
                    tC.SetAttribute("StartSize", de.startSize.ToString)
                    tC.SetAttribute("EndSize", de.EndSize)
                    tC.SetAttribute("Category", de.Categroy)
                    tC.SetAttribute("Value", de.Thickness.ToString)
                    nodeXml.AppendChild(tC)
                Next
                nodeXml.SetAttribute("参数类型", ParameterType)

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Sorts Rows in place, then concatenates each row's start, end, category and thickness
        ''' directly, with no separators, before hashing the result.
        ''' </summary>
        Protected Overloads Overrides Function GetHashCodeByString() As Integer
            Dim origin As String = ""
            Rows.Sort()
            For Each dr As AirDuctThicknessDataB1 In Rows
                origin &= dr.startSize & dr.EndSize & dr.Categroy & dr.Thickness
            Next

            Return origin.GetHashCode
        End Function
    End Class

End Namespace
