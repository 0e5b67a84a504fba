' Carries a proposed circuit name to handlers, which can set Cancel to veto it.
Namespace Electrical
    Friend Class CircuitNameChangingEventArgs
        Inherits EventArgs

        Public Property Cancel As Boolean
        Public Property Value As String

        Public Sub New(newName As String)
            Value = newName
        End Sub

    End Class
End Namespace
