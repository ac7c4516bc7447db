Imports Xunit

Public Class AddInTests

    <Fact>
    Public Sub EachRibbonButtonRunsItsConversion()
        Dim document = Open("Njegoš", "Njegoš")
        Host.Click("ButtonToCir")
        Assert.Equal("Њeгoш", document.Content.Text)
        [Select]("Њeгoш")
        Host.Click("ButtonToLat")
        Assert.Equal("Njegoš", document.Content.Text)
        [Select]("Njegoš")
        ' The selection is Latin again, so ButtonAuto must choose Latin to Cyrillic and give the
        ' same text as ButtonToCir.
        Host.Click("ButtonAuto")
        Assert.Equal("Њeгoш", document.Content.Text)
    End Sub

    <Fact>
    Public Sub UnloadRaisesShutdown()
        Dim shutDown = False
        ' Subscribe before Unload, since Unload raises Shutdown at once.
        AddHandler Host.AddIn.Shutdown, Sub() shutDown = True
        Host.Unload()
        Assert.True(shutDown)
    End Sub

End Class
