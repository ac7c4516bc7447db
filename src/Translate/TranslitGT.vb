' Converts the selected text of the active Word document in place between Serbian Latin and
' Serbian Cyrillic script, alongside the generated code that connects the add-in to Word.
' AutoTranslate picks the direction by searching the selection for letters from two lists,
' reselects the original selection and hands off to transToCir or transToLat. Each conversion
' rebuilds a range from the current selection and runs a fixed sequence of case-sensitive
' replace-all passes over it. After every pass it calls progbarupdate, which advances the one
' shared Progres window. All Word access goes through Globals.TranslitGT, which Initialize sets to
' this instance, so the conversions need initialization to have run first. The field replaceCount
' is shared: trackRevisions adds to it, and both conversions reset it to zero.
Imports Word = Microsoft.Office.Interop.Word

Namespace Translate
<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 System.Security.Permissions.PermissionSetAttribute(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class TranslitGT
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Created in InitializeControls, bracketed by BeginInit and EndInit during data binding, and
    ''' disposed in OnShutdown; VstoSmartTags below follows the same life cycle.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents VstoSmartTags As Microsoft.Office.Tools.SmartTagCollection
    ''' <summary>
    ''' Host Word application, filled in by Initialize; once Globals.TranslitGT points here,
    ''' Me.Application and Globals.TranslitGT.Application are the same object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Friend WithEvents Application As Word.Application
    ''' <summary>
    ''' One progress window for the add-in's whole life: both conversions show, reset and hide this
    ''' same instance rather than creating a new one, so its bar keeps whatever Step and Maximum the
    ''' Progres form defines.
    ''' </summary>
    Public prog As New Progres
    ''' <summary>
    ''' Running count of inserted revisions added up by trackRevisions; transToCir and transToLat
    ''' set it back to zero when they finish.
    ''' </summary>
    Dim replaceCount As Integer = 0

    ''' <summary>
    ''' Stores the factory in Globals.Factory, which InitializeControls reads later to build the
    ''' task-pane and smart-tag collections, so this assignment must come first.
    ''' </summary>
    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Word.ApplicationFactory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    ''' <summary>
    ''' Sets Application and Globals.TranslitGT before any of the Initialize helpers run, because
    ''' everything else reaches Word through Globals.TranslitGT.Application.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), DebuggerNonUserCode(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Word.Application)(GetType(Word.Application), "Application")
        Globals.TranslitGT = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    ''' <summary>
    ''' OnStartup raises the Startup event, which ThisAddIn_Startup is wired to with Handles.
    ''' </summary>
    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub FinishInitialization()
        Me.OnStartup()
    End Sub

    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), DebuggerNonUserCode(), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    ''' <summary>
    ''' Does nothing when there is no data host or its cache is not initialized; otherwise it fills
    ''' this instance's cached members from the host.
    ''' </summary>
    <DebuggerNonUserCode(), System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    ''' <summary>
    ''' Empty hook; Initialize still calls it after the controls and components are set up.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), DebuggerNonUserCode(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub InitializeData()
    End Sub

    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), DebuggerNonUserCode()> _
    Private Sub BindToData()
    End Sub

    ''' <summary>
    ''' These wrappers pass this instance to DataHost as the host object. Unlike
    ''' InitializeCachedData, they do not check DataHost for Nothing, so a data host must be
    ''' present.
    ''' </summary>
    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), DebuggerNonUserCode()> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    ''' <summary>
    ''' Calls BeginInit on CustomTaskPanes and VstoSmartTags, so InitializeControls must already
    ''' have created them or this throws.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), DebuggerNonUserCode()> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    ''' <summary>
    ''' Ends initialization in the reverse order of BeginInitialization: the collections are closed
    ''' before the add-in itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), DebuggerNonUserCode(), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Both collections are built through Globals.Factory, which the constructor set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), DebuggerNonUserCode(), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
        Me.VstoSmartTags = Globals.Factory.CreateSmartTagCollection(Nothing, Nothing, "VstoSmartTags", "VstoSmartTags", Me)
    End Sub

    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub InitializeComponents()
    End Sub

    ''' <summary>
    ''' Same DataHost delegation as StartCaching, with the same need for a data host.
    ''' </summary>
    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    ''' <summary>
    ''' Disposes both collections before the base shutdown. They exist only after
    ''' InitializeControls, so this assumes initialization completed.
    ''' </summary>
    <DebuggerNonUserCode(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub OnShutdown()
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    ''' <summary>
    ''' Startup and Shutdown handlers are wired up but empty.
    ''' </summary>
    Private Sub ThisAddIn_Startup() Handles Me.Startup

    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub

    '------------------------------------------Auotmatic Translate-------------------------------------------------
    Public Sub AutoTranslate()
        ' Picks the direction of conversion from the letters in the selection and delegates the
        ' whole conversion to transToCir or transToLat.
        Dim selection As Word.Selection = Globals.TranslitGT.Application.Selection
        Dim latinLetters, cyrillicLetters As String()
        Dim selRange As Word.Range
        Dim selStart, selEnd As Integer
        selStart = Globals.TranslitGT.Application.Selection.Start
        selEnd = Globals.TranslitGT.Application.Selection.End
        ' A separate Range over the selection's positions is searched, so the Find calls below do
        ' not move the user's Selection.
        selRange = Globals.TranslitGT.Application.ActiveDocument.Range(selStart, selEnd)
        ' Searched in this order and case-insensitively, so "B" also finds "b" and "i" also finds
        ' "I". The index i walks this list and the Cyrillic list together.
        latinLetters = New String() {"i", "u", "n", "v", "G", "g", "I", "B", "U", "N", _
                    "B", "V", "D", "d", "Ž", "ž", "Z", "z", "L", "l", "m", "R", "r", "S", _
                    "s", "t", "F", "f", "H", "h", "C", "c", "Č", "č", "Š", "š", "Lj", _
                    "lj", "Nj", "nj", "Ć", "ć", "Đ", "đ", "Dž", "dž"}

        ' Ten entries shorter than latinLetters (36 against 46), so for the later indexes only the
        ' Latin letter is tried.
        cyrillicLetters = New String() {"Б", "б", "Г", "г", "Д", "д", "Ж", "ж", "З", "з", "И", "и", "Л", "л", "П", "п", "У", "у", "Ф", "ф", _
                      "Ц", "ц", "Ч", "ч", "Ш", "ш", "Љ", "љ", "Њ", "њ", "Ћ", "ћ", "Ђ", "ђ", "Џ", "џ"}
        ' A selection of zero or one characters is rejected before any search.
        If selRange.Characters.Count <= 1 Then
            MsgBox("Selection Error! Please select at least two characters to use Translate!", MsgBoxStyle.OkOnly)
            Exit Sub
        Else

            Try
                ' For each index, the Latin letter is tried first and then the Cyrillic one, and
                ' the first hit decides. For "Džin", indexes 0 ("i") finds "i", so transToCir
                ' runs. For "бор", index 0 ("i") fails, and then Cyrillic "Б", matched
                ' case-insensitively, finds "б", so transToLat runs.
                For i As Short = 0 To (latinLetters.Count) - 1 Step 1
                    ' On success Word redefines selRange to the found text, but the decision is
                    ' made and the loop exits right away, so the narrowed range is never searched
                    ' again.
                    If selRange.Find.Execute(FindText:=latinLetters.GetValue(i), MatchCase:=False, Forward:=True) = True Then
                        ' The conversions read Selection.Start and Selection.End again, so they
                        ' work on the user's original selection, not on the single letter that was
                        ' found.
                        selection.Select()
                        'keyboard translit script procedure
                        Call transToCir()
                        Exit Sub
                    ElseIf i < cyrillicLetters.Count AndAlso selRange.Find.Execute(FindText:=cyrillicLetters.GetValue(i), MatchCase:=False, Forward:=True) = True Then
                        selection.Select()
                        'keyboard translit script procedure
                        Call transToLat()
                        Exit Sub
                    End If
                Next
                ' No letter of either list is in the selection.
                MsgBox("Selection Error! Please use one of built-in buttons for explicit translation!", MsgBoxStyle.OkOnly)
            Catch ex As Exception
                ' This also catches exceptions raised inside transToCir or transToLat, and shows
                ' the same text as the no-match case.
                MsgBox("Selection Error! Please use one of built-in buttons for explicit translation!", MsgBoxStyle.OkOnly)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Converts Latin to Cyrillic by running 52 replace-all passes over the selected range:
    ''' digraphs and diacritic letters first, then single letters, then two merge passes.
    ''' </summary>
    Public Sub transToCir()
        Dim selection As Word.Selection = Globals.TranslitGT.Application.Selection
        Dim myRange As Word.Range
        Dim selStart, selEnd As Integer
        selStart = Globals.TranslitGT.Application.Selection.Start
        selEnd = Globals.TranslitGT.Application.Selection.End
        ' Replacements are confined to this range, which is rebuilt from the live selection and
        ' not taken from AutoTranslate, so the method also works when called directly.
        myRange = Globals.TranslitGT.Application.ActiveDocument.Range(selStart, selEnd)
        With myRange.Find
            ' Taken before the length check so the label can show the original selection size.
            Dim strCharCount As String = selection.Characters.Count.ToString
            ' Repeated here because the method is Public and may be called without AutoTranslate's
            ' check in front of it.
            If selection.Characters.Count <= 1 Then
                MsgBox("Selection Error! Please select at least two characters to use Translate!", MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                ' The shared window is reset to zero and relabelled on every run, because a
                ' previous run leaves the bar where it stopped.
                prog.Show()
                prog.PBar1.Value = 0
                prog.Label1.Text = "Selektovano je: " & strCharCount & " karaktera."
                prog.Label2.Text = "Trenutno je obrađeno: 0% teksta."



                ' Screen redraw is off for all the passes and turned back on only after the last
                ' one.
                Globals.TranslitGT.Application.ScreenUpdating = False
                '-----------------------Digraphs-----------------------------
                .Execute(FindText:="Lj", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Љ", _
                    MatchCase:=True)
                ' Each replace pass is followed by exactly one progress step, so the number of
                ' steps equals the number of passes.
                Call progbarupdate()
                ' MatchCase makes "Lj" and "lj" separate passes; an all-capital "LJ" matches
                ' neither digraph pass and is later converted letter by letter.
                .Execute(FindText:="lj", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="љ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Nj", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Њ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="nj", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="њ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ć", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ћ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ć", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ћ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Đ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ђ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="đ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ђ", _
                    MatchCase:=True)
                Call progbarupdate()
                ' Dž has to come before the single D and ž passes. "Džin" becomes "Џin" and then
                ' "Џин"; with the other order, D→Д and ž→ж would give "Джин".
                .Execute(FindText:="Dž", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Џ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="dž", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="џ", _
                    MatchCase:=True)
                Call progbarupdate()

                ' By this point every digraph in the range has become one Cyrillic letter, so the
                ' single-letter passes cannot split a pair.
                .Execute(FindText:="B", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Б", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="b", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="б", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="V", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="В", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="v", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="в", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="G", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Г", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="g", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="г", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="D", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Д", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="d", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="д", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ž", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ж", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ž", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ж", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Z", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="З", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="z", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="з", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="I", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="И", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="i", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="и", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="L", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Л", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="l", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="л", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="m", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="м", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="N", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Н", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="n", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="н", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="P", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="П", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="p", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="п", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="R", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Р", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="r", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="р", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="S", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="С", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="s", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="с", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="t", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="т", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="U", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="У", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="u", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="у", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="F", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ф", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="f", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ф", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="H", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Х", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="h", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="х", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="C", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ц", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="c", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ц", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Č", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ч", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="č", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ч", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Š", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ш", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="š", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ш", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="K", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="К", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="k", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="к", _
                    MatchCase:=True)
                ' The two passes that follow run after all Latin letters are done, and merge any л
                ' or Н followed by Cyrillic ј in the range into the single letters љ and Њ.
                Call progbarupdate()
                '----------------------------------------------reverse-----------------------------------------
                .Execute(FindText:="лј", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="љ", _
                        MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Нј", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Њ", _
                    MatchCase:=True)
                Call progbarupdate()
                '--------------------------------------------------------------------------------------------------------
                Globals.TranslitGT.Application.ScreenUpdating = True
                ' Clears the status text that progbarupdate sets again on every pass.
                Globals.TranslitGT.Application.StatusBar = ""
                ' Clears any formatting criteria left on this Find object and its Replacement, so
                ' they do not carry into later searches.
                .ClearFormatting()
                .Replacement.ClearFormatting()
                ' Empties the document's entire undo history, so neither this conversion nor any
                ' earlier edit can be undone afterwards.
                Application.ActiveDocument.UndoClear()
                prog.Hide()
                ' Only drops the local reference; the Word selection itself is untouched.
                selection = Nothing
                replaceCount = 0


            End If
        End With
    End Sub
    ''' <summary>
    ''' Mirror of transToCir from Cyrillic to Latin: 50 passes, with no merge passes at the end.
    ''' Each pass looks only for Cyrillic letters, so Latin text produced by earlier passes is never
    ''' matched again.
    ''' </summary>
    Public Sub transToLat()
        Dim selection As Word.Selection = Globals.TranslitGT.Application.Selection
        Dim myRange As Word.Range
        Dim selStart, selEnd As Integer
        selStart = Globals.TranslitGT.Application.Selection.Start
        selEnd = Globals.TranslitGT.Application.Selection.End
        myRange = Globals.TranslitGT.Application.ActiveDocument.Range(selStart, selEnd)
        With myRange.Find
            Dim strCharCount As String = selection.Characters.Count.ToString
            ' Same zero-or-one-character rejection as in transToCir, because this Public method
            ' can also be called on its own.
            If selection.Characters.Count <= 1 Then
                MsgBox("Selection Error! Please select at least two characters to use Translate!", MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                prog.Show()
                prog.PBar1.Value = 0
                prog.Label1.Text = "Selektovano je: " & strCharCount & " karaktera."
                prog.Label2.Text = "Trenutno je obrađeno: 0% teksta."


                Globals.TranslitGT.Application.ScreenUpdating = False
                '-----------------------Digraphs-----------------------------
                .Execute(FindText:="Љ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Lj", _
                MatchCase:=True)
                ' Cyrillic letters that expand to two Latin letters come first. "Њих" becomes
                ' "Njих" here, and the single-letter passes later turn it into "Njih".
                Call progbarupdate()
                .Execute(FindText:="љ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="lj", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Њ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Nj", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="њ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="nj", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ћ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ć", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ћ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ć", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ђ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Đ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ђ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="đ", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Џ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Dž", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="џ", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="dž", _
                    MatchCase:=True)
                Call progbarupdate()
                ' One pass for each letter case from here on; MatchCase keeps Б→B and б→b apart.
                .Execute(FindText:="Б", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="B", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="б", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="b", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="В", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="V", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="в", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="v", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Г", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="G", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="г", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="g", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Д", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="D", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="д", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="d", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ж", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Ž", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ж", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="ž", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="З", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Z", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="з", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="z", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="И", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="I", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="и", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="i", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Л", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="L", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="л", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="l", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="м", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="m", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Н", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="N", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="н", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="n", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="П", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="P", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="п", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="p", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Р", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="R", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="р", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="r", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="С", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="S", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="с", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="s", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="т", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="t", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="У", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="U", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="у", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="u", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ф", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="F", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ф", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="f", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Х", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="H", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="х", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="h", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ц", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="C", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ц", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="c", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ч", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Č", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ч", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="č", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="Ш", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="Š", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="ш", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="š", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="К", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="K", _
                    MatchCase:=True)
                Call progbarupdate()
                .Execute(FindText:="к", Replace:=Word.WdReplace.wdReplaceAll, ReplaceWith:="k", _
                    MatchCase:=True)
                Call progbarupdate()
                ' Screen redraw comes back and the status text is cleared only after the final
                ' pass.
                Globals.TranslitGT.Application.ScreenUpdating = True
                Globals.TranslitGT.Application.StatusBar = ""
                .ClearFormatting()
                .Replacement.ClearFormatting()
                ' As in transToCir, the document's whole undo history is cleared.
                Application.ActiveDocument.UndoClear()
                selection = Nothing
                replaceCount = 0
                ' The window is hidden after the counter reset. The next conversion shows it again
                ' and sets its value back to zero.
                prog.Hide()

            End If
        End With
    End Sub
    ''' <summary>
    ''' Called once after each replace pass. The label shows the bar value from before PerformStep,
    ''' so the text always trails the bar by one step; how far one step moves depends on the Step
    ''' the Progres form sets.
    ''' </summary>
    Private Sub progbarupdate()
        ' The status-bar text is set again on every pass; each conversion clears it after its last pass.
        Globals.TranslitGT.Application.StatusBar = "Translate Working ... Please Wait ..."
        ' Value is converted straight to text with a percent sign, so it only reads as a true
        ' percentage if the bar's maximum is 100.
        prog.Label2.Text = "Trenutno je obrađeno: " & (prog.PBar1.Value.ToString) & "% teksta."
        prog.PBar1.PerformStep()
    End Sub
    ''' <summary>
    ''' Counts insert-type revisions inside the current selection and adds them to replaceCount,
    ''' then returns the running total as a boxed Integer. Nothing resets the counter here, so
    ''' repeated calls keep adding until a conversion sets it back to zero.
    ''' </summary>
    Public Function trackRevisions() As Object
        Dim objRev As Word.Revision
        Dim objRange As Word.Range
        Dim intType As Word.WdRevisionType


        With Globals.TranslitGT.Application.ActiveDocument
            ' The range is rebuilt from the selection's positions, so only revisions in the
            ' selected text are counted.
            objRange = .Range(Globals.TranslitGT.Application.Selection.Start, _
                       Globals.TranslitGT.Application.Selection.End)
        End With
        intType = Word.WdRevisionType.wdRevisionInsert
        ' Every revision in the range is visited, and only those whose Type is wdRevisionInsert
        ' add one; deletions and other revision types are skipped.
        For Each objRev In objRange.Revisions
            If objRev.Type = intType Then
                replaceCount = replaceCount + 1
            End If
        Next
        Return replaceCount
    End Function
End Class
End Namespace
