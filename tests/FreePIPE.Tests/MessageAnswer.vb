Imports System.Windows.Forms

''' <summary>
''' Answers each message box that the program shows while a test runs, in place of a person, and
''' keeps the titles it answered. Under Mono, where the tests run, a message box is a form
''' (MessageBoxForm) that the test thread's timer sees while the box waits.
''' </summary>
Public Class MessageAnswer
    Implements IDisposable

    Public ReadOnly Titles As New List(Of String)
    Private ReadOnly Answer As New Timer With {.Interval = 200}

    Public Sub New(ByVal Result As DialogResult)
        AddHandler Answer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        Titles.Add(Box.Text)
                                        Box.DialogResult = Result
                                    Next
                                End Sub
        Answer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answer.Dispose()
    End Sub
End Class
