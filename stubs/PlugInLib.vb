' Stand-in for the TORTERIO host: its plug-in library (plug-in contract, base control, attributes,
' plug-in manager). Only what GarlaRen calls.
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.XMLStructure

Namespace TORTERIO.PlugInLib

    Public Delegate Sub PlugInClosedHandler(sender As Object)
    Public Delegate Sub PlugInErrorHandler(sender As Object, ex As Exception)

    Public Interface IPlugIn
        Function InitializePlugIn(GraphDoc As ISHGDocument, CurrXMLDoc As XMLDocument.XMLDoc) As Boolean
        Property ContainerForm As Form
        Property ContainerFormMenu As MenuStrip
        Property DockingForm As WeifenLuo.WinFormsUI.Docking.IDockContent
        Property PlugInManager As PlugInManager
        Event PlugInClosed As PlugInClosedHandler
        Event PlugInError As PlugInErrorHandler
        Sub CollectedDataChanged(sender As Object)
        Sub GraphDocChanged(GraphDoc As ISHGDocument)
        Sub InitializeContainerForm()
        Sub PublishInformation(Receiver As String, Sender As String, Key As String, Data As Object)
        Sub SelectedGraphElementsChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList)
        Sub UpgradeElementProperties(BaseElement As ISHGBase, Values As TORTERIOTypeDescriptor)
        Sub UpgradeTypeDescriptorBeforSelect(SelectedObject As TORTERIOTypeDescriptor)
        Sub XMLDocChanged(CurrXMLDoc As XMLDocument.XMLDoc)
        Function QueryInformation(Key As String, Queried As String, sender As String) As Object
        Function ShutDownPlugIn() As Boolean
    End Interface

    ''' <summary>A plug-in that is a user control; the host sets the container form, its menu and
    ''' the plug-in manager before the control loads.</summary>
    Public MustInherit Class AbstractPlugInUC
        Inherits UserControl
        Implements IPlugIn

        Public Property ContainerForm As Form Implements IPlugIn.ContainerForm
        Public Property ContainerFormMenu As MenuStrip Implements IPlugIn.ContainerFormMenu
        Public Property DockingForm As WeifenLuo.WinFormsUI.Docking.IDockContent Implements IPlugIn.DockingForm
        Public Property PlugInManager As PlugInManager Implements IPlugIn.PlugInManager
        Public Event PlugInClosed As PlugInClosedHandler Implements IPlugIn.PlugInClosed
        Public Event PlugInError As PlugInErrorHandler Implements IPlugIn.PlugInError

        Public MustOverride Function InitializePlugIn(GraphDoc As ISHGDocument, CurrXMLDoc As XMLDocument.XMLDoc) As Boolean Implements IPlugIn.InitializePlugIn
        Public MustOverride Sub GraphDocChanged(GraphDoc As ISHGDocument) Implements IPlugIn.GraphDocChanged
        Public MustOverride Sub InitializeContainerForm() Implements IPlugIn.InitializeContainerForm
        Public MustOverride Sub SelectedGraphElementsChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList) Implements IPlugIn.SelectedGraphElementsChanged
        Public MustOverride Sub XMLDocChanged(CurrXMLDoc As XMLDocument.XMLDoc) Implements IPlugIn.XMLDocChanged
        Public MustOverride Function ShutDownPlugIn() As Boolean Implements IPlugIn.ShutDownPlugIn

        Public Overridable Sub CollectedDataChanged(sender As Object) Implements IPlugIn.CollectedDataChanged
        End Sub
        Public Overridable Sub PublishInformation(Receiver As String, Sender As String, Key As String, Data As Object) Implements IPlugIn.PublishInformation
        End Sub
        Public Overridable Sub UpgradeElementProperties(BaseElement As ISHGBase, Values As TORTERIOTypeDescriptor) Implements IPlugIn.UpgradeElementProperties
        End Sub
        Public Overridable Sub UpgradeTypeDescriptorBeforSelect(SelectedObject As TORTERIOTypeDescriptor) Implements IPlugIn.UpgradeTypeDescriptorBeforSelect
        End Sub
        Public Overridable Function QueryInformation(Key As String, Queried As String, sender As String) As Object Implements IPlugIn.QueryInformation
            Return Nothing
        End Function
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute

        Public Sub New(Name As String, Dockable As Boolean, Description As String, NoUI As Boolean)
        End Sub

        Public Sub New(Name As String, Dockable As Boolean, Description As String, NoUI As Boolean, MenuPath As String, ShowInMenu As Boolean)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute

        Public Sub New(Names As String())
        End Sub
    End Class

    Public Class PlugInManager
        Public Shared Property Instance As PlugInManager
        Public Shared Property ReportsPath As String = ""
        Public Shared Property AppDataPath As String = ""
        Public Shared Property OnlineHelpURL As String = ""
        ''' <summary>The topic last handed to the host's help.</summary>
        Public Shared Property LastHelpTopic As String

        Public ReadOnly Property SearchProviders As New Dictionary(Of Guid, Search.SearchProviderBase)

        Public Shared Sub ShowHelp(Parent As Control, Topic As String)
            LastHelpTopic = Topic
            Console.WriteLine("Hilfe: " & Topic)
        End Sub
    End Class

End Namespace
