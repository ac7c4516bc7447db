' Stand-in for Microsoft Word, which is not rebuilt here: a short program that does Word's part and
' no more. It opens a UTF-8 text file as the active document, selects a span of it, loads the add-in
' as the runtime does, then works through its command line in order and unloads the add-in:
'   --select START END   selects that span (at the start the whole text is selected)
'   --type TEXT          types TEXT over the selection with track changes on
'   --revisions          prints the add-in's revision count (its public trackRevisions call)
'   BUTTON               clicks that ribbon button (ButtonAuto, ButtonToCir, ButtonToLat) and
'                        prints the document text
' A message box that the add-in shows stays on screen until it is answered, as in Word.
Namespace WordStandIn

    Public Module Program

        Public Function Main(args As String()) As Integer
            Console.OutputEncoding = New Text.UTF8Encoding(False)
            Dim document As New Microsoft.Office.Interop.Word.Document(IO.File.ReadAllText(args(0), Text.Encoding.UTF8))
            Dim application As New Microsoft.Office.Interop.Word.Application With {.ActiveDocument = document}
            application.Selection.End = document.Content.End
            Dim host As New AddInHost(application, Reflection.Assembly.Load("App"))
            Dim i = 1
            While i < args.Length
                Select Case args(i)
                    Case "--select"
                        application.Selection.Start = CInt(args(i + 1))
                        application.Selection.End = CInt(args(i + 2))
                        i += 2
                    Case "--type"
                        document.TrackRevisions = True
                        application.Selection.TypeText(args(i + 1))
                        document.TrackRevisions = False
                        i += 1
                    Case "--revisions"
                        Dim addIn As Object = host.AddIn
                        Console.WriteLine("Revisions: " & CStr(addIn.trackRevisions()))
                    Case Else
                        Dim button = host.Click(args(i))
                        If button Is Nothing Then
                            Console.Error.WriteLine("No ribbon button " & args(i))
                            Return 1
                        End If
                        Console.WriteLine("[" & button.Label & "]")
                        Console.WriteLine(document.Content.Text)
                End Select
                i += 1
            End While
            host.Unload()
            Return 0
        End Function

    End Module

End Namespace
