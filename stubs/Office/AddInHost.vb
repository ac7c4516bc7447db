' Stand-in for the Office add-in runtime's loader. It finds the add-in class marked with
' StartupObjectAttribute, constructs it with a factory and a service provider that hands out Word's
' Application, runs its start-up and unload in Word's order and presses its ribbon buttons for
' Word's part. The Word stand-in program and the tests load the add-in through this class.
Namespace WordStandIn

    Public NotInheritable Class AddInHost
        Implements IServiceProvider

        Private ReadOnly ribbons As Microsoft.Office.Tools.Ribbon.RibbonBase()

        ''' <summary>Loads the add-in: constructs it, then Initialize, InitializeDataBindings, FinishInitialization.</summary>
        Public Sub New(application As Microsoft.Office.Interop.Word.Application, addInAssembly As Reflection.Assembly)
            Me.Application = application
            Dim startupClass = addInAssembly.GetTypes().Single(
                Function(t) t.IsDefined(GetType(Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute), False))
            AddIn = CType(Activator.CreateInstance(startupClass, New Microsoft.Office.Tools.Word.ApplicationFactory, Me),
                          Microsoft.Office.Tools.AddInBase)
            AddIn.Load()
            ribbons = AddIn.GetRibbons()
        End Sub

        Public ReadOnly Property Application As Microsoft.Office.Interop.Word.Application
        Public ReadOnly Property AddIn As Microsoft.Office.Tools.AddInBase

        ''' <summary>Presses the add-in's ribbon button of that name; Nothing when it has none.</summary>
        Public Function Click(buttonName As String) As Microsoft.Office.Tools.Ribbon.RibbonButton
            Dim button = ribbons.SelectMany(Function(r) r.Tabs).SelectMany(Function(t) t.Groups) _
                .SelectMany(Function(g) g.Items).FirstOrDefault(Function(b) b.Name = buttonName)
            If button IsNot Nothing Then button.PerformClick()
            Return button
        End Function

        ''' <summary>Unloads the add-in: OnShutdown, which raises Shutdown.</summary>
        Public Sub Unload()
            AddIn.Unload()
        End Sub

        Private Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            If serviceType Is GetType(Microsoft.Office.Interop.Word.Application) Then Return Application
            Return Nothing
        End Function
    End Class

End Namespace
