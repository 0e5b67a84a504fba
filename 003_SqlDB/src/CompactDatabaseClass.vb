' Declares ComPactData, whose body is empty, so calling it does nothing.
Imports System.Data.SqlServerCe

Public Class CompactDatabaseClass

    Public Sub ComPactData()

    End Sub

End Class
