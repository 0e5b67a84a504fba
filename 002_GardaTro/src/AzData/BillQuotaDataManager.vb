' Holds one bill (清单) catalogue and one quota (定额) catalogue, each for its own province and year,
' loaded from the database through sys_db, and matches building components to items in them.
' Assigning BillTag or QuotaTag parses a province and year from the text. It then reloads the item
' array and id dictionary, the direct property-to-item assignments and the per-component-type
' match conditions, and raises the matching change event. The lookup, search and tree methods read
' only what those loads left in the fields, so a tag must be assigned first; until then the item
' arrays are Nothing. MatchBillItem and MatchQuotaItem try the direct assignment for a property
' record first and fall back to the conditions.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace AzData
Partial Public Class BillQuotaDataManager
    Inherits Object

    ''' <summary>
    ''' Database handle used by every load and query in the class; set once by the constructor.
    ''' </summary>
    Private sys_db As DbClass
    ''' <summary>
    ''' Direct bill assignments read from Az_Cpt_Bill, mapping a component property record id
    ''' (RecId) to a bill item id; MatchBillItem checks these before any condition.
    ''' </summary>
    Private dicBillMatch As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Direct quota assignments read from Az_Cpt_Quota, mapping a property record id to quota item
    ''' ids in the order they were stored.
    ''' </summary>
    Private dicQuotaMatch As Dictionary(Of Integer, Integer()) = New Dictionary(Of Integer, Integer())
    ''' <summary>
    ''' Bill items by ID, rebuilt together with _billItem on each bill load so both hold the same
    ''' objects; any id reached through dicBillMatch or a condition must be a key here or the
    ''' indexer throws.
    ''' </summary>
    Private dicBillItem As Dictionary(Of Integer, BillItemData) = New Dictionary(Of Integer, BillItemData)
    ''' <summary>
    ''' Quota items by ID, rebuilt with _quotaItem; MatchQuotaItem indexes it directly, so every
    ''' matched id must be present.
    ''' </summary>
    Private dicQuotaItem As Dictionary(Of Integer, QuotaItemData) = New Dictionary(Of Integer, QuotaItemData)
    ''' <summary>
    ''' Match conditions grouped by component type; within a type they are tested in array order.
    ''' </summary>
    Private dicBillCondition As Dictionary(Of AzEnum.AzComponentType, BillQuotaMatchConditionData()) = New Dictionary(Of AzEnum.AzComponentType, BillQuotaMatchConditionData())
    Private dicQuotaCondition As Dictionary(Of AzEnum.AzComponentType, BillQuotaMatchConditionData()) = New Dictionary(Of AzEnum.AzComponentType, BillQuotaMatchConditionData())

    ''' <summary>
    ''' Bill items in table row order; Nothing until the first bill load has run.
    ''' </summary>
    Private _billItem As BillItemData()
    Private _quotaItem As QuotaItemData()
    ''' <summary>
    ''' With these defaults the tag getters already return 福建(2017) before any assignment; the
    ''' setters' item-array check still lets assigning that same tag trigger the first load.
    ''' </summary>
    Private _billYear As UInt16 = 2017US
    Private _quotaYear As UInt16 = 2017US
    Private _billProvince As AzEnum.Province = AzEnum.Province.福建
    Private _quotaProvince As AzEnum.Province = AzEnum.Province.福建

    Friend Event BillTagChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Friend Event QuotaTagChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ReadOnly Property BillProvince As AzEnum.Province
        Get
            Return _billProvince
        End Get
    End Property
    ReadOnly Property BillYear As UInt16
        Get
            Return _billYear
        End Get
    End Property
    ReadOnly Property QuotaProvince As AzEnum.Province
        Get
            Return _quotaProvince
        End Get
    End Property
    ReadOnly Property QuotaYear As UInt16
        Get
            Return _quotaYear
        End Get
    End Property
    Public Property BillTag As String
        Set(value As String)
            value = value.Trim
            ' The value was trimmed first, so surrounding spaces still compare equal; a reload is
            ' skipped only when the tag is unchanged and items already exist.
            If BillTag = value AndAlso _billItem IsNot Nothing Then
                Return
            End If
            ' ReBillQuota supplies named groups A (province name, parsed as the Province enum) and
            ' B (year); text that fails the pattern or the enum parse causes no reload and no
            ' event.
            Dim reMatch As Match = AzRegex.ReBillQuota.Match(value)
            If reMatch.Success = False Then Return
            If System.Enum.TryParse(reMatch.Groups("A").Value, _billProvince) Then
                ' The year is stored before the loads because each of them rebuilds its table
                ' names and filters from BillTag, BillProvince and BillYear.
                _billYear = CUShort(reMatch.Groups("B").Value)
                LoadBillItem(sys_db)
                LoadComponentBillMatchData(sys_db)
                LoadBillConditionData(sys_db)
                ' Raised only after all three loads, so handlers see the new catalogue.
                RaiseEvent BillTagChanged(Me, New EventArgs)
            End If
        End Set
        Get
            ' Year 0 or 未定义 gives Nothing, which makes the loaders and LoadBillList return at
            ' once; otherwise the result looks like 福建(2017), the same form the setter parses.
            If BillYear = 0US OrElse BillProvince = AzEnum.Province.未定义 Then
                Return Nothing
            Else
                Return _billProvince.ToString & "(" & CStr(_billYear) & ")"
            End If
        End Get
    End Property
    Public Property QuotaTag As String
        Set(value As String)
            ' Mirrors BillTag for the quota catalogue: the same skip rule, then quota items,
            ' direct quota assignments and quota conditions in that order, then QuotaTagChanged.
            value = value.Trim
            If QuotaTag = value AndAlso _quotaItem IsNot Nothing Then
                Return
            End If
            Dim reMatch As Match = AzRegex.ReBillQuota.Match(value)
            If reMatch.Success = False Then Return
            If System.Enum.TryParse(reMatch.Groups("A").Value, _quotaProvince) Then
                _quotaYear = CUShort(reMatch.Groups("B").Value)
                LoadQuotaItem(sys_db)
                LoadComponentQuotaMatchData(sys_db)
                LoadQuotaConditionData(sys_db)
                RaiseEvent QuotaTagChanged(Me, New EventArgs)
            End If
        End Set
        Get
            If QuotaYear = UInt16.MinValue OrElse QuotaProvince = AzEnum.Province.未定义 Then
                Return Nothing
            Else
                Return _quotaProvince.ToString & "(" & CStr(_quotaYear) & ")"
            End If
        End Get
    End Property
    ReadOnly Property BillItem As BillItemData()
        Get
            Return _billItem
        End Get
    End Property
    ReadOnly Property QuotaItem As QuotaItemData()
        Get
            Return _quotaItem
        End Get
    End Property

    Public Sub New(ByRef sysDB As DbClass)
        Me.sys_db = sysDB
    End Sub

    Public Sub LoadBillList(ByRef tvwList As TreeView)
        If String.IsNullOrEmpty(BillTag) Then Return
        ' Catalogue tables are named from the province abbreviation plus the year, e.g.
        ' abbreviation X and year 2017 give QD_X2017_ML here.
        Dim sTabName As String = GetProvinceAbbreviation(Me.BillProvince.ToString) & CStr(BillYear)

        tvwList.BeginUpdate()
        tvwList.Nodes.Clear()
        Dim dtBillLevel As DataTable = AzDB.GetTable(sys_db, "QD_" & sTabName & "_ML")
        ' Rows with PID=0 are roots; each node's Name holds its row ID so LoadChildList can select
        ' its children. At least one root row is needed because Nodes(0) is expanded and selected
        ' below.
        Dim drList As DataRow() = dtBillLevel.Select("PID=0")
        For Each dRow As DataRow In drList
            Me.LoadChildList(tvwList.Nodes.Add(CStr(dRow("ID")), CStr(dRow("MC"))), dtBillLevel)
        Next
        tvwList.Nodes(0).Expand()
        tvwList.SelectedNode = tvwList.Nodes(0)
        dtBillLevel.Dispose()
        tvwList.EndUpdate()
    End Sub
    Public Sub LoadQuotaList(ByRef tvwList As TreeView)
        If String.IsNullOrEmpty(QuotaTag) Then Return
        Dim sTabName As String = GetProvinceAbbreviation(Me.QuotaProvince.ToString) & CStr(QuotaYear)

        tvwList.BeginUpdate()
        tvwList.Nodes.Clear()
        ' Same tree build as LoadBillList, but from the DE_ level table of the quota catalogue.
        Dim dtQuotaLevel As DataTable = AzDB.GetTable(Me.sys_db, "DE_" & sTabName & "_ML")
        Dim drList As DataRow() = dtQuotaLevel.Select("PID=0")
        For Each dRow As DataRow In drList
            Me.LoadChildList(tvwList.Nodes.Add(CStr(dRow("ID")), CStr(dRow("MC"))), dtQuotaLevel)
        Next
        tvwList.Nodes(0).Expand()
        tvwList.SelectedNode = tvwList.Nodes(0)
        dtQuotaLevel.Dispose()
        tvwList.EndUpdate()
    End Sub

    Public Function GetBillItemByLevleId(ByVal levelId As String) As IEnumerable(Of BillItemData)
        ' A substring test on LevelId, so any item whose LevelId contains levelId anywhere is
        ' returned; the filter runs lazily when the result is enumerated, over the array that was
        ' current at the call.
        Return Me._billItem.Where(Function(billData As BillItemData) As Boolean
                                      If billData.LevelId.Contains(levelId) Then
                                          Return True
                                      Else
                                          Return False
                                      End If
                                  End Function)
    End Function
    Public Function GetQuotaItemByLevelId(ByVal levelId As String) As IEnumerable(Of QuotaItemData)
        Return Me._quotaItem.Where(Function(quotaData As QuotaItemData) As Boolean
                                       If quotaData.LevelId.Contains(levelId) Then
                                           Return True
                                       Else
                                           Return False
                                       End If
                                   End Function)
    End Function

    Public Function QuerBillItem(ByVal searchString As String) As IEnumerable(Of BillItemData)
        Dim reString As String = Nothing
        ' Joins the space-separated terms into one pattern that needs them in order with anything
        ' between; empty terms from repeated spaces are skipped. For "梁 C30" the text becomes
        ' ".*梁.*C30", Mid drops the leading two characters, and "梁.*C30" matches an item whose
        ' code or name contains 梁 followed later by C30.
        For Each value As String In searchString.Split(" "c)
            If String.IsNullOrEmpty(value) Then Continue For
            reString &= ".*" & value
        Next
        reString = Mid(reString, 3)
        Return Me._billItem.Where(Function(billData As BillItemData) As Boolean
                                      If Regex.IsMatch(billData.ItemCode, reString) = False _
                                  AndAlso Regex.IsMatch(billData.ItemName, reString) = False Then
                                          Return False
                                      Else
                                          Return True
                                      End If
                                  End Function)
    End Function
    Public Function QueryQuotaItem(ByVal searchString As String) As IEnumerable(Of QuotaItemData)
        Dim reString As String = Nothing
        ' Same pattern building as QuerBillItem, tested against quota codes and names.
        For Each value As String In searchString.Split(" "c)
            If String.IsNullOrEmpty(value) Then Continue For
            reString &= ".*" & value
        Next
        reString = Mid(reString, 3)
        Return Me._quotaItem.Where(Function(quotaData As QuotaItemData) As Boolean
                                       If Regex.IsMatch(quotaData.ItemCode, reString) = False _
                                   AndAlso Regex.IsMatch(quotaData.ItemName, reString) = False Then
                                           Return False
                                       Else
                                           Return True
                                       End If
                                   End Function)
    End Function

    Public Function GetBillItemById(ByVal billItemId As Integer) As BillItemData
        ' Returns Nothing for an id outside the loaded catalogue instead of throwing.
        If Me.dicBillItem.ContainsKey(billItemId) Then
            Return Me.dicBillItem(billItemId)
        Else
            Return Nothing
        End If
    End Function
    Public Function GetQuotaItemById(ByVal quotaItemId As Integer) As QuotaItemData
        If Me.dicQuotaItem.ContainsKey(quotaItemId) Then
            Return Me.dicQuotaItem(quotaItemId)
        Else
            Return Nothing
        End If
    End Function

    Public Function MatchBillItem(ByVal componentType As AzEnum.AzComponentType,
                                  ByVal propertyId As Integer,
                                  ByVal dicComponentProperty As Dictionary(Of String, String)) As BillItemData
        ' A direct assignment for propertyId wins; otherwise the type's conditions are tested in
        ' order against the property name-to-value dictionary, and the first match supplies its
        ' first item id. Returns Nothing when neither applies.
        If Me.dicBillMatch.ContainsKey(propertyId) Then
            Return Me.dicBillItem(Me.dicBillMatch(propertyId))
        End If
        If Me.dicBillCondition.ContainsKey(componentType) Then
            Dim billMatchCondition As BillQuotaMatchConditionData() = Me.dicBillCondition(componentType)
            For Each matchData As BillQuotaMatchConditionData In billMatchCondition
                If matchData.IsMatch(dicComponentProperty) Then
                    Return Me.dicBillItem(matchData.ItemIds(0))
                End If
            Next
        End If
        Return Nothing
    End Function
    Public Function MatchQuotaItem(ByVal componentType As AzEnum.AzComponentType,
                                   ByVal propertyId As Integer,
                                   ByVal dicComponentProperty As Dictionary(Of String, String)) As QuotaItemData()
        Dim iQuotaIds() As Integer = Nothing
        ' Same two sources as MatchBillItem, but the condition loop does not stop at a match, so
        ' the last matching condition's id list is used.
        If Me.dicQuotaMatch.ContainsKey(propertyId) Then
            iQuotaIds = Me.dicQuotaMatch(propertyId)
        ElseIf Me.dicQuotaCondition.ContainsKey(componentType) Then
            Dim quotaMatchCondition As BillQuotaMatchConditionData() = Me.dicQuotaCondition(componentType)
            For Each matchData As BillQuotaMatchConditionData In quotaMatchCondition
                If matchData.IsMatch(dicComponentProperty) Then
                    iQuotaIds = matchData.ItemIds
                End If
            Next
        End If
        If iQuotaIds Is Nothing Then Return Nothing

        ' Ids become items in their stored order, e.g. ids {12, 15} give a two-element array
        ' holding quota items 12 and 15.
        Dim quotaList(iQuotaIds.Length - 1) As QuotaItemData
        For i As Integer = 0 To iQuotaIds.Length - 1
            quotaList(i) = Me.dicQuotaItem(iQuotaIds(i))
        Next
        Return quotaList
    End Function

    Private Function GetProvinceId(ByVal provinceName As String) As Integer
        Dim iProvinceId As Integer = 0
        Dim dTable As DataTable
        ' Single quotes are doubled so the name stays one SQL string literal; Rows(0) is read
        ' directly, so a name with no row throws.
        dTable = AzDB.GetTableBySql(Me.sys_db, "Select ID From Province_List Where Name='" & Replace(provinceName, "'", "''") & "'")
        iProvinceId = CInt(dTable.Rows(0)(0))
        dTable.Dispose()
        Return iProvinceId
    End Function
    Private Function GetProvinceAbbreviation(ByVal provinceName As String) As String
        Dim sProvinceName As String = Nothing
        Dim dTable As DataTable
        ' Same lookup for the abbreviation that, joined with the year, forms every catalogue table
        ' name.
        dTable = AzDB.GetTableBySql(Me.sys_db, "Select Abbreviation From Province_List Where Name='" & Replace(provinceName, "'", "''") & "'")
        sProvinceName = dTable.Rows(0)(0).ToString
        dTable.Dispose()
        Return sProvinceName
    End Function
    Private Sub LoadChildList(ByVal nodeList As TreeNode, ByRef dtBillList As DataTable)
        ' Recursively adds rows whose PID equals this node's Name (its ID), depth first; recursion
        ' ends at rows with no children.
        Dim drList As DataRow() = dtBillList.Select("PID=" & nodeList.Name)
        For Each drData As DataRow In drList
            Me.LoadChildList(nodeList.Nodes.Add(CStr(drData("ID")), CStr(drData("MC"))), dtBillList)
        Next
    End Sub

    Private Sub LoadBillItem(ByVal sysDB As DbClass)
        If String.IsNullOrEmpty(Me.BillTag) Then Return
        Dim sTabName As String = GetProvinceAbbreviation(Me.BillProvince.ToString) & Me.BillYear
        Dim billItem As BillItemData = Nothing
        Dim i As Integer = 0
        Dim dicBillTz As New Dictionary(Of Integer, List(Of String))
        Dim dTable As DataTable
        Dim dtTz As DataTable
        Dim iBillId As Integer

        ' Items come from the _XM table and their feature texts (XMTZ) from the _XMTZ table of the
        ' same catalogue.
        dTable = AzDB.GetTableBySql(sysDB, "Select ID,XMBH,XMMC,GZNR,DW,LevelID From QD_" & sTabName & "_XM")
        dtTz = AzDB.GetTableBySql(sysDB, "Select ID,XMTZ From QD_" & sTabName & "_XMTZ")
        ' Groups feature rows by bill ID in table order, so an item with three XMTZ rows gets a
        ' three-element array; items with none receive Nothing.
        For Each dRow As DataRow In dtTz.Rows
            iBillId = CInt(dRow("ID"))
            If dicBillTz.ContainsKey(iBillId) Then
                dicBillTz(iBillId).Add(dRow("XMTZ").ToString)
            Else
                Dim listTz As New List(Of String)
                listTz.Add(dRow("XMTZ").ToString)
                dicBillTz.Add(iBillId, listTz)
            End If
        Next

        Me.dicBillItem.Clear()
        ' Dictionary and array are both sized from the row count and filled in one pass, so they
        ' hold the same objects; a duplicate ID makes Add throw.
        Me.dicBillItem = New Dictionary(Of Integer, BillItemData)(dTable.Rows.Count)
        Me._billItem = New BillItemData(dTable.Rows.Count - 1) {}
        For Each dRow As DataRow In dTable.Rows
            iBillId = CInt(dRow("ID"))
            If dicBillTz.ContainsKey(iBillId) Then
                billItem = New BillItemData(dRow, dicBillTz(iBillId).ToArray)
            Else
                billItem = New BillItemData(dRow, Nothing)
            End If
            Me._billItem(i) = billItem
            Me.dicBillItem.Add(billItem.ID, billItem)
            i += 1
        Next
        dicBillTz.Clear()
        dTable.Dispose()
        dtTz.Dispose()
    End Sub
    Private Sub LoadQuotaItem(ByVal sysDB As DbClass)
        If String.IsNullOrEmpty(Me.QuotaTag) Then Return
        Dim sTabName As String = GetProvinceAbbreviation(Me.QuotaProvince.ToString) & Me.QuotaYear
        Dim i As Integer
        Dim dTable As DataTable

        ' Quota items carry no feature table; each row maps straight to a QuotaItemData placed in
        ' row order in both collections.
        dTable = AzDB.GetTableBySql(sysDB, "Select ID,BH,MC,DW,LevelID From DE_" & sTabName & "_XM")

        Me.dicQuotaItem.Clear()
        Me._quotaItem = New QuotaItemData(dTable.Rows.Count - 1) {}
        Me.dicQuotaItem = New Dictionary(Of Integer, QuotaItemData)(dTable.Rows.Count)
        For Each dRow As DataRow In dTable.Rows
            Dim quotaItem As New QuotaItemData(CInt(dRow("ID")), dRow("BH").ToString, dRow("MC").ToString, dRow("DW").ToString, dRow("LevelID").ToString)
            Me._quotaItem(i) = quotaItem
            Me.dicQuotaItem.Add(quotaItem.ID, quotaItem)
            i += 1
        Next
    End Sub

    Private Sub LoadComponentBillMatchData(ByVal sysDB As DbClass)
        If String.IsNullOrEmpty(Me.BillTag) Then Return
        Dim dTable As DataTable

        Me.dicBillMatch.Clear()
        ' ProvinceId is filtered by the numeric value of the Province enum; RecId must be unique
        ' for the province and year or Add throws.
        dTable = AzDB.GetTableBySql(sysDB, "Select RecId,BillId From Az_Cpt_Bill Where ProvinceId=" & CInt(Me.BillProvince) & " And Year=" & CStr(Me.BillYear))
        For Each dRow As DataRow In dTable.Rows
            Me.dicBillMatch.Add(CInt(dRow("RecId")), CInt(dRow("BillId")))
        Next
        dTable.Dispose()
    End Sub
    Private Sub LoadComponentQuotaMatchData(ByVal sysDB As DbClass)
        If String.IsNullOrEmpty(Me.QuotaTag) Then Return
        Dim strArr As String()
        Dim arrQuotaId As Integer()
        Dim dTable As DataTable

        Me.dicQuotaMatch.Clear()
        dTable = AzDB.GetTableBySql(sysDB, "Select RecId,QuotaId From Az_Cpt_Quota Where ProvinceId=" & CInt(Me.QuotaProvince) & " And Year=" & CStr(Me.QuotaYear))
        For Each dRow As DataRow In dTable.Rows
            ' QuotaId holds comma-separated ids, e.g. "12,15,30" becomes {12, 15, 30}; each part
            ' goes through CInt, so a non-numeric part throws.
            strArr = dRow("QuotaId").ToString.Split(","c)
            ' ReDim allocates a new array for each row, so arrays already stored in the dictionary
            ' are not overwritten.
            ReDim arrQuotaId(strArr.Length - 1)
            For i As Integer = 0 To strArr.Length - 1
                arrQuotaId(i) = CInt(strArr(i))
            Next
            Me.dicQuotaMatch.Add(CInt(dRow("RecId")), arrQuotaId)
        Next
        dTable.Dispose()
    End Sub

End Class
End Namespace
