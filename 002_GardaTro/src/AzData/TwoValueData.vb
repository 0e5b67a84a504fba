' Holds pairs of non-negative numbers, plus a parameter table of such pairs that loads from and
' saves to XML attributes. TwoValueData orders pairs by the first value and then the second. The
' table sorts its rows with that order before saving and before hashing. ReadXmlNode records in
' _originHash a hash of the loaded rows, which GetHashCodeByString computes from the sorted rows.
Namespace AzData
    Public Class TwoValueData
        Implements IComparable(Of TwoValueData)

        Private _value1 As Double, _value2 As Double
        Public Property Value1 As Double
            Get
                Return _value1
            End Get
            Set(value As Double)
                ' Negative values are refused with a message and the old value stays; the
                ' two-argument constructor does not apply this check.
                If value < 0 Then
                    MessageBox.Show("值必须大于等于0。", "提示")
                Else
                    _value1 = value
                End If
            End Set
        End Property

        Public Property Value2 As Double
            Get
                Return _value2
            End Get
            Set(value As Double)
                If value < 0 Then
                    MessageBox.Show("值必须大于等于0。", "提示")
                Else
                    _value2 = value
                End If
            End Set
        End Property

        Sub New()
        End Sub

        Sub New(value1 As Double, value2 As Double)
            _value1 = value1
            _value2 = value2
        End Sub

        ''' <summary>
        ''' Orders by Value1 and uses Value2 only to break ties, so (1,9) sorts before (2,0) and
        ''' (2,3) before (2,5).
        ''' </summary>
        Private Function IComparable_CompareTo(other As TwoValueData) _
            As Integer Implements IComparable(Of TwoValueData).CompareTo
            Dim result = _value1.CompareTo(other._value1)

            If result = 0 Then
                result = _value2.CompareTo(other._value2)
            End If

            Return result
        End Function
    End Class

    Public Class AzTwoValueParameterTable : Inherits AzCalculateParamTable(Of TwoValueData)
        ''' <summary>
        ''' Adds a row one above the current column maxima, so the new pair sorts last and does not
        ''' duplicate an existing one. With rows (2,5) and (4,3) it adds (5,6); on an empty table it
        ''' adds (1,1). Returns the new row's index.
        ''' </summary>
        Public Function AddRow() As Integer
            ' The maxima start at 0, which matches the setters keeping values non-negative.
            Dim max1 As Double, max2 As Double
            For Each tmp In Rows
                If max1 < tmp.Value1 Then max1 = tmp.Value1
                If max2 < tmp.Value2 Then max2 = tmp.Value2
            Next
            Rows.Add(New TwoValueData(max1 + 1, max2 + 1))
            Return Rows.Count - 1
        End Function

        ''' <summary>
        ''' propertyName must hold at least two names: the attributes for Value1 and Value2.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName() As String)
            Dim nodeErr As Xml.XmlElement = nodeXml.FirstChild
            ' Only the first child is checked, and an empty node loads as an empty table. On
            ' failure the existing rows are kept.
            If nodeErr IsNot Nothing AndAlso (Not (nodeErr.HasAttribute(propertyName(0))) OrElse Not (nodeErr.HasAttribute(propertyName(1)))) Then
                MessageBox.Show("XML数据源架构不符合预期，无法正确加载数据", "提示", MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Return
            End If

            Rows.Clear()
            ' CDbl parses using the current culture and throws on an absent or non-numeric
            ' attribute.
            For Each nodeTmp As Xml.XmlElement In nodeXml.ChildNodes
                Rows.Add(
                    New TwoValueData(CDbl(nodeTmp.GetAttribute(propertyName(0))),
                                     CDbl(nodeTmp.GetAttribute(propertyName(1)))))
            Next

            ' The hash is taken after loading, from sorted rows, so it does not depend on the row
            ' order in the file.
            _originHash = GetHashCodeByString()
            _parameterType = nodeXml.GetAttribute("参数类型")
        End Sub

        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String,
                                               ParamArray propertyName() As String) As Boolean
            Try
                ' Sorting changes the order of Rows in memory, not only in the output.
                Rows.Sort()
                ' XmlElement.RemoveAll clears attributes too, which is why the parameter-type
                ' attribute is set again below. If an exception occurs after this, the node is
                ' left partly written and False is returned.
                nodeXml.RemoveAll()

                Dim xmlDoc As Xml.XmlDocument = nodeXml.OwnerDocument, nodeTmp As Xml.XmlElement
                For Each data As TwoValueData In Rows
                    ' Rows whose Value2 is zero are not written, so they are gone after the next
                    ' load.
                    If data.Value2 <= 0 Then Continue For

                    nodeTmp = xmlDoc.CreateElement(nodeName)
                    nodeTmp.SetAttribute(propertyName(0), data.Value1.ToString)
                    nodeTmp.SetAttribute(propertyName(1), data.Value2.ToString)
                    nodeXml.AppendChild(nodeTmp)
                Next

                nodeXml.SetAttribute("参数类型", ParameterType)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Concatenates each sorted row as "Value1,Value2;" and hashes that string, so rows
        ''' (3,4),(1,2) give "1,2;3,4;". It also reorders Rows as a side effect.
        ''' </summary>
        Protected Overrides Function GetHashCodeByString() As Integer
            Rows.Sort()

            Dim strTmp As String = ""
            For Each tmp In Rows
                strTmp &= tmp.Value1 & "," & tmp.Value2 & ";"
            Next

            Return strTmp.GetHashCode
        End Function
    End Class
End Namespace
