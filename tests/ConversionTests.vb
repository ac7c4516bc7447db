Imports Xunit

Public Class ConversionTests

    <Fact>
    Public Sub LatinToCyrillicConvertsOnlyTheSelection()
        ' Only "Ljubić Džin" is selected, so "Ime" before it and "Nada" after it must stay Latin.
        Dim document = Open("Ime: Ljubić Džin, Nada.", "Ljubić Džin")
        AddIn.transToCir()
        Assert.Equal("Ime: Љубић Џин, Nada.", document.Content.Text)
        ' The text does not show these: the progress window must be hidden again and
        ' ScreenUpdating must be True once transToCir returns.
        Assert.False(AddIn.prog.Visible)
        Assert.True(Host.Application.ScreenUpdating)
    End Sub

    <Fact>
    Public Sub CyrillicToLatinConvertsOnlyTheSelectionAndCannotBeUndone()
        Dim document = Open("Име: Љубић Џин, Њива.", "Љубић Џин")
        AddIn.transToLat()
        Assert.Equal("Име: Ljubić Džin, Њива.", document.Content.Text)
        Assert.False(AddIn.prog.Visible)
        ' Undo fails only when the undo record is empty. The conversion's replacements push
        ' entries onto it, so transToLat must clear the record after its edits.
        Assert.False(document.Undo())
    End Sub

    <Fact>
    Public Sub AutoTranslatePicksTheDirectionFromTheSelection()
        Dim latin = Open("Džin i Ljubić", "Džin i Ljubić")
        AddIn.AutoTranslate()
        Assert.Equal("Џин и Љубић", latin.Content.Text)
        Dim cyrillic = Open("Џин и Љубић", "Џин и Љубић")
        AddIn.AutoTranslate()
        Assert.Equal("Džin i Ljubić", cyrillic.Content.Text)
        Dim lateLatinLetterOnly = Open("Đak", "Đak")
        ' "Đ" is the only listed letter here and it is Latin, so AutoTranslate converts silently
        ' and no message box is shown.
        Assert.Null(AnswerMessage(AddressOf AddIn.AutoTranslate))
        Assert.Equal("Ђaк", lateLatinLetterOnly.Content.Text) ' a has no listed counterpart and stays Latin
    End Sub

    <Fact>
    Public Sub AutoTranslateWithoutAListedLetterPointsToTheButtons()
        ' No letter here is listed in either alphabet, so AutoTranslate cannot pick a direction
        ' and leaves the text unchanged.
        Dim document = Open("aeo 123", "aeo 123")
        Dim message = AnswerMessage(AddressOf AddIn.AutoTranslate)
        Assert.Equal("Selection Error! Please use one of built-in buttons for explicit translation!", message)
        Assert.Equal("aeo 123", document.Content.Text)
    End Sub

    <Fact>
    Public Sub EverySelectionOfOneCharacterIsRefusedWithAMessage()
        Dim jobs As Action() = {AddressOf AddIn.AutoTranslate, AddressOf AddIn.transToCir, AddressOf AddIn.transToLat}
        For Each job In jobs
            ' All three entry points must refuse a one-character selection before making any edit
            ' or showing the progress window.
            Dim document = Open("Lj", "L")
            Dim message = AnswerMessage(job)
            Assert.Equal("Selection Error! Please select at least two characters to use Translate!", message)
            Assert.Equal("Lj", document.Content.Text)
            Assert.False(AddIn.prog.Visible)
        Next
    End Sub

    <Fact>
    Public Sub TrackRevisionsCountsInsertsInsideTheSelectionUntilAConversion()
        Dim document = Open("Prvi red. Drugi red.", "Prvi")
        ' Tracking is on only while typing, so "Novi" and "Treći" each become an insert revision,
        ' and the later conversion adds none.
        document.TrackRevisions = True
        Host.Application.Selection.TypeText("Novi")
        [Select]("Drugi")
        Host.Application.Selection.TypeText("Treći")
        document.TrackRevisions = False
        [Select]("Novi red.")
        ' Only the "Novi" insert overlaps "Novi red.", yet the second call gives 2. The count
        ' carries over between calls, and transToCir starts it again, so the next call gives 1.
        Assert.Equal(1, AddIn.trackRevisions())
        Assert.Equal(2, AddIn.trackRevisions())
        AddIn.transToCir()
        Assert.Equal(1, AddIn.trackRevisions())
    End Sub

End Class
