' Registers a shared search provider for VELDEZA inventory records with the plug-in manager, and
' otherwise implements the plug-in interface with empty members. The constructor does the only
' real work. It creates VeldezaInvSearchProvider on the active project's default data source and
' adds it to the manager's search providers, keyed by the provider's Id. Every other interface
' member either does nothing or returns a fixed value (True or Nothing). As a result the plug-in
' contributes no window, menu or docking content.
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIOCollections
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Windows.Forms
Imports TORTERIO.Search


<PlugInInfoAttribute("Immobilienberichte_Service", False, "Immobilienberichte Service.", True), SecurityInfo({"ImmoReports"})>
Public Class ImmoRepMain_Service

    Implements TORTERIO.PlugInLib.IPlugIn


    Public Sub New()
        ' Registration happens at construction rather than in InitializePlugIn, so the provider
        ' exists as soon as the host creates this class.
        RegisterSearchProvider()
    End Sub

    Private Sub RegisterSearchProvider()
        ' Both checks must pass before anything is registered. Without a manager there is nowhere
        ' to register, and if the shared Instance is already set, a second service object neither
        ' replaces it nor adds it again.
        If TORTERIO.PlugInLib.PlugInManager.Instance IsNot Nothing Then
            If VeldezaInvSearchProvider.Instance Is Nothing Then
                ' The provider is bound to the data source of whichever project is active at this
                ' moment. XMLProject.ActiveProject must already be set, and a later project switch
                ' does not rebind the provider.
                VeldezaInvSearchProvider.Instance = New VeldezaInvSearchProvider(XMLProject.ActiveProject.DefaultDataSource)
                ' The provider's Id, a new Guid created in its constructor, is the key under which
                ' the manager stores it.
                TORTERIO.PlugInLib.PlugInManager.Instance.SearchProviders.Add(VeldezaInvSearchProvider.Instance.Id, VeldezaInvSearchProvider.Instance)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reports success without using the graph or XML document; the service needs no per-document
    ''' setup.
    ''' </summary>
    Public Function InitializePlugIn(GraphDoc As TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument, CurrXMLDoc As TORTERIO.XMLStructure.XMLDocument.XMLDoc) As Boolean Implements TORTERIO.PlugInLib.IPlugIn.InitializePlugIn
        Return True
    End Function

    ''' <summary>
    ''' The service has no user interface, so this property and the next three return Nothing and
    ''' discard any value assigned.
    ''' </summary>
    Public Property [ContainerForm] As System.Windows.Forms.Form Implements TORTERIO.PlugInLib.IPlugIn.ContainerForm
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Windows.Forms.Form)

        End Set
    End Property

    Public Property [ContainerFormMenu] As System.Windows.Forms.MenuStrip Implements TORTERIO.PlugInLib.IPlugIn.ContainerFormMenu
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Windows.Forms.MenuStrip)

        End Set
    End Property

    Public Property [DockingForm] As WeifenLuo.WinFormsUI.Docking.IDockContent Implements TORTERIO.PlugInLib.IPlugIn.DockingForm
        Get
            Return Nothing
        End Get
        Set(ByVal value As WeifenLuo.WinFormsUI.Docking.IDockContent)

        End Set
    End Property
    Public Property [PlugInManager] As TORTERIO.PlugInLib.PlugInManager Implements TORTERIO.PlugInLib.IPlugIn.PlugInManager
        Get
            Return Nothing
        End Get
        Set(ByVal value As TORTERIO.PlugInLib.PlugInManager)

        End Set
    End Property
    Public Event PlugInClosed As TORTERIO.PlugInLib.PlugInClosedHandler Implements TORTERIO.PlugInLib.IPlugIn.PlugInClosed
    Public Event PlugInError As TORTERIO.PlugInLib.PlugInErrorHandler Implements TORTERIO.PlugInLib.IPlugIn.PlugInError

    ''' <summary>
    ''' This handler and the notification handlers after it do nothing. The provider reads its data
    ''' on each search instead of reacting to document changes.
    ''' </summary>
    Public Sub CollectedDataChanged(sender As Object) Implements TORTERIO.PlugInLib.IPlugIn.CollectedDataChanged

    End Sub

    Public Sub GraphDocChanged(GraphDoc As TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument) Implements TORTERIO.PlugInLib.IPlugIn.GraphDocChanged

    End Sub

    Public Sub InitializeContainerForm() Implements TORTERIO.PlugInLib.IPlugIn.InitializeContainerForm

    End Sub

    Public Sub PublishInformation(Receiver As String, Sender As String, Key As String, Data As Object) Implements TORTERIO.PlugInLib.IPlugIn.PublishInformation

    End Sub

    Public Sub SelectedGraphElementsChanged(Elements As TORTERIO.TORTERIOCollections.TORTERIOHashArrayList) Implements TORTERIO.PlugInLib.IPlugIn.SelectedGraphElementsChanged

    End Sub

    Public Sub UpgradeElementProperties(BaseElement As TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase, Values As TORTERIO.XMLStructure.TORTERIOTypeDescriptor) Implements TORTERIO.PlugInLib.IPlugIn.UpgradeElementProperties

    End Sub

    Public Sub UpgradeTypeDescriptorBeforSelect(SelectedObject As TORTERIO.XMLStructure.TORTERIOTypeDescriptor) Implements TORTERIO.PlugInLib.IPlugIn.UpgradeTypeDescriptorBeforSelect

    End Sub

    Public Sub XMLDocChanged(CurrXMLDoc As TORTERIO.XMLStructure.XMLDocument.XMLDoc) Implements TORTERIO.PlugInLib.IPlugIn.XMLDocChanged

    End Sub

    ''' <summary>
    ''' No information is offered to other plug-ins; every query yields Nothing.
    ''' </summary>
    Public Function QueryInformation(Key As String, Queried As String, sender As String) As Object Implements TORTERIO.PlugInLib.IPlugIn.QueryInformation
        Return Nothing
    End Function

    ''' <summary>
    ''' Always allows shutdown, and the registered search provider and its shared Instance are left
    ''' in place.
    ''' </summary>
    Public Function ShutDownPlugIn() As Boolean Implements TORTERIO.PlugInLib.IPlugIn.ShutDownPlugIn
        Return True
    End Function

End Class
