Namespace Translate
''' <summary>
''' The add-in's ribbon: one tab, one group and the three built-in buttons of the conversions.
''' </summary>
Public Class TranslitRibbon

    Private Sub ButtonAuto_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonAuto.Click
        Globals.TranslitGT.AutoTranslate()
    End Sub

    Private Sub ButtonToCir_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonToCir.Click
        Globals.TranslitGT.transToCir()
    End Sub

    Private Sub ButtonToLat_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonToLat.Click
        Globals.TranslitGT.transToLat()
    End Sub
End Class
End Namespace
