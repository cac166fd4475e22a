' Stand-in for the VSTO runtime (Microsoft.Office.Tools, .Ribbon, .Word,
' Microsoft.VisualStudio.Tools.Applications.Runtime) and Office Core's RibbonControlSize:
' only the members the add-in and its host call. Word itself is not rebuilt here.
Imports System.ComponentModel

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute : Inherits Attribute
        Public Sub New(ByVal index As Integer)
        End Sub
    End Class

    ''' <summary>What the host calls on a loaded add-in, in this order.</summary>
    Public Interface IEntryPoint
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Sub OnShutdown()
    End Interface
End Namespace

Namespace Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Tools
    Public Interface Factory
        Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
    End Interface

    Public Interface IDataHost
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(ByVal host As Object)
        Sub StartCaching(ByVal host As Object, ByVal memberName As String)
        Sub StopCaching(ByVal host As Object, ByVal memberName As String)
        Function IsCached(ByVal host As Object, ByVal memberName As String) As Boolean
        Function NeedsFill(ByVal host As Object, ByVal memberName As String) As Boolean
    End Interface

    Public Class CustomTaskPaneCollection : Inherits Component
        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub
    End Class

    Public Class SmartTagCollection : Inherits Component
        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub
    End Class

    Public MustInherit Class AddInBase : Inherits Component
        Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint
        Private ReadOnly _serviceProvider As IServiceProvider

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        ''' <summary>
        ''' The factory, primaryCookie and identifier arguments are dropped in this stub, which
        ''' keeps only the service provider for GetHostItem, unlike VSTO, which uses them to connect
        ''' the add-in to its host.
        ''' </summary>
        Protected Sub New(ByVal factory As Factory, ByVal serviceProvider As IServiceProvider, ByVal primaryCookie As String, ByVal identifier As String)
            _serviceProvider = serviceProvider
        End Sub

        ''' <summary>An application-level add-in has no cached document data.</summary>
        Protected ReadOnly Property DataHost As IDataHost
            Get
                Return Nothing
            End Get
        End Property

        Protected Function GetHostItem(Of T)(ByVal type As Type, ByVal name As String) As T
            Return CType(_serviceProvider.GetService(type), T)
        End Function

        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub

        Protected Overridable Sub Initialize() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.Initialize
        End Sub
        Protected Overridable Sub InitializeDataBindings() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.InitializeDataBindings
        End Sub
        Protected Overridable Sub FinishInitialization() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.FinishInitialization
        End Sub
        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub
        Protected Overridable Sub OnShutdown() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.OnShutdown
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        ''' <summary>As VSTO does: one object of every ribbon class in the add-in's assembly, then its Load.</summary>
        Protected Overridable Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.CreateRibbonObjects
            Dim ribbons As New List(Of Microsoft.Office.Tools.Ribbon.RibbonBase)
            For Each t As Type In Me.GetType().Assembly.GetTypes()
                If t.IsSubclassOf(GetType(Microsoft.Office.Tools.Ribbon.RibbonBase)) AndAlso Not t.IsAbstract Then
                    Dim ribbon = CType(Activator.CreateInstance(t), Microsoft.Office.Tools.Ribbon.RibbonBase)
                    ' Load is raised at once, right after each ribbon object is built, whereas in
                    ' Office it is raised only when the application loads the ribbon UI.
                    ribbon.OnLoad()
                    ribbons.Add(ribbon)
                End If
            Next
            Return ribbons.ToArray()
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Word
    Public Class ApplicationFactory
        Implements Microsoft.Office.Tools.Factory
        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory Implements Microsoft.Office.Tools.Factory.GetRibbonFactory
            Return New Microsoft.Office.Tools.Ribbon.RibbonFactory()
        End Function
        ''' <summary>
        ''' Every argument is ignored and a new, empty collection is returned, so no task pane can
        ''' be shown through it in this stub, unlike VSTO, where the collection is bound to the host
        ''' application.
        ''' </summary>
        Public Function CreateCustomTaskPaneCollection(ByVal serviceProvider As IServiceProvider, ByVal hostItemProvider As Object, ByVal primaryCookie As String, ByVal identifier As String, ByVal containerComponent As Object) As Microsoft.Office.Tools.CustomTaskPaneCollection
            Return New Microsoft.Office.Tools.CustomTaskPaneCollection()
        End Function
        Public Function CreateSmartTagCollection(ByVal serviceProvider As IServiceProvider, ByVal hostItemProvider As Object, ByVal primaryCookie As String, ByVal identifier As String, ByVal containerComponent As Object) As Microsoft.Office.Tools.SmartTagCollection
            Return New Microsoft.Office.Tools.SmartTagCollection()
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
    Public Class RibbonControlEventArgs : Inherits EventArgs
        Public ReadOnly Property Control As RibbonControl
        Public Sub New(ByVal control As RibbonControl)
            Me.Control = control
        End Sub
    End Class

    Public Class RibbonUIEventArgs : Inherits EventArgs
    End Class

    Public Delegate Sub RibbonControlEventHandler(ByVal sender As Object, ByVal e As RibbonControlEventArgs)
    Public Delegate Sub RibbonUIEventHandler(ByVal sender As Object, ByVal e As RibbonUIEventArgs)

    Public Class RibbonComponent : Inherits Component
        Public Property Name As String
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonControl : Inherits RibbonComponent
        Public Property Label As String
        Public Event Click As RibbonControlEventHandler
        ''' <summary>What Office does when the user clicks the control.</summary>
        Public Overridable Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonSeparator : Inherits RibbonControl
    End Class

    Public Class RibbonButton : Inherits RibbonControl
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize
        Public Property Image As System.Drawing.Image
        Public Property ShowImage As Boolean
    End Class

    Public Class RibbonSplitButton : Inherits RibbonButton
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonCheckBox : Inherits RibbonControl
        Public Property Checked As Boolean
        Public Overrides Sub PerformClick()
            Checked = Not Checked
            MyBase.PerformClick()
        End Sub
    End Class

    Public Class RibbonGroup : Inherits RibbonComponent
        Public Property Label As String
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonTab : Inherits RibbonComponent
        Public Property Label As String
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function
        Public Function CreateRibbonSplitButton() As RibbonSplitButton
            Return New RibbonSplitButton()
        End Function
        Public Function CreateRibbonCheckBox() As RibbonCheckBox
            Return New RibbonCheckBox()
        End Function
        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator()
        End Function
    End Class

    Public Class RibbonBase : Inherits RibbonComponent
        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property RibbonType As String
        Public Event Load As RibbonUIEventHandler

        Public Sub New(ByVal factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Friend Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class
End Namespace
