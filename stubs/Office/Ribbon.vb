' Stand-in for the Office add-in runtime's ribbon types (Microsoft.Office.Tools.Ribbon): only the
' members that the add-in's ribbon calls. Word draws no ribbon here; WordStandIn.AddInHost presses
' its buttons.
Namespace Microsoft.Office.Tools.Ribbon

    Public NotInheritable Class RibbonFactory
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function
    End Class

    Public MustInherit Class RibbonBase
        Protected Sub New(factory As RibbonFactory)
            Me.Factory = factory
            factory.Ribbons.Add(Me)
        End Sub

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
    End Class

    ''' <summary>Gives the add-in's code its ribbons by type.</summary>
    Public MustInherit Class RibbonCollectionBase
        Private ReadOnly factory As RibbonFactory

        Protected Sub New(factory As RibbonFactory)
            Me.factory = factory
        End Sub

        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return factory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

    Public NotInheritable Class RibbonTab
        Public Property Label As String
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public NotInheritable Class RibbonGroup
        Public Property Label As String
        ''' <summary>
        ''' In this stub a group holds only buttons; in the Office runtime RibbonGroup.Items holds
        ''' any RibbonControl.
        ''' </summary>
        Public ReadOnly Property Items As New List(Of RibbonButton)
    End Class

    Public NotInheritable Class RibbonButton
        Public Property Label As String
        Public Property Name As String

        Public Event Click As EventHandler(Of RibbonControlEventArgs)

        Friend Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs)
        End Sub
    End Class

    Public NotInheritable Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

End Namespace
