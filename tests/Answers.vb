' Answers the modal windows that Main opens, as a user would, from a WinForms timer: each file
' dialog takes the next name (Cancel, or none left, cancels it); each message box is noted and
' closed. Under Mono both are forms in Application.OpenForms.
Friend Class Answers
    Implements IDisposable

    Public Const Cancel As String = Nothing
    Public ReadOnly Messages As New List(Of String)
    Public Dialogs As Integer
    Private ReadOnly names As Queue(Of String)
    Private WithEvents clock As New Timer() With {.Interval = 100}

    Public Sub New(ParamArray names() As String)
        Me.names = New Queue(Of String)(names)
        clock.Start()
    End Sub

    Private Sub Answer() Handles clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(text.GetValue(f))
                f.Close()
            ElseIf f.AcceptButton IsNot Nothing Then
                Dialogs += 1
                Dim name = If(names.Count > 0, names.Dequeue(), Cancel)
                If name Is Nothing Then
                    CType(f.CancelButton, Button).PerformClick()
                Else
                    ' Mono's file dialog: the second combo box is the file name box.
                    f.Controls.OfType(Of ComboBox)().ElementAt(1).Text = name
                    CType(f.AcceptButton, Button).PerformClick()
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        clock.Dispose()
    End Sub
End Class
