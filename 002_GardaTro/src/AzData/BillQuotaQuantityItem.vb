' Keeps a flat list of bill rows and the quota rows under them, built from SumQuantityData
' objects, and exposes it as a read-only view and as an IListSource for data binding. AddQuantity
' appends a bill row and then its quota rows, numbers them, and subscribes to the source object's
' change events. From then on, rebinding a bill or its quotas updates the list and reports the new
' match to KindProjData. ReadFromXml restores bindings through AddQuantity and then reapplies
' saved colours with RestoreTagColor. WriteToXml, WriteToExcel and WriteToCXJJ serialize the same
' rows grouped by bill. The counters are shared by every add and change path and are fully reset
' only by Clear.
Imports System.Xml
Imports System.Drawing
Imports DevExpress.Spreadsheet
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

Namespace AzData
Public Class BillQuotaQuantityItem
    Implements ComponentModel.IListSource


    ''' <summary>
    ''' Running id for every row, bill or quota. It is incremented before each new row is built, so
    ''' ids start at 1 and are unique until Clear.
    ''' </summary>
    Private itemSerialId As Integer = 0 '构建

    ''' <summary>
    ''' Number of bill rows added so far, used as each new bill row's 1-based position serial.
    ''' </summary>
    Private billItemCount As Integer = 0

    ''' <summary>
    ''' Separate serial sequence for bill rows that have no BillData bound; three unbound bills get
    ''' 1, 2 and 3.
    ''' </summary>
    Private emptyBillCount As Integer
    ''' <summary>
    ''' Backing list for Item and GetList. Bill rows are added before their quota rows, but
    ''' rebinding appends the new quota rows at the end, so the exports group rows by ParentID
    ''' rather than by position.
    ''' </summary>
    Private lisQuantity As New List(Of BillQuotaQuantityData)

    ''' <summary>
    ''' Occurrence counter per bill item code. Two bills both coded A get bill serials 1 and 2,
    ''' while a bill coded B gets 1.
    ''' </summary>
    Private dicBillCodeCounter As New Dictionary(Of String, Integer)

    Public ReadOnly Property KindProjData As KindProjectData

    ''' <summary>
    ''' Live read-only wrapper over lisQuantity, created once in the constructor.
    ''' </summary>
    Public ReadOnly Property Item As ReadOnlyCollection(Of BillQuotaQuantityData)

    ''' <summary>
    ''' Recomputes bill serials from scratch by walking the list in order and skipping quota rows.
    ''' For bills coded A, B, A and one unbound bill, the bill serials become 1, 1, 2, 1 and the
    ''' position serials become 1 to 4. Use it after rebinding, because the change handler only ever
    ''' raises the counters.
    ''' </summary>
    Public Sub ResetBillItemCode()
        Me.emptyBillCount = 0
        Me.dicBillCodeCounter.Clear()
        Dim billSerialId As Integer = 0
        For Each billQuotaQuantityObj In Me.lisQuantity
            If Not billQuotaQuantityObj.IsBillItem Then Continue For
            If billQuotaQuantityObj.SumQuantity.BillData Is Nothing Then
                Me.emptyBillCount += 1
                billQuotaQuantityObj.SetBillSerialNum(Me.emptyBillCount)
            Else
                If Me.dicBillCodeCounter.ContainsKey(billQuotaQuantityObj.SumQuantity.BillData.ItemCode) Then
                    Me.dicBillCodeCounter(billQuotaQuantityObj.SumQuantity.BillData.ItemCode) += 1
                Else
                    Me.dicBillCodeCounter.Add(billQuotaQuantityObj.SumQuantity.BillData.ItemCode, 1)
                End If
                billQuotaQuantityObj.SetBillSerialNum(Me.dicBillCodeCounter(billQuotaQuantityObj.SumQuantity.BillData.ItemCode))
            End If
            billSerialId += 1
            billQuotaQuantityObj.SetSerialNum(billSerialId)
        Next
    End Sub


    ''' <summary>
    ''' The ReadOnlyCollection wraps the list instead of copying it, so Item reflects later adds,
    ''' removals and Clear without being rebuilt.
    ''' </summary>
    Friend Sub New(ByVal kindProjData As KindProjectData)
        Me.Item = New ReadOnlyCollection(Of BillQuotaQuantityData)(Me.lisQuantity)
        Me.KindProjData = kindProjData
    End Sub

    ''' <summary>
    ''' Appends one bill row for sumQuantity and then one quota row per item in its QuotaDataItem.
    ''' The bill serial comes from the unbound counter when BillData is Nothing, otherwise from the
    ''' per-code counter.
    ''' </summary>
    Friend Sub AddQuantity(ByVal sumQuantity As SumQuantityData)
        Me.itemSerialId += 1
        Dim billQuantity As BillQuotaQuantityData
        If sumQuantity.BillData Is Nothing Then
            Me.emptyBillCount += 1
            billQuantity = New BillQuotaQuantityData(Me.itemSerialId, sumQuantity, Me.emptyBillCount)
        Else
            If Me.dicBillCodeCounter.ContainsKey(sumQuantity.BillData.ItemCode) Then
                Me.dicBillCodeCounter(sumQuantity.BillData.ItemCode) += 1
            Else
                Me.dicBillCodeCounter.Add(sumQuantity.BillData.ItemCode, 1)
            End If
            billQuantity = New BillQuotaQuantityData(Me.itemSerialId, sumQuantity, Me.dicBillCodeCounter(sumQuantity.BillData.ItemCode))
        End If
        Me.billItemCount += 1
        billQuantity.SetSerialNum(Me.billItemCount)
        Me.lisQuantity.Add(billQuantity)
        ' With no quota collection, only the bill row is added and the method returns here.
        If sumQuantity.QuotaDataItem Is Nothing Then Exit Sub
        For Each quotaItemObj In sumQuantity.QuotaDataItem
            Me.itemSerialId += 1
            ' Each quota row takes the bill row as its parent and gets its own fresh id.
            Me.lisQuantity.Add(New BillQuotaQuantityData(billQuantity, Me.itemSerialId, quotaItemObj))
        Next
        ' These subscriptions let later rebinding reach the handlers below; Clear removes them.
        AddHandler sumQuantity.BillItemChanged, AddressOf Me.SumQuantityData_BillItemChanged
        AddHandler sumQuantity.QuotaItemChanged, AddressOf Me.SumQuantityData_QuotaItemChanged
    End Sub
    ''' <summary>
    ''' Resets every counter and unsubscribes from each bill row's source object. The unsubscribe
    ''' loop has to run before the list is emptied, because it finds the sources through the list.
    ''' </summary>
    Friend Sub Clear()
        Me.itemSerialId = 0
        Me.billItemCount = 0
        Me.emptyBillCount = 0
        For Each quantityObj In Me.lisQuantity
            If Not quantityObj.IsBillItem Then Continue For
            RemoveHandler quantityObj.SumQuantity.BillItemChanged, AddressOf Me.SumQuantityData_BillItemChanged
            RemoveHandler quantityObj.SumQuantity.QuotaItemChanged, AddressOf Me.SumQuantityData_QuotaItemChanged
        Next
        Me.lisQuantity.Clear()
        Me.dicBillCodeCounter.Clear()
    End Sub
    ''' <summary>
    ''' Bill colours are keyed by PropertyId, and quota colours by PropertyId and then quota ID.
    ''' Rows with no entry keep their current colour.
    ''' </summary>
    Friend Sub RestoreTagColor(ByVal dicBillColor As Dictionary(Of Integer, Color), ByVal dicQuotaColor As Dictionary(Of Integer, Dictionary(Of Integer, Color)))
        For Each quantityObj In lisQuantity
            If quantityObj.IsBillItem Then
                If dicBillColor.ContainsKey(quantityObj.SumQuantity.PropertyId) Then quantityObj.TagColor = dicBillColor(quantityObj.SumQuantity.PropertyId)
            Else
                If dicQuotaColor.ContainsKey(quantityObj.SumQuantity.PropertyId) AndAlso dicQuotaColor(quantityObj.SumQuantity.PropertyId).ContainsKey(quantityObj.QuotaItem.ID) Then
                    quantityObj.TagColor = dicQuotaColor(quantityObj.SumQuantity.PropertyId)(quantityObj.QuotaItem.ID)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Works in two passes. The first creates one BillData element per bill row, keyed by
    ''' PropertyId, and buckets quota rows by the same key. The second appends each quota as
    ''' QuotaData under its bill's element. If two bill rows share a PropertyId, dicBillNode.Add
    ''' throws.
    ''' </summary>
    Friend Sub WriteToXml(ByVal nodeParent As XmlElement)
        Dim dicBillNode As New Dictionary(Of Integer, XmlElement)
        Dim dicQuota As New Dictionary(Of Integer, List(Of BillQuotaQuantityData))

        Dim billItemXmlList As XmlElement = nodeParent.OwnerDocument.CreateElement("BillQuotaItem")
        For Each quantityObj In lisQuantity
            If quantityObj.IsBillItem Then
                Dim billDataXml As XmlElement = nodeParent.OwnerDocument.CreateElement("BillData")
                billDataXml.SetAttribute("PropertyId", quantityObj.SumQuantity.PropertyId.ToString)
                If quantityObj.SumQuantity.BillData Is Nothing Then
                    billDataXml.SetAttribute("BillId", "")
                Else
                    billDataXml.SetAttribute("BillId", quantityObj.SumQuantity.BillData.ID.ToString)
                End If
                ' A colour equal to the default Color is written as an empty attribute, which
                ' ReadFromXml then skips.
                If quantityObj.TagColor = Nothing Then
                    billDataXml.SetAttribute("TagColor", "")
                Else
                    billDataXml.SetAttribute("TagColor", quantityObj.TagColor.ToArgb.ToString)
                End If
                billItemXmlList.AppendChild(billDataXml)
                dicBillNode.Add(quantityObj.SumQuantity.PropertyId, billDataXml)
            Else
                If Not dicQuota.ContainsKey(quantityObj.SumQuantity.PropertyId) Then dicQuota.Add(quantityObj.SumQuantity.PropertyId, New List(Of BillQuotaQuantityData))
                dicQuota(quantityObj.SumQuantity.PropertyId).Add(quantityObj)
            End If
        Next

        Dim parentBillXml As XmlElement
        Dim quotaDataXml As XmlElement
        For Each pairObj In dicQuota
            ' Assumes every quota row's PropertyId also has a bill row; otherwise Item throws
            ' KeyNotFoundException.
            parentBillXml = dicBillNode.Item(pairObj.Key)
            For Each dataRow In pairObj.Value
                quotaDataXml = nodeParent.OwnerDocument.CreateElement("QuotaData")
                quotaDataXml.SetAttribute("QuotaId", dataRow.QuotaItem.ID.ToString)
                If dataRow.TagColor = Nothing Then
                    quotaDataXml.SetAttribute("TagColor", "")
                Else
                    quotaDataXml.SetAttribute("TagColor", dataRow.TagColor.ToArgb.ToString)
                End If
                parentBillXml.AppendChild(quotaDataXml)
            Next
        Next
        nodeParent.AppendChild(billItemXmlList)
    End Sub
    ''' <summary>
    ''' First builds a map from each bill row's ID to the IDs of its quota rows, using ParentID 0 to
    ''' mark bill rows. It then writes one spreadsheet row per bill followed by its quotas, starting
    ''' at row index 1. Quota rows leave the work-character column blank.
    ''' </summary>
    Friend Sub WriteToExcel(ByVal workSheet As Worksheet, ByVal inputTagColor As Boolean)
        Dim billQuantityObj As BillQuotaQuantityData = Nothing
        Dim billSerialId As Integer
        Dim dicBill As New Dictionary(Of Integer, BillQuotaQuantityData)
        Dim dicQuota As New Dictionary(Of Integer, List(Of Integer))
        For Each quantityObj In Me.lisQuantity
            billQuantityObj = quantityObj
            If billQuantityObj.ParentID = 0 Then
                If Not dicQuota.ContainsKey(billQuantityObj.ID) Then
                    dicQuota.Add(billQuantityObj.ID, New List(Of Integer))
                End If
            Else
                If Not dicQuota.ContainsKey(billQuantityObj.ParentID) Then
                    dicQuota.Add(billQuantityObj.ParentID, New List(Of Integer))
                End If
                ' A quota row is registered under its parent even if the parent has not been seen
                ' yet, so the grouping does not depend on list order.
                dicQuota(billQuantityObj.ParentID).Add(billQuantityObj.ID)
            End If
            ' Row ids are unique from itemSerialId; a duplicate would make Add throw.
            dicBill.Add(billQuantityObj.ID, billQuantityObj)
        Next
        Dim rowIndex As Integer = 1
        billSerialId = 1
        Dim quotaSerialId As Integer = 1
        ' Never assigned, so it holds the default Color, and the comparisons below fill only rows
        ' that carry a real tag colour.
        Dim cellTagColor As Color
        For Each pairObj In dicQuota
            billQuantityObj = dicBill(pairObj.Key)
            workSheet.Cells(rowIndex, 0).Value = billSerialId.ToString
            workSheet.Cells(rowIndex, 1).Value = billQuantityObj.ItemCode
            workSheet.Cells(rowIndex, 2).Value = billQuantityObj.ItemName
            workSheet.Cells(rowIndex, 3).Value = billQuantityObj.GetWorkCharacter
            workSheet.Cells(rowIndex, 4).Value = billQuantityObj.ItemUnit
            workSheet.Cells(rowIndex, 5).Value = billQuantityObj.ItemQuantity
            rowIndex += 1
            quotaSerialId = 1
            If inputTagColor AndAlso billQuantityObj.TagColor <> cellTagColor Then
                workSheet.Range("A" & rowIndex & ":" & "F" & rowIndex).FillColor = billQuantityObj.TagColor
            End If
            For Each quotaRowId In pairObj.Value
                billQuantityObj = dicBill(quotaRowId)
                ' Quota serials restart per bill, so the third quota of the second bill is
                ' labelled 2.3.
                workSheet.Cells(rowIndex, 0).Value = billSerialId & "." & quotaSerialId
                workSheet.Cells(rowIndex, 1).Value = billQuantityObj.ItemCode
                workSheet.Cells(rowIndex, 2).Value = billQuantityObj.ItemName
                workSheet.Cells(rowIndex, 4).Value = billQuantityObj.ItemUnit
                workSheet.Cells(rowIndex, 5).Value = billQuantityObj.ItemQuantity
                rowIndex += 1
                quotaSerialId += 1
                If inputTagColor AndAlso billQuantityObj.TagColor <> cellTagColor Then
                    workSheet.Range("A" & rowIndex & ":" & "F" & rowIndex).FillColor = billQuantityObj.TagColor
                End If
            Next
            billSerialId += 1
        Next
    End Sub
    ''' <summary>
    ''' Uses the same bill-to-quota grouping as WriteToExcel. It emits one qdxm container holding a
    ''' qd element per bill, each with a qdtz text element for the work character and a dexm list of
    ''' de elements for its quotas.
    ''' </summary>
    Friend Sub WriteToCXJJ(ByVal nodeXml As XmlElement)
        Dim billQuantityObj As BillQuotaQuantityData = Nothing
        Dim dicBill As New Dictionary(Of Integer, BillQuotaQuantityData)
        Dim dicQuota As New Dictionary(Of Integer, List(Of Integer))
        For Each quantityObj In Me.lisQuantity
            billQuantityObj = quantityObj
            If billQuantityObj.ParentID = 0 Then
                If Not dicQuota.ContainsKey(billQuantityObj.ID) Then
                    dicQuota.Add(billQuantityObj.ID, New List(Of Integer))
                End If
            Else
                If Not dicQuota.ContainsKey(billQuantityObj.ParentID) Then
                    dicQuota.Add(billQuantityObj.ParentID, New List(Of Integer))
                End If
                dicQuota(billQuantityObj.ParentID).Add(billQuantityObj.ID)
            End If
            dicBill.Add(billQuantityObj.ID, billQuantityObj)
        Next

        Dim qdxmXml As XmlElement = nodeXml.OwnerDocument.CreateElement("qdxm")
        Dim qdXml As XmlElement
        Dim qdtzXml As XmlElement
        Dim dexmXml As XmlElement
        Dim deXml As XmlElement
        For Each pairObj In dicQuota
            billQuantityObj = dicBill(pairObj.Key)
            qdXml = nodeXml.OwnerDocument.CreateElement("qd")
            ' The v and lb values are fixed strings written unchanged for every bill.
            qdXml.SetAttribute("v", "13")
            qdXml.SetAttribute("bh", billQuantityObj.ItemCode)
            qdXml.SetAttribute("mc", billQuantityObj.ItemName)
            qdXml.SetAttribute("dw", billQuantityObj.ItemUnit)
            qdXml.SetAttribute("gcl", billQuantityObj.ItemQuantity.ToString)
            qdXml.SetAttribute("lb", "合价")

            qdtzXml = nodeXml.OwnerDocument.CreateElement("qdtz")
            qdtzXml.SetAttribute("isusetexttz", "true")
            qdtzXml.SetAttribute("texttz", billQuantityObj.GetWorkCharacter)
            qdXml.AppendChild(qdtzXml)

            dexmXml = nodeXml.OwnerDocument.CreateElement("dexm")
            For Each quotaRowId As Integer In pairObj.Value
                billQuantityObj = dicBill(quotaRowId)
                deXml = nodeXml.OwnerDocument.CreateElement("de")
                deXml.SetAttribute("bh", billQuantityObj.ItemCode)
                deXml.SetAttribute("mc", billQuantityObj.ItemName)
                deXml.SetAttribute("dw", billQuantityObj.ItemUnit)
                deXml.SetAttribute("gcl", billQuantityObj.ItemQuantity.ToString)
                deXml.SetAttribute("lb", "合价")
                dexmXml.AppendChild(deXml)
            Next
            qdXml.AppendChild(dexmXml)
            qdxmXml.AppendChild(qdXml)
        Next
        ' The container is attached to the parent only after it has been fully built.
        nodeXml.AppendChild(qdxmXml)
    End Sub
    ''' <summary>
    ''' Maps the project's SumQuantityData by PropertyId and then reads one child element per bill.
    ''' Elements whose PropertyId is unknown are skipped. The bill and quota references are resolved
    ''' by ID through the system bill/quota manager. Quotas are added to QuotaDataItem before
    ''' AddQuantity, so their rows are created together with the bill row. Colours are gathered
    ''' first and applied only at the end, once all rows exist.
    ''' </summary>
    Friend Overridable Sub ReadFromXml(ByVal nodeData As XmlElement)
        Dim strValue As String
        Dim sumQuantity As SumQuantityData = Nothing
        Dim dicSumQuantity As New Dictionary(Of Integer, SumQuantityData)
        For Each quantityObj In Me._KindProjData.SumQuantityItem.Item
            dicSumQuantity.Add(quantityObj.PropertyId, quantityObj)
        Next
        Dim dicBillColor As New Dictionary(Of Integer, Color)
        Dim dicQuotaColor As New Dictionary(Of Integer, Dictionary(Of Integer, Color))
        Dim propertyId As Integer
        For Each billXml As XmlElement In nodeData.ChildNodes
            ' CInt throws on a missing or non-numeric attribute, because GetAttribute returns an
            ' empty string when the attribute is absent.
            propertyId = CInt(billXml.GetAttribute("PropertyId"))
            If Not dicSumQuantity.ContainsKey(propertyId) Then Continue For
            sumQuantity = dicSumQuantity.Item(propertyId)
            strValue = billXml.GetAttribute("BillId")
            If strValue.Length > 0 Then
                sumQuantity.BillData = Me._KindProjData.SingleProjData.ProjDocManager.SystemBillQuotaManager.GetBillItemById(CInt(strValue))
            End If
            strValue = billXml.GetAttribute("TagColor")
            If strValue.Length > 0 Then
                ' Add throws if two bill elements carry the same PropertyId with a colour.
                dicBillColor.Add(propertyId, Color.FromArgb(CInt(strValue)))
            End If
            For Each quotaXml As XmlElement In billXml.ChildNodes
                sumQuantity.QuotaDataItem.Add(Me._KindProjData.SingleProjData.ProjDocManager.SystemBillQuotaManager.GetQuotaItemById(CInt(quotaXml.GetAttribute("QuotaId"))))
                strValue = quotaXml.GetAttribute("TagColor")
                If strValue.Length > 0 Then
                    If Not dicQuotaColor.ContainsKey(propertyId) Then dicQuotaColor.Add(propertyId, New Dictionary(Of Integer, Color))
                    ' The indexer is used instead of Add, so a repeated quota ID under one bill
                    ' keeps the last colour read.
                    dicQuotaColor(propertyId)(CInt(quotaXml.GetAttribute("QuotaId"))) = Color.FromArgb(CInt(strValue))
                End If
            Next
            Me.AddQuantity(sumQuantity)
        Next
        Me.RestoreTagColor(dicBillColor, dicQuotaColor)
    End Sub

    ''' <summary>
    ''' Finds the bill row of the sending SumQuantityData; First throws if there is none. It gives
    ''' the row a new bill serial from the unbound counter or the new code's counter and never
    ''' decrements the old code's count. It then reports the new bill, or Nothing, to KindProjData
    ''' under the sender's PropertyId.
    ''' </summary>
    Private Sub SumQuantityData_BillItemChanged(ByVal sender As Object, ByVal e As BillItemChangedEventArgs) '绑定清单
        Dim billDataObj As BillQuotaQuantityData = lisQuantity.First(Function(dataObj) dataObj.IsBillItem AndAlso dataObj.SumQuantity.Equals(sender))
        If e.NewItem Is Nothing Then
            emptyBillCount += 1
            billDataObj.SetBillSerialNum(Me.emptyBillCount)
        Else
            If Me.dicBillCodeCounter.ContainsKey(e.NewItem.ItemCode) Then
                Me.dicBillCodeCounter(e.NewItem.ItemCode) += 1
            Else
                Me.dicBillCodeCounter.Add(e.NewItem.ItemCode, 1)
            End If
            billDataObj.SetBillSerialNum(Me.dicBillCodeCounter(e.NewItem.ItemCode))
        End If
        Dim sumQuantity As SumQuantityData = CType(sender, SumQuantityData)
        Me._KindProjData.UpdateUserBillMatch(sumQuantity.PropertyId, e.NewItem)
    End Sub

    ''' <summary>
    ''' Ignores the event details and rebuilds every quota row of the sender from its current
    ''' QuotaDataItem. It then reports the full quota list, or Nothing when the list is empty, to
    ''' KindProjData.
    ''' </summary>
    Private Sub SumQuantityData_QuotaItemChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs) '绑定定额
        Dim sumQuantity As SumQuantityData = CType(sender, SumQuantityData)
        ' ToArray takes a snapshot, so removing rows from lisQuantity inside the loop does not
        ' disturb the enumeration.
        Dim dataArray() As BillQuotaQuantityData = lisQuantity.Where(Function(dataObj) dataObj.SumQuantity.Equals(sumQuantity)).ToArray
        Dim billQuantityObj As BillQuotaQuantityData = Nothing
        Dim dicQuotaColor As New Dictionary(Of Integer, Color)
        For Each quantityObj In dataArray
            If quantityObj.IsBillItem Then
                billQuantityObj = quantityObj
            Else
                lisQuantity.Remove(quantityObj)
                ' Remembers the first non-default colour per quota ID, so a quota that stays bound
                ' keeps its colour on its new row.
                If Not dicQuotaColor.ContainsKey(quantityObj.QuotaItem.ID) AndAlso quantityObj.TagColor <> Nothing Then
                    dicQuotaColor.Add(quantityObj.QuotaItem.ID, quantityObj.TagColor)
                End If
            End If
        Next
        With sumQuantity
            If sumQuantity.QuotaDataItem.Count > 0 Then
                Dim kindQuotaList(sumQuantity.QuotaDataItem.Count - 1) As QuotaItemData '历史兼容
                Dim index As Integer
                Dim quotaData As BillQuotaQuantityData
                For Each quotaItemObj In sumQuantity.QuotaDataItem
                    itemSerialId += 1
                    ' New quota rows get fresh ids and are appended at the end of the list, not
                    ' beside their bill row.
                    quotaData = New BillQuotaQuantityData(billQuantityObj, Me.itemSerialId, quotaItemObj)
                    If dicQuotaColor.ContainsKey(quotaItemObj.ID) Then quotaData.TagColor = dicQuotaColor(quotaItemObj.ID)
                    lisQuantity.Add(quotaData)
                    kindQuotaList(index) = quotaItemObj
                    index += 1
                Next
                If sumQuantity.QuotaDataItem.Count > 0 Then '需匹配过
                    Me._KindProjData.UpdateUserQuotaMatch(sumQuantity.PropertyId, kindQuotaList)
                End If
            Else '需取消匹配
                Me._KindProjData.UpdateUserQuotaMatch(sumQuantity.PropertyId, Nothing)
            End If

        End With

    End Sub

#Region "IListSource"
    ''' <summary>
    ''' Reports True, and GetList hands binders the backing list itself rather than the read-only
    ''' Item view.
    ''' </summary>
    Private ReadOnly Property IsListCollection As Boolean Implements ComponentModel.IListSource.ContainsListCollection
        Get
            Return True
        End Get
    End Property

    Private Function GetList() As System.Collections.IList Implements ComponentModel.IListSource.GetList
        Return Me.lisQuantity
    End Function
#End Region
End Class
End Namespace
