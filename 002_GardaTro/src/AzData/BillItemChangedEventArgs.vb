' Event arguments that pair the bill item before a change with the bill item after it. The
' constructor stores both references once, and the two read-only properties hand them back
' unchanged to any handler.
Namespace AzData
    ''' <summary>
    ''' 清单项改变事件参数
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BillItemChangedEventArgs
        Inherits EventArgs

        Private _oldItem As BillItemData
        Private _newItem As BillItemData

        Public ReadOnly Property OldItem() As BillItemData
            Get
                Return Me._oldItem
            End Get
        End Property

        Public ReadOnly Property NewItem() As BillItemData
            Get
                Return Me._newItem
            End Get
        End Property

        Public Sub New(ByVal oldItem As BillItemData, ByVal newItem As BillItemData)
            Me._oldItem = oldItem
            Me._newItem = newItem
        End Sub
    End Class
End Namespace
