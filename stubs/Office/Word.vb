' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word). Word is not served by
' any registry and is not rebuilt here: this keeps one document's text in memory and gives only the
' members that the add-in calls, plus what the Word stand-in program needs to open, select and type.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdReplace
        wdReplaceAll = 2
    End Enum

    Public Enum WdRevisionType
        wdRevisionInsert = 1
    End Enum

    Public Class Application
        Public Property ActiveDocument As Document
        Public Property ScreenUpdating As Boolean = True
        Public Property StatusBar As String = ""

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Selection
            End Get
        End Property
    End Class

    Public Class Document
        Private documentText As String
        Private ReadOnly liveRanges As New List(Of WeakReference(Of Range))
        Private ReadOnly revisionList As New List(Of Revision)
        Private ReadOnly undoRecord As New Stack(Of Tuple(Of Integer, String, String))
        Friend ReadOnly Selection As Selection

        ''' <summary>When True, every edit records the text it inserts as an insert revision.</summary>
        Public Property TrackRevisions As Boolean

        Public Sub New(text As String)
            documentText = text
            Selection = New Selection(Me)
        End Sub

        Public ReadOnly Property Content As Range
            Get
                Return Range(0, documentText.Length)
            End Get
        End Property

        Public Function Range(start As Integer, [end] As Integer) As Range
            Return New Range(Me, start, [end])
        End Function

        Public Sub UndoClear()
            undoRecord.Clear()
        End Sub

        ''' <summary>Reverts the last recorded edit; False when the undo record is empty.</summary>
        Public Function Undo() As Boolean
            If undoRecord.Count = 0 Then Return False
            Dim last = undoRecord.Pop()
            Edit(last.Item1, last.Item3.Length, last.Item2, False)
            Return True
        End Function

        Friend ReadOnly Property Text As String
            Get
                Return documentText
            End Get
        End Property

        Friend ReadOnly Property Revisions As List(Of Revision)
            Get
                Return revisionList
            End Get
        End Property

        Friend Sub Track(range As Range)
            liveRanges.Add(New WeakReference(Of Range)(range))
        End Sub

        ''' <summary>
        ''' Replaces length characters at start with newText. As in Word, every range (the selection
        ''' and the revisions' ranges among them) keeps covering the same text afterwards.
        ''' </summary>
        Friend Sub Edit(start As Integer, length As Integer, newText As String, Optional record As Boolean = True)
            If record Then undoRecord.Push(Tuple.Create(start, documentText.Substring(start, length), newText))
            documentText = documentText.Remove(start, length).Insert(start, newText)
            Dim delta = newText.Length - length
            liveRanges.RemoveAll(Function(w) Not w.TryGetTarget(Nothing))
            For Each w In liveRanges
                Dim r As Range = Nothing
                If w.TryGetTarget(r) Then r.Shift(start, length, delta)
            Next
            revisionList.RemoveAll(Function(rev) rev.Range.Start >= rev.Range.End)
            If TrackRevisions AndAlso newText.Length > 0 Then revisionList.Add(New Revision(Range(start, start + newText.Length)))
        End Sub
    End Class

    Friend Module Positions
        ''' <summary>Where a position lands after an edit: before it, it stays; after it, it moves.</summary>
        Friend Function MovePosition(position As Integer, start As Integer, length As Integer, delta As Integer) As Integer
            If position <= start Then Return position
            If position >= start + length Then Return position + delta
            Return start
        End Function
    End Module

    Public Class Range
        Friend ReadOnly Document As Document
        Private findObject As Find

        Friend Sub New(document As Document, start As Integer, [end] As Integer)
            Me.Document = document
            Me.Start = start
            Me.End = [end]
            document.Track(Me)
        End Sub

        Public Property Start As Integer
        Public Property [End] As Integer

        ''' <summary>As in Word, a collapsed range still counts one character.</summary>
        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters(Math.Max(1, [End] - Start))
            End Get
        End Property

        Public ReadOnly Property Find As Find
            Get
                If findObject Is Nothing Then findObject = New Find(Me)
                Return findObject
            End Get
        End Property

        ''' <summary>The revisions that overlap this range.</summary>
        Public ReadOnly Property Revisions As IEnumerable(Of Revision)
            Get
                Return Document.Revisions.Where(Function(rev) rev.Range.Start < [End] AndAlso rev.Range.End > Start).ToList()
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Document.Text.Substring(Start, [End] - Start)
            End Get
        End Property

        Friend Sub Shift(editStart As Integer, length As Integer, delta As Integer)
            Start = MovePosition(Start, editStart, length, delta)
            [End] = MovePosition([End], editStart, length, delta)
        End Sub
    End Class

    Public Class Selection
        Inherits Range

        Friend Sub New(document As Document)
            MyBase.New(document, 0, 0)
        End Sub

        ''' <summary>Selects this selection: it is already the selection, so nothing moves.</summary>
        Public Sub [Select]()
        End Sub

        ''' <summary>Types text over the selection, then leaves the insertion point after it.</summary>
        Public Sub TypeText(text As String)
            Dim at = Start
            Document.Edit(at, [End] - at, text)
            Start = at + text.Length
            [End] = Start
        End Sub
    End Class

    Public Class Characters
        Friend Sub New(count As Integer)
            Me.Count = count
        End Sub

        Public ReadOnly Property Count As Integer
    End Class

    Public Class Find
        Private ReadOnly range As Range

        Friend Sub New(range As Range)
            Me.range = range
        End Sub

        Public ReadOnly Property Replacement As New Replacement

        ''' <summary>
        ''' Searches forward inside the range. A find that succeeds moves the range onto the match; a
        ''' replace-all changes every match inside the range, which then covers the changed text.
        ''' </summary>
        Public Function Execute(Optional FindText As Object = Nothing, Optional MatchCase As Object = False,
                                Optional Forward As Object = True, Optional ReplaceWith As Object = Nothing,
                                Optional Replace As Object = Nothing) As Boolean
            Dim what = CStr(FindText)
            Dim comparison = If(CBool(MatchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim document = range.Document
            If Replace IsNot Nothing AndAlso CType(Replace, WdReplace) = WdReplace.wdReplaceAll Then
                Dim replacement = CStr(ReplaceWith)
                Dim found = False
                Dim position = range.Start
                Do
                    Dim at = document.Text.IndexOf(what, position, range.End - position, comparison)
                    If at < 0 Then Return found
                    document.Edit(at, what.Length, replacement)
                    position = at + replacement.Length
                    found = True
                Loop
            End If
            Dim match = document.Text.IndexOf(what, range.Start, range.End - range.Start, comparison)
            If match < 0 Then Return False
            range.Start = match
            range.End = match + what.Length
            Return True
        End Function

        ''' <summary>Clears formatting criteria; a plain-text document has none.</summary>
        Public Sub ClearFormatting()
        End Sub
    End Class

    Public Class Replacement
        ''' <summary>Clears formatting criteria; a plain-text document has none.</summary>
        Public Sub ClearFormatting()
        End Sub
    End Class

    Public Class Revision
        ''' <summary>The revision's text: a live range, which moves with every edit like any other.</summary>
        Friend ReadOnly Range As Range

        Friend Sub New(range As Range)
            Me.Range = range
        End Sub

        Public ReadOnly Property Type As WdRevisionType = WdRevisionType.wdRevisionInsert
    End Class

End Namespace
