''' <summary>
''' Opens Form1 as a user does and answers the modal dialogs and message boxes it shows.
''' </summary>
Public Module Helpers
    Private answers As New Queue(Of Func(Of Form, Boolean))
    Public Messages As New List(Of String)
    Private WithEvents Ticker As Timer

    ''' <summary>Opens Form1 with a new timer for the answers, on this test's thread.</summary>
    Public Function Open() As Form1
        answers.Clear()
        Ticker = New Timer With {.Interval = 100}
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Queues an answer: it gets the next dialog form and returns True when it handled it.</summary>
    Public Sub Answer(ByVal handler As Func(Of Form, Boolean))
        answers.Enqueue(handler)
        Ticker.Start()
    End Sub

    ''' <summary>Answers the next message box by clicking the button with this text, keeping its message.</summary>
    Public Sub Click(ByVal button As String)
        Answer(Function(f)
                   Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   If field IsNot Nothing Then Messages.Add(CStr(field.GetValue(f)))
                   Return Press(f, button)
               End Function)
    End Sub

    Public Function Press(ByVal parent As Control, ByVal text As String) As Boolean
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If Press(c, text) Then Return True
        Next
        Return False
    End Function

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        If answers.Count = 0 Then
            Ticker.Stop()
            Return
        End If
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Modal AndAlso answers.Peek()(f) Then
                answers.Dequeue()
                Return
            End If
        Next
    End Sub
End Module
