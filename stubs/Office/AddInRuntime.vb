' Stand-in for the Office add-in runtime (Microsoft.Office.Tools and its Word factory). The runtime
' is not served by any registry and is not rebuilt here: these are only the members that the add-in
' calls, and the start-up and unload that WordStandIn.AddInHost runs in Word's order.
Namespace Microsoft.Office.Tools

    Public MustInherit Class AddInBase
        Private ReadOnly serviceProvider As IServiceProvider

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Protected Sub New(factory As Microsoft.Office.Tools.Word.ApplicationFactory, serviceProvider As IServiceProvider,
                          primaryCookie As String, identifier As String)
            Me.serviceProvider = serviceProvider
        End Sub

        ''' <summary>The host's store of cached data; Nothing when the host keeps none.</summary>
        Protected ReadOnly Property DataHost As ICachedDataHost
            Get
                Return CType(serviceProvider.GetService(GetType(ICachedDataHost)), ICachedDataHost)
            End Get
        End Property

        ''' <summary>Asks the host for one of its objects, such as Word's Application.</summary>
        Protected Function GetHostItem(Of T)(type As Type, primaryCookie As String) As T
            Return CType(serviceProvider.GetService(type), T)
        End Function

        Protected Overridable Sub Initialize()
        End Sub

        Protected MustOverride Sub InitializeDataBindings()

        Protected MustOverride Sub FinishInitialization()

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The add-in's ribbons; an add-in that has ribbons overrides this.</summary>
        Protected Overridable Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {}
        End Function

        ''' <summary>Begins a batch of initialization; this host has nothing to defer.</summary>
        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        ''' <summary>Start-up in Word's order.</summary>
        Friend Sub Load()
            Initialize()
            InitializeDataBindings()
            FinishInitialization()
        End Sub

        Friend Sub Unload()
            OnShutdown()
        End Sub

        Friend Function GetRibbons() As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Return CreateRibbonObjects()
        End Function
    End Class

    ''' <summary>A host's store of data cached in the document.</summary>
    Public Interface ICachedDataHost
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(hostItem As Object)
        Sub StartCaching(hostItem As Object, memberName As String)
        Sub StopCaching(hostItem As Object, memberName As String)
        Function IsCached(hostItem As Object, memberName As String) As Boolean
        Function NeedsFill(hostItem As Object, memberName As String) As Boolean
    End Interface

    ''' <summary>Base of the add-in's host collections; this host shows no task panes or smart tags.</summary>
    Public MustInherit Class HostCollection
        Inherits System.ComponentModel.Component

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub
    End Class

    Public NotInheritable Class CustomTaskPaneCollection
        Inherits HostCollection
    End Class

    Public NotInheritable Class SmartTagCollection
        Inherits HostCollection
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Word

    Public NotInheritable Class ApplicationFactory
        Private ReadOnly ribbonFactory As New Microsoft.Office.Tools.Ribbon.RibbonFactory

        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return ribbonFactory
        End Function

        Public Function CreateCustomTaskPaneCollection(serviceProvider As Object, hostContext As Object, primaryCookie As String,
                                                       identifier As String, container As Object) As CustomTaskPaneCollection
            Return New CustomTaskPaneCollection
        End Function

        Public Function CreateSmartTagCollection(serviceProvider As Object, hostContext As Object, primaryCookie As String,
                                                 identifier As String, container As Object) As SmartTagCollection
            Return New SmartTagCollection
        End Function
    End Class

End Namespace

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    ''' <summary>Marks the class that the runtime constructs when it loads the add-in.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(index As Integer)
        End Sub
    End Class

End Namespace
