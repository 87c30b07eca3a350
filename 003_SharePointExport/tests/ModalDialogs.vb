Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers, from the test, the modal dialogs and message boxes that an action opens, so that none
''' blocks: each new modal form goes to the next handler, in order.
''' </summary>
Public NotInheritable Class ModalDialogs

    Public Shared Sub Run(ByVal action As Action, ByVal ParamArray handlers() As Action(Of Form))
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(handlers)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If form.Visible AndAlso form.Modal AndAlso known.Add(form) Then
                            Dim handler As Action(Of Form) = If(pending.Count > 0, pending.Dequeue(), Sub(f As Form) f.Close())
                            form.BeginInvoke(Sub() handler(form))
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Assert.True(pending.Count = 0, pending.Count & " expected dialog(s) did not open.")
    End Sub

    ''' <summary>
    ''' A handler that records a message box's text and answers it.
    ''' </summary>
    Public Shared Function Answer(ByVal messages As List(Of String), Optional ByVal result As DialogResult = DialogResult.OK) As Action(Of Form)
        Return Sub(form As Form)
                   Dim textField As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                   messages.Add(If(textField Is Nothing, form.Text, CStr(textField.GetValue(form))))
                   form.DialogResult = result
               End Sub
    End Function

    ''' <summary>
    ''' The named control inside a form or control.
    ''' </summary>
    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

End Class
