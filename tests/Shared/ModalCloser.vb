Imports System.Windows.Forms

''' <summary>
''' Closes the modal boxes that a call under test shows: a WinForms timer, started before the call,
''' closes every open form of the moment while the box's own message loop runs.
''' </summary>
Public NotInheritable Class ModalCloser
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 200}
    Public Property Closed As Integer

    Public Sub New()
        AddHandler _timer.Tick, Sub()
                                    For Each openForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        openForm.Close()
                                        Closed += 1
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
