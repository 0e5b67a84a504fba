' Loads and saves a table of duct thickness rows for one material. ReadXmlNode merges child
' elements that share a start and end size into one row. Each element's Category decides whether
' it fills the high or the non-high pressure value. WriteXmlNode splits each row back into one
' Size element per filled value. After a successful load, a hash of the sorted rows is stored in
' the inherited origin-hash field.
Imports System.Xml
Imports GardaTro.AzData
Imports System.Windows.Forms

Namespace HVAC
Public Class AirDuctThicknessTableB2
    Inherits AzCalculateParamTable(Of AirDuctThicknessDataB2)
    ''' <summary>
    ''' Copied from the root KeyWord attribute on read and written back unchanged; nothing else in
    ''' this class sets it.
    ''' </summary>
    Private _materialKeyWord As String
    Public Sub New()
        MyBase.New()
    End Sub
    Public ReadOnly Property MaterialKeyWord As String
        Get
            Return Me._materialKeyWord
        End Get
    End Property
    ''' <summary>
    ''' Appends a row with no sizes or thicknesses set and returns its index in Rows.
    ''' </summary>
    Public Function AddRow() As Integer
        Rows.Add(New AirDuctThicknessDataB2)
        Return Rows.Count - 1
    End Function
    Public Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement, ParamArray propertyName() As String)
        Try
            Dim key As String = ""
            Dim rowObj As AirDuctThicknessDataB2 = Nothing
            ' Maps "start,end" to the row already made for that range. For example, two Size
            ' elements with StartSize 2000 and EndSize 4000 become one row holding both values:
            ' one has Category 高压 and Value 1.2, the other has another category and Value 1.0.
            Dim dicRowKey As New Dictionary(Of String, AirDuctThicknessDataB2)
            Me._materialKeyWord = nodeXml.GetAttribute("KeyWord")
            For Each childNode As XmlNode In nodeXml.ChildNodes()
                Dim ductSize As XmlElement = TryCast(childNode, XmlElement)
                If ductSize Is Nothing Then Continue For
                key = String.Concat(ductSize.GetAttribute("StartSize"), ",", ductSize.GetAttribute("EndSize"))
                If dicRowKey.ContainsKey(key) = True Then
                    rowObj = dicRowKey(key)
                Else
                    rowObj = New AirDuctThicknessDataB2
                    ' The attribute string is converted to UShort implicitly, so an empty or
                    ' non-numeric value throws and lands in the Catch below.
                    rowObj.startSize = ductSize.GetAttribute("StartSize")
                    rowObj.EndSize = ductSize.GetAttribute("EndSize")
                    Me.Rows.Add(rowObj)
                    dicRowKey.Add(key, rowObj)
                End If
                ' Any category other than 高压, including a missing one, fills the non-high-pressure
                ' value.
                If ductSize.GetAttribute("Category") = "高压" Then
                    rowObj.HighPressure = ductSize.GetAttribute("Value")
                Else
                    rowObj.UnHighPressure = ductSize.GetAttribute("Value")
                End If
            Next
            Me._originHash = Me.GetHashCodeByString
            Me._ParameterType = nodeXml.GetAttribute("参数类型")
        Catch ex As Exception
            ' On any failure the rows read so far are discarded, leaving the table empty.
            Rows.Clear()
            MessageBox.Show("读取XML数据失败，检查XML数据节点架构是否符合预期。")
        End Try
    End Sub
    Public Overrides Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean
        Dim doc As XmlDocument = nodeXml.OwnerDocument
        ' Existing children of nodeXml are left in place, and the Size elements are appended after
        ' them.
        nodeXml.SetAttribute("KeyWord", Me._materialKeyWord)
        Dim nodeLowPressure As XmlElement
        Dim nodeHighPressure As XmlElement
        For Each sizeObj As AirDuctThicknessDataB2 In Rows
            If sizeObj.UnHighPressure.Length > 0 Then
                nodeLowPressure = doc.CreateElement("Size")
                nodeLowPressure.SetAttribute("StartSize", sizeObj.startSize.ToString)
                nodeLowPressure.SetAttribute("EndSize", sizeObj.EndSize)
                ' Non-high values are always written under this fixed category text, whatever
                ' category they were read with.
                nodeLowPressure.SetAttribute("Category", "微压、低压、中压")
                nodeLowPressure.SetAttribute("Value", sizeObj.UnHighPressure)
                nodeXml.AppendChild(nodeLowPressure)
            End If
            If sizeObj.HighPressure.Length > 0 Then
                nodeHighPressure = doc.CreateElement("Size")
                nodeHighPressure.SetAttribute("StartSize", sizeObj.startSize.ToString)
                nodeHighPressure.SetAttribute("EndSize", sizeObj.EndSize)
                nodeHighPressure.SetAttribute("Category", "高压")
                nodeHighPressure.SetAttribute("Value", sizeObj.HighPressure)
                nodeXml.AppendChild(nodeHighPressure)
            End If
        Next
        nodeXml.SetAttribute("参数类型", Me.ParameterType)
        Return True
    End Function
    Protected Overrides Function GetHashCodeByString() As Integer
        ' Sorting changes the order of Rows in place. The fields of every row are then joined and
        ' hashed, so the result follows the contents of each row.
        Rows.Sort()
        Dim objStr As String = ""

        For Each sizeObj As AirDuctThicknessDataB2 In Rows
            objStr = String.Concat(objStr, sizeObj.startSize, "|", sizeObj.EndSize, "|", sizeObj.UnHighPressure, "|", sizeObj.HighPressure, ";")
        Next
        Return objStr.GetHashCode
    End Function
End Class
End Namespace
