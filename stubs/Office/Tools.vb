' Stand-in for the VSTO runtime (Microsoft.Office.Tools.*, Microsoft.VisualStudio.Tools.Applications.Runtime) that
' Outlook uses to load a managed add-in. Not rebuilt: it gives the add-in's generated code the base class and the
' factory it calls, and the stand-in host (stubs/Host) the entry points that the runtime would call.
Imports System.Reflection
Imports Microsoft.Office.Core

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(index As Integer)
        End Sub
    End Class

    ''' <summary>The document cache of a host item; an Outlook add-in has none, so DataHost stays Nothing.</summary>
    Public Interface ICachedDataProvider
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(hostItem As Object)
        Sub StartCaching(hostItem As Object, memberName As String)
        Sub StopCaching(hostItem As Object, memberName As String)
        Function IsCached(hostItem As Object, memberName As String) As Boolean
        Function NeedsFill(hostItem As Object, memberName As String) As Boolean
    End Interface

    ''' <summary>What the runtime calls on a loaded add-in, in this order, and OnShutdown when Outlook closes.</summary>
    Public Interface IEntryPoint
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
        Sub OnShutdown()
    End Interface

End Namespace

Namespace Microsoft.Office.Tools

    Public Class CustomTaskPaneCollection
        Implements IDisposable

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Interface RibbonFactory
    End Interface

    Public MustInherit Class RibbonCollectionBase
        Private ReadOnly m_Factory As RibbonFactory

        Protected Sub New(factory As RibbonFactory)
            m_Factory = factory
        End Sub

        ''' <summary>The designer ribbons of one window: this add-in declares none, so a new empty collection.</summary>
        Protected Function GetRibbonContextCollection(Of T As RibbonCollectionBase)(context As Object) As T
            Return CType(Activator.CreateInstance(GetType(T), BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, New Object() {m_Factory}, Nothing), T)
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Outlook

    Public Interface IFormRegion
    End Interface

    Public MustInherit Class FormRegionCollectionBase
        Protected Sub New(list As IList(Of IFormRegion))
        End Sub
    End Class

    Public Interface Factory
        Function GetRibbonFactory() As Ribbon.RibbonFactory
        Function CreateCustomTaskPaneCollection(serviceProvider As IServiceProvider, hostItemProvider As Object, primaryCookie As String, identifier As String, containerComponent As Object) As CustomTaskPaneCollection
    End Interface

    ''' <summary>The runtime's factory, handed to the add-in's constructor by the host.</summary>
    Friend Class FactoryImpl
        Implements Factory, Ribbon.RibbonFactory

        Public Function GetRibbonFactory() As Ribbon.RibbonFactory Implements Factory.GetRibbonFactory
            Return Me
        End Function

        Public Function CreateCustomTaskPaneCollection(serviceProvider As IServiceProvider, hostItemProvider As Object, primaryCookie As String, identifier As String, containerComponent As Object) As CustomTaskPaneCollection Implements Factory.CreateCustomTaskPaneCollection
            Return New CustomTaskPaneCollection
        End Function
    End Class

    Public MustInherit Class OutlookAddInBase
        Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Private ReadOnly m_ServiceProvider As IServiceProvider

        Protected Sub New(factory As Factory, serviceProvider As IServiceProvider, primaryCookie As String, identifier As String)
            m_ServiceProvider = serviceProvider
        End Sub

        Protected ReadOnly Property DataHost As Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataProvider
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The host's object for a cookie (Outlook's Application), asked of the host's service provider.</summary>
        Protected Function GetHostItem(Of T)(type As Type, primaryCookie As String) As T
            Return CType(m_ServiceProvider.GetService(type), T)
        End Function

        Protected Overridable Sub Initialize() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.Initialize
        End Sub

        Protected Overridable Sub InitializeDataBindings() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.InitializeDataBindings
        End Sub

        Protected Overridable Sub FinishInitialization() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.FinishInitialization
        End Sub

        Protected Overridable Function CreateRibbonExtensibilityObject() As IRibbonExtensibility Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.CreateRibbonExtensibilityObject
            Return Nothing
        End Function

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.OnShutdown
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Protected Sub BeginInit()
        End Sub

        Protected Sub EndInit()
        End Sub

        ''' <summary>The add-in's form regions: it declares none.</summary>
        Public Function GetFormRegions() As IList(Of IFormRegion)
            Return New List(Of IFormRegion)
        End Function

        Public Function GetFormRegions(explorer As Microsoft.Office.Interop.Outlook.Explorer, type As Type) As FormRegionCollectionBase
            Return CType(Activator.CreateInstance(type, GetFormRegions()), FormRegionCollectionBase)
        End Function

        Public Function GetFormRegions(inspector As Microsoft.Office.Interop.Outlook.Inspector, type As Type) As FormRegionCollectionBase
            Return CType(Activator.CreateInstance(type, GetFormRegions()), FormRegionCollectionBase)
        End Function
    End Class

End Namespace
