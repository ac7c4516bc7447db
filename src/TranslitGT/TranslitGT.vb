' Converts the text the user has selected in Word between Serbian Latin and Cyrillic letters by
' running a fixed sequence of case-sensitive find-and-replace passes over a range built from the
' selection's start and end. AutoTranslate picks the direction by probing the selection for
' letters from two lookup arrays, then calls transToCir or transToLat, which are public and can
' also be called directly. Both translation methods share one progress form, step it through
' progbarupdate after every pass, and switch screen updating off for the passes. At the end of a
' run they reset replaceCount, the running total that trackRevisions adds to.
Imports Word = Microsoft.Office.Interop.Word
Imports Office = Microsoft.Office.Core
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports System.Windows

Namespace TranslitGT
''' <summary>
''' Two fields, the progress form and replaceCount, are shared by every method, so their state
''' persists between calls on the same instance.
''' </summary>
Public NotInheritable Class TranslitGT

    ''' <summary>
    ''' One progress form is created with the class and reused by both translation methods, which
    ''' show it, reset its bar to 0 and hide it again on each run instead of creating a new one.
    ''' </summary>
    Dim prog As New Progres

    ''' <summary>
    ''' Nothing runs at load; the progress form already exists through the field initialiser above.
    ''' </summary>
    Private Sub ThisAddIn_Startup() Handles Me.Startup

    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub

    ''' <summary>
    ''' This only decides the direction; it changes no text itself and hands all replacement to
    ''' transToCir or transToLat.
    ''' </summary>
    Public Sub AutoTranslate()

        ' AutoTranslate Main Function
        ' Function looks for selection
        ' If selection is at least two character String
        ' Check if first character is latin or cylliric
        ' Then preform transition to cyllic or latin for proper character 
        ' User may select text by hand, with spaces and such, selection manipulation is built-in to code and translation continues quiet well
        ' If selection is one character or less inform user that translation cannot be performed
        ' If selection is does not contain at lest one chartacre from provided array notify user 
        ' User can use tramslathion buttons offered on MSWord ribbon toolbar, in case that text selection is properly defined, user can use buttons on the same toolbar


        Dim AutoTranslateSelection As Word.Selection ' Declare Word selecction variable
        ' Kept so the selection can be reselected before a translation method runs; those methods
        ' read the application's Selection again rather than taking this variable.
        AutoTranslateSelection = Globals.TranslitGT.Application.Selection ' Set selection variable as current selection
        Dim ToTranslateCollectieCir() As String ' Declare collection of letters wich should be located
        Dim ToTranslateCollectieLat() As String ' Declare collection of letter that should be translated to

        ' Latin probe letters, tried in this order; when the selection mixes both scripts, the
        ' order here decides which script wins, not where the letters sit in the text.
        ToTranslateCollectieLat = New String() {"i", "u", "n", "v", "G", "g", "I", "B", "U", "N", "B", "V", "D", "d", "Ž", "ž", "Z", "z", "L", "l", "m", "R", "r", "S", "s", "t", "F", "f", "H", "h", "C", "c", "Č", "č", "Š", "š", "Lj", "lj", "Nj", "nj", "Ć", "ć", "Đ", "đ", "Dž", "dž"} ' Setting used translation letters into array
        ' Cyrillic probe letters, each compared against the Latin entry of the same index at the
        ' same step of the loop below.
        ToTranslateCollectieCir = New String() {"Б", "б", "Г", "г", "Д", "д", "Ж", "ж", "З", "з", "И", "и", "Л", "л", "П", "п", "У", "у", "Ф", "ф", "Ц", "ц", "Ч", "ч", "Ш", "ш", "Љ", "љ", "Њ", "њ", "Ћ", "ћ", "Ђ", "ђ", "Џ", "џ"} ' Setting used translation letters into array
        Dim selectRange As Word.Range 'Declare range
        Dim nStart As Integer, newEnd As Integer 'Declare values for storig values of range
        ' Declared outside the loop so its value after the loop can be checked.
        Dim i As Short ' Declare index of letter being located

        ' Start and End are character positions in the active document, and selectRange covers
        ' exactly that span.
        nStart = Globals.TranslitGT.Application.Selection.Start 'Setting value for selection start
        newEnd = Globals.TranslitGT.Application.Selection.End 'Setting value for selection end

        Dim aDoc As Word.Document = Globals.TranslitGT.Application.ActiveDocument 'Declare active document
        ' A separate Range over the same span is searched instead of the Selection, because a
        ' successful Find.Execute redefines the range it runs on to the match; here that shrinks
        ' only this local range, not what the user selected.
        selectRange = aDoc.Range(nStart, newEnd)  'Set current seleciton by values defined befor

        ' Characters.Count counts Word characters in the range, so a single letter or an insertion
        ' point falls through to the message at the end.
        If selectRange.Characters.Count > 1 Then ' Check if there is more than one character in selection

            ' Any exception from the Word calls inside, such as a failing Find, ends in the same
            ' message that the no-match case shows.
            Try
                ' The Latin array has 46 entries and the Cyrillic one has 36, so from i = 36 on only
                ' the Latin entry is tried. A loop that ends without a match means the selection
                ' holds no listed letter, and the message after it tells the user so.
                For i = 0 To ToTranslateCollectieLat.Count - 1 ' Location will begne with characters offered in arry above

                    ' Find.Execute takes positional arguments here: False is MatchCase, so the
                    ' probe ignores case, and True is Forward. Example: for a selection 'Бi',
                    ' index 0 finds 'i' before 'Б' is ever tried, so the text goes to Cyrillic
                    ' even though 'Б' comes first in the text.
                    If selectRange.Find.Execute(ToTranslateCollectieLat.GetValue(i), False, , , , , True) Then ' If selection contasins latin charters
                        ' The selection is reselected because the translation methods rebuild
                        ' their own range from Selection.Start and Selection.End.
                        AutoTranslateSelection.Select() ' Callng translation
                        transToCir() ' Translathing to cyrilic
                        ' Leaving here keeps i below 46, which is what stops the message check
                        ' after the loop from firing.
                        Exit For

                    ElseIf i < ToTranslateCollectieCir.Count AndAlso selectRange.Find.Execute(ToTranslateCollectieCir.GetValue(i), False, , , , , True) Then

                        ' Reached only when the Latin probe at the same index failed. Example: for
                        ' a selection 'аб', index 0 finds no 'i', but the case-insensitive 'Б'
                        ' matches 'б', so the text goes to Latin.
                        AutoTranslateSelection.Select() ' Callng translation
                        transToLat() ' Translathing to Latin
                        Exit For
                    End If

                Next
                ' When the loop runs to the end, i equals the array count, 46. An Exit For leaves
                ' i at the matching index, so only the no-match case reaches this message.
                If i = ToTranslateCollectieLat.Count Then MsgBox("Selection Error! Please use one of built-in buttons for explicit translation!")
            Catch ex As Exception
                MsgBox("Selection Error! Please use one of built-in buttons for explicit translation!")
            End Try

        Else ' If selection is only one character or less show error message
            MsgBox("Selection Error! Please select at least two characters to use Translate!")

        End If
    End Sub

    ''' <summary>
    ''' Runs 53 Latin-to-Cyrillic replace passes over the selected span. The order matters:
    ''' two-letter Latin sequences are replaced before the single letters they are made of. Example:
    ''' in 'ljubav', 'lj' becomes 'љ' first, so the later 'l' pass never sees that 'l' and the word
    ''' starts with 'љ', not 'л'.
    ''' </summary>
    Public Sub transToCir() ' This sub only replaces latin characters with cylcic characters

        ' The count is held as text only for the progress label.
        Dim myCharCount As String ' Declare selection character count storing value

        ' This local named Selection hides the application's name inside the method; it is only
        ' read for its character count.
        Dim Selection As Word.Selection = Globals.TranslitGT.Application.Selection, rngf As Word.Range, ns As Integer, nes As Integer

        ns = Globals.TranslitGT.Application.Selection.Start 'Setting value for selection start
        nes = Globals.TranslitGT.Application.Selection.End 'Setting value for selection end



        Dim aDocj As Word.Document = Globals.TranslitGT.Application.ActiveDocument 'Declare active document
        rngf = aDocj.Range(ns, nes)  'Set current seleciton by values defined befor


        ' One Find object serves every pass below, so each Execute call passes MatchCase and the
        ' replace mode again.
        Dim SelectionFind As Word.Find = rngf.Find

        myCharCount = Selection.Characters.Count.ToString

        ' Same guard as in AutoTranslate, repeated because this public method can be called on its
        ' own; it reads the live Selection, not rngf.
        If Selection.Characters.Count > 1 Then ' Check if there is more than one character in selection

            ' The bar is reset to 0 so that each run starts from the same value. Label1 shows the
            ' character count once, and progbarupdate rewrites Label2 after every pass.
            prog.Show()
            prog.PBar1.Value = 0
            prog.Label1.Text = "Selektovano je: " & myCharCount & " karaktera."
            prog.Label2.Text = "Trenutno je obrađeno: 0% teksta."

            ' Screen redraw stays off for all passes and is turned back on only after the last
            ' one.
            Globals.TranslitGT.Application.ScreenUpdating = False

            ' MatchCase keeps each case mapped to its own letter, so 'Lj' gives 'Љ' and 'lj' gives
            ' 'љ'. The digraphs run first so that 'Lj' is not split between the 'L' pass and a
            ' lone 'j'.
            SelectionFind.Execute(findText:="Lj", MatchCase:=True, ReplaceWith:="Љ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="lj", MatchCase:=True, ReplaceWith:="љ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Nj", MatchCase:=True, ReplaceWith:="Њ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="nj", MatchCase:=True, ReplaceWith:="њ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()

            SelectionFind.Execute(findText:="Ć", MatchCase:=True, ReplaceWith:="Ћ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ć", MatchCase:=True, ReplaceWith:="ћ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Đ", MatchCase:=True, ReplaceWith:="Ђ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="đ", MatchCase:=True, ReplaceWith:="ђ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            ' 'Dž' must run before the 'D' and 'ž' passes below; otherwise 'Dž' would come out as
            ' 'Дж' instead of 'Џ'.
            SelectionFind.Execute(findText:="Dž", MatchCase:=True, ReplaceWith:="Џ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="dž", MatchCase:=True, ReplaceWith:="џ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            ' From here on, each pass maps one Latin letter to one Cyrillic letter. Their order
            ' among themselves does not change the result, because none of them produces a Latin
            ' letter that a later pass could match.
            SelectionFind.Execute(findText:="B", MatchCase:=True, ReplaceWith:="Б", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="b", MatchCase:=True, ReplaceWith:="б", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="V", MatchCase:=True, ReplaceWith:="В", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="v", MatchCase:=True, ReplaceWith:="в", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="G", MatchCase:=True, ReplaceWith:="Г", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="g", MatchCase:=True, ReplaceWith:="г", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="D", MatchCase:=True, ReplaceWith:="Д", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="d", MatchCase:=True, ReplaceWith:="д", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ž", MatchCase:=True, ReplaceWith:="Ж", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ž", MatchCase:=True, ReplaceWith:="ж", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Z", MatchCase:=True, ReplaceWith:="З", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="z", MatchCase:=True, ReplaceWith:="з", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()

            SelectionFind.Execute(findText:="I", MatchCase:=True, ReplaceWith:="И", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="i", MatchCase:=True, ReplaceWith:="и", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="L", MatchCase:=True, ReplaceWith:="Л", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="l", MatchCase:=True, ReplaceWith:="л", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="m", MatchCase:=True, ReplaceWith:="м", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="N", MatchCase:=True, ReplaceWith:="Н", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="n", MatchCase:=True, ReplaceWith:="н", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="P", MatchCase:=True, ReplaceWith:="П", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="p", MatchCase:=True, ReplaceWith:="п", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="R", MatchCase:=True, ReplaceWith:="Р", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="r", MatchCase:=True, ReplaceWith:="р", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="S", MatchCase:=True, ReplaceWith:="С", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="s", MatchCase:=True, ReplaceWith:="с", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="t", MatchCase:=True, ReplaceWith:="т", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="U", MatchCase:=True, ReplaceWith:="У", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="u", MatchCase:=True, ReplaceWith:="у", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="F", MatchCase:=True, ReplaceWith:="Ф", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="f", MatchCase:=True, ReplaceWith:="ф", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="H", MatchCase:=True, ReplaceWith:="Х", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="h", MatchCase:=True, ReplaceWith:="х", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="C", MatchCase:=True, ReplaceWith:="Ц", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="c", MatchCase:=True, ReplaceWith:="ц", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Č", MatchCase:=True, ReplaceWith:="Ч", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="č", MatchCase:=True, ReplaceWith:="ч", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Š", MatchCase:=True, ReplaceWith:="Ш", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="š", MatchCase:=True, ReplaceWith:="ш", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="K", MatchCase:=True, ReplaceWith:="К", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="k", MatchCase:=True, ReplaceWith:="к", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()


            ' These two passes run after all single letters and match case, as their replacements
            ' have a fixed case. Each merges the two-letter sequence shown into one letter.
            SelectionFind.Execute(findText:="лј", ReplaceWith:="љ", MatchCase:=True, Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Нј", ReplaceWith:="Њ", MatchCase:=True, Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()

            ' Redraw is restored before cleanup, and StatusBar is emptied to drop the message that
            ' progbarupdate kept setting.
            Globals.TranslitGT.Application.ScreenUpdating = True
            Globals.TranslitGT.Application.StatusBar = ""

            ' Resets the formatting criteria on the Find object and on its replacement so that
            ' none carries over to later searches through it.
            SelectionFind.ClearFormatting()
            SelectionFind.Replacement.ClearFormatting()
            ' Empties the document's undo list, so neither the passes nor any edits made before
            ' them can be undone with Undo afterwards.
            Application.ActiveDocument.UndoClear()
            prog.Hide()


            ' Only clears the local variable; the user's selection in Word is left as it is.
            Selection = Nothing
            ' Resets the running total that trackRevisions adds to, so counting starts again from
            ' 0 after a translation.
            replaceCount = 0
        Else
            MsgBox("Selection Error! Please select at least two characters to use Translate!")
        End If
    End Sub

    ''' <summary>
    ''' Mirror of transToCir, with 50 passes from Cyrillic to Latin. Here the order does not matter,
    ''' because every search is Cyrillic and every replacement is Latin, so no pass can match
    ''' another pass's output. Example: 'Љ' becomes 'Lj' first, and the later pass for 'Л' looks
    ''' only for Cyrillic, so that 'L' stays.
    ''' </summary>
    Public Sub transToLat() ' This sub only replaces cylcic characters with latin characters 

        Dim myCharCount As String ' Declare selection character count storing value
        Dim Selection As Word.Selection = Globals.TranslitGT.Application.Selection, rngf As Word.Range, ns As Integer, nes As Integer

        ns = Globals.TranslitGT.Application.Selection.Start 'Setting value for selection start
        nes = Globals.TranslitGT.Application.Selection.End 'Setting value for selection end

        Dim aDocj As Word.Document = Globals.TranslitGT.Application.ActiveDocument 'Declare active document
        rngf = aDocj.Range(ns, nes)  'Set current seleciton by values defined befor

        Dim SelectionFind As Word.Find = rngf.Find

        myCharCount = Selection.Characters.Count.ToString

        ' Same two-character guard as in AutoTranslate, checked against the live Selection for
        ' direct calls.
        If Selection.Characters.Count > 1 Then ' Check if there is more than one character in selection

            prog.Show()
            prog.PBar1.Value = 0
            prog.Label1.Text = "Selektovano je: " & myCharCount & " karaktera."
            prog.Label2.Text = "Trenutno je obrađeno: 0% teksta."

            ' Screen redraw stays off through all 50 passes, as in transToCir.
            Globals.TranslitGT.Application.ScreenUpdating = False

            ' One Cyrillic letter can become two Latin ones, such as 'Њ' to 'Nj' or 'Џ' to 'Dž',
            ' so the text inside the range can grow.
            SelectionFind.Execute(findText:="Љ", MatchCase:=True, ReplaceWith:="Lj", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="љ", MatchCase:=True, ReplaceWith:="lj", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Њ", MatchCase:=True, ReplaceWith:="Nj", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="њ", MatchCase:=True, ReplaceWith:="nj", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ћ", MatchCase:=True, ReplaceWith:="Ć", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ћ", MatchCase:=True, ReplaceWith:="ć", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ђ", MatchCase:=True, ReplaceWith:="Đ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ђ", MatchCase:=True, ReplaceWith:="đ", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Џ", MatchCase:=True, ReplaceWith:="Dž", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="џ", MatchCase:=True, ReplaceWith:="dž", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Б", MatchCase:=True, ReplaceWith:="B", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="б", MatchCase:=True, ReplaceWith:="b", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="В", MatchCase:=True, ReplaceWith:="V", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="в", MatchCase:=True, ReplaceWith:="v", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Г", MatchCase:=True, ReplaceWith:="G", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="г", MatchCase:=True, ReplaceWith:="g", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Д", MatchCase:=True, ReplaceWith:="D", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="д", MatchCase:=True, ReplaceWith:="d", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ж", MatchCase:=True, ReplaceWith:="Ž", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ж", MatchCase:=True, ReplaceWith:="ž", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="З", MatchCase:=True, ReplaceWith:="Z", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="з", MatchCase:=True, ReplaceWith:="z", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="И", MatchCase:=True, ReplaceWith:="I", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="и", MatchCase:=True, ReplaceWith:="i", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Л", MatchCase:=True, ReplaceWith:="L", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="л", MatchCase:=True, ReplaceWith:="l", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="м", MatchCase:=True, ReplaceWith:="m", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Н", MatchCase:=True, ReplaceWith:="N", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="н", MatchCase:=True, ReplaceWith:="n", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="П", MatchCase:=True, ReplaceWith:="P", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="п", MatchCase:=True, ReplaceWith:="p", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Р", MatchCase:=True, ReplaceWith:="R", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="р", MatchCase:=True, ReplaceWith:="r", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="С", MatchCase:=True, ReplaceWith:="S", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="с", MatchCase:=True, ReplaceWith:="s", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="т", MatchCase:=True, ReplaceWith:="t", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="У", MatchCase:=True, ReplaceWith:="U", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="у", MatchCase:=True, ReplaceWith:="u", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ф", MatchCase:=True, ReplaceWith:="F", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ф", MatchCase:=True, ReplaceWith:="f", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Х", MatchCase:=True, ReplaceWith:="H", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="х", MatchCase:=True, ReplaceWith:="h", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ц", MatchCase:=True, ReplaceWith:="C", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ц", MatchCase:=True, ReplaceWith:="c", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ч", MatchCase:=True, ReplaceWith:="Č", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ч", MatchCase:=True, ReplaceWith:="č", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="Ш", MatchCase:=True, ReplaceWith:="Š", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="ш", MatchCase:=True, ReplaceWith:="š", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="К", MatchCase:=True, ReplaceWith:="K", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()
            SelectionFind.Execute(findText:="к", MatchCase:=True, ReplaceWith:="k", Replace:=Word.WdReplace.wdReplaceAll)
            progbarupdate()

            Globals.TranslitGT.Application.ScreenUpdating = True
            Globals.TranslitGT.Application.StatusBar = ""

            ' Same cleanup as in transToCir: the Find criteria are cleared and the undo list is
            ' emptied, so the run cannot be undone with Undo.
            SelectionFind.ClearFormatting()
            SelectionFind.Replacement.ClearFormatting()
            Application.ActiveDocument.UndoClear()

            Selection = Nothing
            ' Same reset of the trackRevisions total as in transToCir; here the form is hidden
            ' after the cleanup rather than before.
            replaceCount = 0
            prog.Hide()

        Else
            MsgBox("Selection Error! Please select at least two characters to use Translate!")
        End If
    End Sub


    ''' <summary>
    ''' Called once after every replace pass, 53 times per run in transToCir and 50 in transToLat.
    ''' The label is written before PerformStep, so it shows the bar's value from before this step;
    ''' the first call after a reset shows 0%. Whether that number is a true percentage depends on
    ''' the bar's step and maximum, which this method leaves as they are.
    ''' </summary>
    Private Sub progbarupdate()

        ' Rewritten on every pass; the calling method empties it after the last pass.
        Globals.TranslitGT.Application.StatusBar = "Translate Working ... Please Wait ..."
        prog.Label2.Text = "Trenutno je obrađeno: " & prog.PBar1.Value.ToString & "% teksta."
        prog.PBar1.PerformStep()
    End Sub


    ''' <summary>
    ''' Running count of inserted revisions. trackRevisions adds to it, and both translation methods
    ''' set it back to 0 at the end of a run.
    ''' </summary>
    Dim replaceCount As Integer = 0


    ''' <summary>
    ''' Counts insert-type revisions inside the current selection's span and adds them to
    ''' replaceCount instead of replacing its value, so repeated calls accumulate until a
    ''' translation resets the field. Example: counting a selection with 3 inserted revisions twice
    ''' returns 3, then 6. The Integer result is returned boxed as Object.
    ''' </summary>
    Function trackRevisions() As Object

        Dim aDoc As Word.Document = Globals.TranslitGT.Application.ActiveDocument 'Declare active document

        ' The range is built from the live selection, so the count covers only what is selected at
        ' the moment of the call.
        Dim selectRange As Word.Range = aDoc.Range(Globals.TranslitGT.Application.Selection.Start, Globals.TranslitGT.Application.Selection.End)  'Set current seleciton by values defined befor

        Dim rev As Word.Revision, objRevisionType As Word.WdRevisionType

        objRevisionType = Word.WdRevisionType.wdRevisionInsert

        For Each rev In selectRange.Revisions

            ' Deletions, formatting changes and any other revision types are skipped; only
            ' wdRevisionInsert adds 1.
            If rev.Type = objRevisionType Then
                replaceCount = replaceCount + 1
            End If

        Next rev

        Return replaceCount

    End Function

End Class
End Namespace
