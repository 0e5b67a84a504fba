' Holds the duct and fan hanger coefficient table as a list of rows. Each row pairs a duct size
' range and a wall thickness range with a factor. AirDuctHangerDataB is the row type, edited
' through SizeRange, ThicknessRange and HangerFactor, whose setters check the input and show a
' message box on bad input instead of throwing. AirDuctHangerTableB loads rows from the child
' elements of an XML node, records a hash of the rows just read, and writes rows back while
' skipping those whose factor is still 0. Computing that hash sorts Rows in place using the row's
' CompareTo, so it also reorders the table.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml
Imports GardaTro.AzData
Namespace HVAC
    ''' <summary>
    ''' 风管及风机支吊架计算用表
    ''' </summary>
    <Serializable()> Friend Class AirDuctHangerDataB
        Implements IComparable(Of AirDuctHangerDataB)
        ''' <summary>
        ''' The start size is a whole number of millimetres. The end is kept as text so it can hold
        ''' either a positive integer or "+∞".
        ''' </summary>
        Private _startSize As UShort, _endSize As String
        Private _startThickness As Double
        ''' <summary>
        ''' Left at 0 by the parameterless constructor. A factor of 0 marks a row that WriteXmlNode
        ''' does not save, and the HangerFactor setter never stores 0 again.
        ''' </summary>
        Private _hangerFactor As Double
        Private _sizeType As String
        Private _endThickness As String
        ''' <summary>
        ''' Defaults describe the open range 0 to +∞ for both size and thickness, measured by
        ''' diameter, and the factor stays 0 until it is set.
        ''' </summary>
        Public Sub New()
            _sizeType = "直径"
            _startSize = 0
            _endSize = "+∞"
            _startThickness = 0
            _endThickness = "+∞"
        End Sub
        ''' <summary>
        ''' Used by ReadXmlNode; the values are stored as given, without the checks the property
        ''' setters apply.
        ''' </summary>
        Public Sub New(sizeType As String, startSize As UShort, endSize As String, startThickness As Double, endThickness As String, hangerFactor As Double)
            _sizeType = sizeType
            _startSize = startSize
            _endSize = endSize
            _endThickness = endThickness
            _hangerFactor = hangerFactor
            _startThickness = startThickness
        End Sub
        <Browsable(False)> Friend Property SizeType As String
            Get
                Return _sizeType
            End Get
            Set(value As String)
                _sizeType = value.Trim
            End Set
        End Property
        <DisplayName("起始尺寸(mm)"), Browsable(False)> Friend Property StartSize As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                _startSize = value
            End Set
        End Property
        <DisplayName("终止尺寸(mm)"), Browsable(False)> Friend Property EndSize As String
            Get
                Return _endSize
            End Get
            Set(value As String)
                value = value.Trim
                ' Accepts only a positive integer with no leading zero, such as "630", or the
                ' literal "+∞". Input such as "0", "063" or "6.3" keeps the old value and shows a
                ' message.
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse
                    value = "+∞" Then
                    _endSize = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        <DisplayName("风管直径D或长边尺寸b(mm)")> Public Property SizeRange As String
            Get
                ' Builds the displayed range; for example, start 400, type "直径" and end "+∞" give
                ' "400＜直径≤+∞".
                Return _startSize & "＜" & _sizeType & "≤" & _endSize
            End Get
            Set(value As String)
                ' Parses the edited text with the shared AzRegex.ReValueRange pattern, taking
                ' group A as the start and group C as the end. Text that does not match is ignored
                ' without a message.
                Dim m = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    ' The order check runs only when C is numeric, so a start of 500 with an end
                    ' of 400 is rejected, while a non-numeric end is accepted as it is. A must fit
                    ' a UShort (0 to 65535), or CUShort throws.
                    If IsNumeric(m.Groups("C").Value) AndAlso CUShort(m.Groups("A").Value) >=
                        CInt(m.Groups("C").Value) Then

                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        _startSize = CUShort(m.Groups("A").Value)
                        _endSize = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        <DisplayName("起始厚度(mm)"), Browsable(False)> Friend Property StartThickness As Double
            Get
                Return _startThickness
            End Get
            Set(value As Double)
                _startThickness = value
            End Set
        End Property
        <DisplayName("终止厚度(mm)"), Browsable(False)> Friend Property EndThickness As String
            Get
                Return _endThickness
            End Get
            Set(value As String)
                value = value.Trim
                ' Allows an integer or a decimal such as "1.2", or "+∞". Unlike EndSize, "0" also
                ' passes this pattern.
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^\d+(\.\d+)?$") OrElse
                    value = "+∞" Then
                    _endThickness = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        <DisplayName("风管厚度(mm)")> Public Property ThicknessRange As String
            Get
                Return _startThickness & "＜ζ≤" & _endThickness
            End Get
            Set(value As String)
                ' Uses the same parsing as SizeRange but with doubles, so the start thickness may
                ' be fractional. A start of 1.5 with an end of 1.2 is rejected.
                Dim m = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    If IsNumeric(m.Groups("C").Value) AndAlso CDbl(m.Groups("A").Value) >=
                        CDbl(m.Groups("C").Value) Then

                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        _startThickness = CDbl(m.Groups("A").Value)
                        _endThickness = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        <DisplayName("系数")> Public Property HangerFactor As Double
            Get
                Return _hangerFactor
            End Get
            Set(value As Double)
                ' Zero and negative factors are refused, so once a factor is set it stays positive
                ' and the row will be saved.
                If value > 0 Then
                    _hangerFactor = value
                Else
                    MessageBox.Show("风管支吊架系数必须为大于0的数。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Orders rows by start size, then by start thickness. For example, (200, 0.5) sorts before
        ''' (200, 1.0), which sorts before (320, 0). The end values, size type and factor play no
        ''' part in the order.
        ''' </summary>
        Private Function CompareTo(other As AirDuctHangerDataB) As Integer Implements IComparable(Of AirDuctHangerDataB).CompareTo
            Dim result As Integer
            result = _startSize.CompareTo(other._startSize)
            If result = 0 Then result = _startThickness.CompareTo(other._startThickness)

            Return result
        End Function
    End Class
    ''' <summary>
    ''' Table of hanger rows for one material, read from and written to an XML element. The row list
    ''' Rows and the field _originHash come from AzCalculateParamTable.
    ''' </summary>
    Friend Class AirDuctHangerTableB
        Inherits AzCalculateParamTable(Of AirDuctHangerDataB)
        ''' <summary>
        ''' Set from the XML element's name when the table is loaded; there is no setter.
        ''' </summary>
        Private _material As String
        Private _keyWord As String
        ''' <summary>
        ''' Taken from the first row when the table is loaded, and left as Nothing if the node has
        ''' no children.
        ''' </summary>
        Private _sizeType As String
        Public Sub New()

        End Sub
        Public ReadOnly Property Material As String
            Get
                Return _material
            End Get
        End Property
        Public ReadOnly Property SizeType As String
            Get
                Return _sizeType
            End Get
        End Property
        Public Property KeyWord As String
            Get
                Return _keyWord
            End Get
            Set(value As String)
                ' Stored in upper case with full-width semicolons replaced by ASCII ones; for
                ' example, " abc；def" becomes "ABC;DEF".
                _keyWord = UCase(value.Trim).Replace("；", ";")
            End Set
        End Property
        ''' <summary>
        ''' Appends a default row with the given size type and returns its index, which is
        ''' Rows.Count - 1 right after the add. The new row's factor is 0 until set, so it is not
        ''' saved before then.
        ''' </summary>
        Public Function AddRow(sizeType As String) As Integer
            Dim d As New AirDuctHangerDataB()
            d.SizeType = sizeType
            Rows.Add(d)
            Return Rows.Count - 1
        End Function
        ''' <summary>
        ''' Each child element becomes one row. SizeType comes from a fixed attribute name, and
        ''' propertyName(0) to (4) name the start size, end size, start thickness, end thickness and
        ''' factor attributes. New rows are added after any rows already present.
        ''' </summary>
        Public Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement, ParamArray propertyName() As String)
            Try
                For Each xe As XmlElement In nodeXml.ChildNodes
                    Rows.Add(New AirDuctHangerDataB(xe.GetAttribute("SizeType"),
                                                    CUShort(xe.GetAttribute(propertyName(0))),
                                                    xe.GetAttribute(propertyName(1)),
                                                    CDbl(xe.GetAttribute(propertyName(2))),
                                                    xe.GetAttribute(propertyName(3)),
                                                    CDbl(xe.GetAttribute(propertyName(4)))))
                Next
                _material = nodeXml.Name
                ' Hashing after all rows are added records the state as loaded, and the call also
                ' sorts Rows.
                _originHash = GetHashCodeByString()
                If Rows.Count > 0 Then _sizeType = Rows(0).SizeType
                _keyWord = nodeXml.GetAttribute("KeyWord")
            Catch ex As Exception
                ' Any bad attribute, such as text that CUShort or CDbl cannot convert, or too few
                ' propertyName entries, drops every row, including rows that were there before the
                ' call. Material, size type and key word are left unchanged.
                Rows.Clear()
                MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。" & ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Rewrites nodeXml from Rows. Here propertyName has six entries: (0) is the size type, and
        ''' (1) to (5) are the same five values that ReadXmlNode reads from (0) to (4).
        ''' </summary>
        Public Overrides Function WriteXmlNode(nodeXml As Xml.XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
            Try
                ' RemoveAll clears both the child elements and the attributes, which is why
                ' KeyWord is set again after the loop.
                nodeXml.RemoveAll()
                Dim doc As XmlDocument = nodeXml.OwnerDocument
                For Each data As AirDuctHangerDataB In Rows
                    If data.HangerFactor = 0 Then Continue For '隐藏的Data，不予保存
                    Dim xe As XmlElement = doc.CreateElement(nodeName)
                    xe.SetAttribute(propertyName(0), data.SizeType)
                    xe.SetAttribute(propertyName(1), data.StartSize.ToString)
                    xe.SetAttribute(propertyName(2), data.EndSize)
                    xe.SetAttribute(propertyName(3), data.StartThickness.ToString)
                    xe.SetAttribute(propertyName(4), data.EndThickness)
                    xe.SetAttribute(propertyName(5), data.HangerFactor.ToString)
                    nodeXml.AppendChild(xe)
                Next
                nodeXml.SetAttribute("KeyWord", _keyWord)
                Return True
            Catch ex As Exception
                MessageBox.Show("保存风管支架计算参数失败。" & ex.Message)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Sorting first makes the hash independent of the order in which rows were added, but it
        ''' leaves Rows reordered for every caller. For example, a row with 0, "+∞", 0, "+∞", 1.2
        ''' adds "0|+∞|0|+∞|1.2;" to the string. Hidden rows with a factor of 0 are included.
        ''' </summary>
        Protected Overrides Function GetHashCodeByString() As Integer
            Rows.Sort()
            Dim s As String = ""
            For Each d As AirDuctHangerDataB In Rows
                ' Values are joined with separators. SizeType is not part of the hash.
                s &= d.StartSize & "|" & d.EndSize & "|" & d.StartThickness & "|" & d.EndThickness & "|" & d.HangerFactor & ";"
            Next

            Return s.GetHashCode
        End Function
    End Class
End Namespace
