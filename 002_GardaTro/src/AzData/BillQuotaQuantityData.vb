' Represents one row of a bill-of-quantities listing, built either as a bill row from a
' SumQuantityData and a serial number, or as a quota row under a parent bill row whose
' SumQuantityData it shares. The display properties switch on IsBillItem: bill rows take code,
' name and unit from the summary's bill data, quota rows from their quota item. Quantity always
' comes from the shared summary. GetWorkCharacter turns the component's character properties into
' the numbered feature text for the bill.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports GardaTro.AzEnum
Imports GardaTro.AzData
Imports GardaTro.AzUtility

Namespace AzData
Public Class BillQuotaQuantityData
    Inherits Object

    ''' <summary>
    ''' Serial number of a bill row, appended to the bill item code as three digits.
    ''' </summary>
    Dim billSerialNum As Integer
    ''' <summary>
    ''' Parent bill row of a quota row; Nothing for bill rows, which makes ParentID return 0.
    ''' </summary>
    Dim billQuantityData As BillQuotaQuantityData

    Private _id As Integer
    Private _remark As String
    Private _serialNum As String = ""
    ''' <summary>
    ''' Fixed by the constructor used: True for bill rows, False for quota rows.
    ''' </summary>
    Private _isBillItem As Boolean
    Private _quotaItem As QuotaItemData
    Private _sumQuanity As SumQuantityData
    Private _billQuotaQuantityItem As BillQuotaQuantityItem
    Private _TagColor As Color

    <Browsable(False)>
    <DisplayName("对象ID")>
    ReadOnly Property ID As Integer
        Get
            Return _id
        End Get
    End Property
    <Browsable(False)>
    <DisplayName("父对象ID")>
    ReadOnly Property ParentID As Integer
        Get
            If billQuantityData Is Nothing Then Return 0
            Return billQuantityData._id
        End Get
    End Property
    ReadOnly Property SumQuantity As SumQuantityData
        Get
            Return _sumQuanity
        End Get
    End Property
    ReadOnly Property BillQuotaQuantityItem As BillQuotaQuantityItem
        Get
            Return _billQuotaQuantityItem
        End Get
    End Property
    ReadOnly Property QuotaItem As QuotaItemData
        Get
            Return _quotaItem
        End Get
    End Property
    <DisplayName("是否清单")>
    <Browsable(False)>
    ReadOnly Property IsBillItem As Boolean
        Get
            Return _isBillItem
        End Get
    End Property
    <Browsable(False)>
    <Description("指示当前数据对象的项目编号是否有效")>
    ReadOnly Property IsItemCodeValid As Boolean
        Get
            ' Depends only on whether the shared summary found a bill item, so quota rows report
            ' their parent's validity.
            Return _sumQuanity.BillData IsNot Nothing
        End Get
    End Property
    ReadOnly Property SerialNum As String
        Get
            Return _serialNum
        End Get
    End Property
    ReadOnly Property ItemCode As String
        Get
            ' A bill row's code is the bill item code plus the serial padded to three digits, e.g.
            ' serial 5 appends "005"; without bill data only "005" is returned.
            If _isBillItem Then
                If _sumQuanity.BillData Is Nothing Then
                    Return billSerialNum.ToString("000")
                Else
                    Return Me._sumQuanity.BillData.ItemCode & billSerialNum.ToString("000")
                End If
            Else
                If _quotaItem Is Nothing Then Return String.Empty
                Return _quotaItem.ItemCode
            End If
        End Get
    End Property
    <DisplayName("项目名称")>
    <Browsable(True)>
    ReadOnly Property ItemName As String
        Get
            If _isBillItem Then
                If _sumQuanity.BillData Is Nothing Then
                    Return String.Empty
                Else
                    Return Me._sumQuanity.BillData.ItemName
                End If
            Else
                If _quotaItem Is Nothing Then
                    Return String.Empty
                Else
                    Return _quotaItem.ItemName
                End If
            End If
        End Get
    End Property
    <DisplayName("单位")>
    <Browsable(True)>
    ReadOnly Property ItemUnit As String
        Get
            If _isBillItem Then
                If _sumQuanity.BillData Is Nothing Then
                    Return String.Empty
                Else
                    Return Me._sumQuanity.BillData.Unit
                End If
            Else
                If _quotaItem Is Nothing Then
                    Return String.Empty
                Else
                    Return _quotaItem.Unit
                End If
            End If
        End Get
    End Property
    <Browsable(True)>
    <DisplayName("工程量")>
    ReadOnly Property ItemQuantity As Double
        Get
            Return Me.SumQuantity.Quantity
        End Get
    End Property
    <Browsable(True)>
    <DisplayName("备注")>
    Public Property Remark As String
        Get
            Return Me._remark
        End Get
        Set(value As String)
            ' Trimmed and then cut to at most 100 characters; a Nothing value throws on Trim.
            value = value.Trim
            If value.Length > 100 Then
                _remark = Mid(value, 1, 100)
            Else
                _remark = value
            End If
        End Set
    End Property
    Public Property TagColor As Color
        Get
            Return Me._TagColor
        End Get
        Set(value As Color)
            Me._TagColor = value
        End Set
    End Property

    Friend Sub New(ByVal id As Integer, ByVal sumQuantityData As SumQuantityData, ByVal billSerialNum As Integer)
        Me._id = id
        Me._sumQuanity = sumQuantityData
        Me.billSerialNum = billSerialNum
        Me._isBillItem = True
    End Sub
    ''' <summary>
    ''' Quota rows take the parent's SumQuantityData, so their quantity and code validity follow the
    ''' parent.
    ''' </summary>
    Friend Sub New(ByVal billQuantityData As BillQuotaQuantityData, ByVal id As Integer, ByVal quotaItem As QuotaItemData)
        Me.billQuantityData = billQuantityData
        Me._id = id
        Me._sumQuanity = billQuantityData._sumQuanity
        Me._quotaItem = quotaItem
        Me._isBillItem = False
    End Sub
    Friend Sub SetSerialNum(ByVal serialNum As Integer)
        Me._serialNum = serialNum.ToString
    End Sub
    Friend Sub SetBillSerialNum(ByVal billSerialNum As Integer)
        Me.billSerialNum = billSerialNum
    End Sub
    ''' <summary>
    ''' Only quota rows read _quotaItem, so replacing it changes their code, name and unit.
    ''' </summary>
    Friend Sub UpdateQuotaItem(ByVal newQuotaData As QuotaItemData)
        Me._quotaItem = newQuotaData
    End Sub
    ''' <summary>
    ''' 生成工作特征表格
    ''' </summary>
    ''' <returns></returns>
    Public Function GetWorkCharacter() As String
        Dim methodColumn As Integer = 0
        Dim strText As String = Nothing
        ' Components with no type, no property set or no configured properties fall back to one
        ' line with the summary name.
        If Me._sumQuanity.ComponentType = AzComponentType.未定义 Then Return "1、" & _sumQuanity.Name
        Dim dicCondition As Dictionary(Of String, String) = Me._sumQuanity.SumQuantityItem.KindProjData.GetPropertyById(Me._sumQuanity.PropertyId)
        Dim configData As AzComponentConfigData = Me._sumQuanity.SumQuantityItem.KindProjData.GetComponentConfigData(Me._sumQuanity.ComponentType)
        If dicCondition Is Nothing OrElse configData.ComponentPropertyItem Is Nothing Then Return "1、" & _sumQuanity.Name

        ' Numbering counts only properties that are marked IsCharacter and present in the
        ' component's dictionary, so entries run 1、2、3 without gaps; each entry begins with a
        ' newline, and Trim removes the first one.
        For Each propertyInfo As AzComponentPropertyConfigData In configData.ComponentPropertyItem
            If propertyInfo.IsCharacter Then
                If dicCondition.ContainsKey(propertyInfo.PropertyName) = False Then Continue For
                methodColumn += 1
                strText &= vbNewLine & CStr(methodColumn) & "、" & propertyInfo.PropertyName & "：" & dicCondition(propertyInfo.PropertyName)
            End If
        Next
        ' If no character property applies, the component type is given as the only feature.
        If String.IsNullOrEmpty(strText) Then Return "1、构件类型：" & Me._sumQuanity.ComponentType.ToString
        Return strText.Trim
    End Function

End Class
End Namespace
