Namespace Translate
Partial Class TranslitRibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TabTranslit = Me.Factory.CreateRibbonTab
        Me.GroupTranslit = Me.Factory.CreateRibbonGroup
        Me.ButtonAuto = Me.Factory.CreateRibbonButton
        Me.ButtonToCir = Me.Factory.CreateRibbonButton
        Me.ButtonToLat = Me.Factory.CreateRibbonButton
        '
        'TabTranslit
        '
        Me.TabTranslit.Groups.Add(Me.GroupTranslit)
        Me.TabTranslit.Label = "Translit"
        '
        'GroupTranslit
        '
        Me.GroupTranslit.Items.Add(Me.ButtonAuto)
        Me.GroupTranslit.Items.Add(Me.ButtonToCir)
        Me.GroupTranslit.Items.Add(Me.ButtonToLat)
        Me.GroupTranslit.Label = "Translate"
        '
        'ButtonAuto
        '
        Me.ButtonAuto.Label = "Auto Translate"
        Me.ButtonAuto.Name = "ButtonAuto"
        '
        'ButtonToCir
        '
        Me.ButtonToCir.Label = "Latin -> Cyrillic"
        Me.ButtonToCir.Name = "ButtonToCir"
        '
        'ButtonToLat
        '
        Me.ButtonToLat.Label = "Cyrillic -> Latin"
        Me.ButtonToLat.Name = "ButtonToLat"
        '
        'TranslitRibbon
        '
        Me.Tabs.Add(Me.TabTranslit)
    End Sub

    Friend WithEvents TabTranslit As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents GroupTranslit As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonAuto As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonToCir As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonToLat As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub

    Friend ReadOnly Property TranslitRibbon() As TranslitRibbon
        Get
            Return Me.GetRibbon(Of TranslitRibbon)()
        End Get
    End Property
End Class

Partial Class TranslitGT
    ''' <summary>
    ''' The runtime asks the loaded add-in for its ribbons; this one has the translate ribbon.
    ''' </summary>
    Protected Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {New TranslitRibbon()}
    End Function
End Class
End Namespace
