<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Word's part in the tests: the add-in is loaded once per process through the stand-in runtime,
''' as Word loads it, and each test opens its own document in the same Word.
''' </summary>
Public Module WordSession

    Public ReadOnly Host As New WordStandIn.AddInHost(New Microsoft.Office.Interop.Word.Application,
                                                      GetType(Translate.TranslitGT).Assembly)

    Public ReadOnly Property AddIn As Translate.TranslitGT
        Get
            Return CType(Host.AddIn, Translate.TranslitGT)
        End Get
    End Property

    ''' <summary>Opens text as the active document with the first occurrence of selected selected.</summary>
    Public Function Open(text As String, selected As String) As Microsoft.Office.Interop.Word.Document
        Dim document As New Microsoft.Office.Interop.Word.Document(text)
        Host.Application.ActiveDocument = document
        [Select](selected)
        Return document
    End Function

    Public Sub [Select](selected As String)
        Dim selection = Host.Application.Selection
        selection.Start = Host.Application.ActiveDocument.Content.Text.IndexOf(selected)
        selection.End = selection.Start + selected.Length
    End Sub

    ''' <summary>
    ''' Runs action and answers the message box that it shows, as a user would. Returns the
    ''' message's text, or Nothing when no message was shown.
    ''' </summary>
    Public Function AnswerMessage(action As Action) As String
        Dim message As String = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
                    Dim textField = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If textField IsNot Nothing Then
                        message = CStr(textField.GetValue(form))
                        form.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return message
    End Function

End Module
