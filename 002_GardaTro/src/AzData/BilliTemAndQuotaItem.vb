' Defines read-only records for a bill item and a quota item. Values are fixed at construction by
' Friend constructors. Bill items are built from a database row plus a separately supplied array
' of work characters, while quota items take their fields directly.
Namespace AzData
''' <summary>
''' 表示清单项的数据结构
''' </summary>
''' <remarks></remarks>
Public Class BillItemData

    Private _id As Integer

    Public ReadOnly Property ID As Integer
        Get
            Return _id
        End Get
    End Property

    Private _itemCode As String
    Public ReadOnly Property ItemCode As String
        Get
            Return _itemCode
        End Get
    End Property


    Private _itemName As String
    Public ReadOnly Property ItemName As String
        Get
            Return _itemName
        End Get
    End Property

    Private _unit As String
    Public ReadOnly Property Unit As String
        Get
            Return _unit
        End Get
    End Property

    Private _levelId As String
    Public ReadOnly Property LevelId As String
        Get
            Return _levelId
        End Get
    End Property

    Private _workContents() As String
    Public ReadOnly Property WorkContents As String()
        Get
            Return _workContents
        End Get
    End Property

    Private _workCharacters() As String
    Public ReadOnly Property WorkCharacters As String()
        Get
            Return _workCharacters
        End Get
    End Property

    ''' <summary>
    ''' Column values are read by name; CInt on the ID column throws if it is DBNull, and the string
    ''' columns become their ToString text.
    ''' </summary>
    Friend Sub New(drBillItem As DataRow, workCharacters As String())
        _id = CInt(drBillItem("ID"))
        _itemCode = drBillItem("XMBH").ToString()
        _itemName = drBillItem("XMMC").ToString()
        _unit = drBillItem("DW").ToString()
        _levelId = drBillItem("LevelID").ToString()
        ' GZNR holds work contents one per CR-separated line, and an empty value yields a
        ' one-element array holding an empty string.
        Me._workContents = drBillItem("GZNR").ToString().Split(vbCr)
        ' The array is stored as given, not read from the row, so callers decide how work
        ' characters are obtained.
        _workCharacters = workCharacters
    End Sub
End Class

''' <summary>
''' 表示定额项的数据结构
''' </summary>
''' <remarks></remarks>
Public Class QuotaItemData

    Private _id As Integer

    Public ReadOnly Property ID As Integer
        Get
            Return _id
        End Get
    End Property

    Private _itemCode As String
    Public ReadOnly Property ItemCode As String
        Get
            Return _itemCode
        End Get
    End Property


    Private _itemName As String
    Public ReadOnly Property ItemName As String
        Get
            Return _itemName
        End Get
    End Property

    Private _unit As String
    Public ReadOnly Property Unit As String
        Get
            Return _unit
        End Get
    End Property

    Private _levelId As String
    Public ReadOnly Property LevelId As String
        Get
            Return _levelId
        End Get
    End Property

    ''' <summary>
    ''' All five values are assigned unchecked, so Nothing strings pass straight through to the
    ''' properties.
    ''' </summary>
    Friend Sub New(id As Integer, itemCode As String, itemName As String, unit As String, levelId As String)
        _id = id
        _itemCode = itemCode
        _itemName = itemName
        _unit = unit
        _levelId = levelId
    End Sub
End Class

End Namespace
