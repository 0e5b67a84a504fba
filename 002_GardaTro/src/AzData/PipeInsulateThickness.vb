' Holds pipe insulation thickness rows, each mapping a size range to a thickness, and a table that
' loads and saves them as XML records. Editing goes through SizeRange and InsulateThickness, which
' show a message and keep the old value on invalid input. The constructor and ReadXmlNode set
' fields without those checks. WriteXmlNode sorts the rows and rewrites the node, skipping
' zero-thickness rows. After loading, _originHash stores a string-based hash of the rows.
Imports GardaTro.AzData
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Namespace AzData
''' <summary>
''' 管道保温管道厚度信息
''' </summary>
''' <remarks></remarks>
Public Class PipeInsulateThicknessDataA : Implements IComparable(Of PipeInsulateThicknessDataA)
    '起始尺寸
    Private _startSize As UInt16 = 0
    <Browsable(False)> <DisplayName("起始尺寸(mm)")>
    Friend Property StartSize As UInt16
        Get
            Return _startSize
        End Get
        Set(value As UInt16)
            _startSize = value
        End Set
    End Property
    '终止尺寸
    Private _endSize As String = "+∞"
    <Browsable(False)> <DisplayName("终止尺寸(mm)")>
    Friend Property EndSize As String
        Get
            Return _endSize
        End Get
        Set(value As String)
            value = value.Trim()
            ' Accepts a positive integer without leading zeros or the literal "+∞"; anything else
            ' leaves the old value.
            If Regex.IsMatch(value, "^[1-9]\d*$") OrElse value = "+∞" Then
                _endSize = value
            Else
                MessageBox.Show("终止尺寸输入值不合法。", "提示")
            End If
        End Set
    End Property
    <DisplayName("风管直径D或长边尺寸b(mm)")>
    Public Property SizeRange As String
        Get
            ' Start 0 and end "+∞" display as "0＜D(b)≤+∞".
            Return _startSize & "＜D(b)≤" & _endSize
        End Get
        Set(value As String)
            Dim match As Match = AzRegex.ReValueRange.Match(value.Trim())
            If match.Success Then
                ' When C is "+∞", IsNumeric fails and no comparison is made; start 100 and end 80
                ' are rejected.
                If IsNumeric(match.Groups("C").Value) AndAlso CUShort(match.Groups("A").Value) >= CInt(match.Groups("C").Value) Then
                    MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                Else
                    _startSize = CUShort(match.Groups("A").Value)
                    ' Group C is stored without the EndSize format check.
                    _endSize = match.Groups("C").Value
                End If
            End If
        End Set
    End Property

    '保温厚度
    Private _insulateThickness As Double
    <DisplayName("保温厚度(mm)")>
    Public Property InsulateThickness As Double
        Get
            Return _insulateThickness
        End Get
        Set(value As Double)
            If value > 0 Then
                _insulateThickness = value
            Else
                MessageBox.Show("管道保温厚度必须大于0。", "提示")
            End If
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Bypasses all setter checks; ReadXmlNode passes the thickness attribute as text, converted
    ''' implicitly to Double.
    ''' </summary>
    Public Sub New(startSize As UInt16, endSize As String, insulateThickness As Double)
        _startSize = startSize
        _endSize = endSize
        _insulateThickness = insulateThickness
    End Sub

    Private Function CompareTo(other As PipeInsulateThicknessDataA) As Integer Implements IComparable(Of PipeInsulateThicknessDataA).CompareTo
        ' Orders rows by start size alone.
        Return _startSize.CompareTo(other._startSize)
    End Function
End Class

''' <summary>
''' 管道设备保温厚度计算参数
''' </summary>
''' <remarks></remarks>
Partial Public Class PipeInsulateThicknessTableA : Inherits AzCalculateParamTable(Of PipeInsulateThicknessDataA)
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the new row's index; its thickness stays 0 until set, so WriteXmlNode skips it.
    ''' </summary>
    Public Function AddRow() As Integer
        Me.Rows.Add(New PipeInsulateThicknessDataA)
        Return Me.Rows.Count - 1
    End Function

    Public Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement, ParamArray propertyName() As String)
        Try
            For Each node As XmlElement In nodeXml.ChildNodes
                ' propertyName supplies attribute names in order: start size, end size, thickness.
                Dim p As New PipeInsulateThicknessDataA(CUShort(node.GetAttribute(propertyName(0))), _
                                                        node.GetAttribute(propertyName(1)), _
                                                        node.GetAttribute(propertyName(2)))
                Rows.Add(p)
            Next
            ' Taken after loading, so it reflects the rows exactly as read.
            _originHash = GetHashCodeByString()
            _parameterType = nodeXml.GetAttribute("参数类型")
        Catch ex As Exception
            ' A bad record (for example a start size above 65535 for CUShort) discards every row
            ' read so far.
            Rows.Clear()
            MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。" & ex.Message)
        End Try
    End Sub

    Public Overrides Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
        Try
            Rows.Sort()
            ' RemoveAll drops both the children and the attributes of nodeXml before the records
            ' are rewritten.
            nodeXml.RemoveAll()
            Dim doc As XmlDocument = nodeXml.OwnerDocument
            For Each p As PipeInsulateThicknessDataA In Me.Rows
                ' Zero thickness marks a row never given a value, such as one from AddRow, since
                ' the setter refuses 0.
                If p.InsulateThickness = 0 Then
                    Continue For
                End If
                '将记录添加到xml文档节点中
                Dim nodeRecord As XmlElement = doc.CreateElement(nodeName)
                nodeRecord.SetAttribute(propertyName(0), p.StartSize.ToString)
                nodeRecord.SetAttribute(propertyName(1), p.EndSize)
                nodeRecord.SetAttribute(propertyName(2), p.InsulateThickness.ToString)
                nodeXml.AppendChild(nodeRecord)
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show("保存管道保温厚度计算参数失败。" & ex.Message, "提示",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sorting first makes the result independent of row order. Fields are joined with
    ''' separators: 0, "100", 20 give "0|100|20;".
    ''' </summary>
    Protected Overrides Function GetHashCodeByString() As Integer
        Rows.Sort()
        Dim result As String = ""
        For Each row As PipeInsulateThicknessDataA In Me.Rows
            result &= row.StartSize & "|" & row.EndSize & "|" & row.InsulateThickness & ";"
        Next
        Return result.GetHashCode()
    End Function

End Class
End Namespace
