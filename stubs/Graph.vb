' Stand-in for the TORTERIO host: the drawing engine's types that GarlaRen names. There is no
' drawing here; the selection is always empty.
Namespace TORTERIO.TORTERIOCollections
    Public Class TORTERIOHashArrayList
        Inherits ArrayList
    End Class
End Namespace

Namespace TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
    Public Class ISHGBase
    End Class
End Namespace

Namespace TORTERIO.TORTERIO2DEngine.TORTERIODocuments
    Public Class ISHGDocument
        Public ReadOnly Property SelectedObjects As New TORTERIOCollections.TORTERIOHashArrayList
    End Class
End Namespace

Namespace TORTERIO.PlugInLib.PlugInLIBDef
    Public Class TORTERIOGraphNode
    End Class
End Namespace

Namespace TORTERIO.BLL.Common
    Public Class ObjectKeyProvider
        Public Shared ReadOnly Property GetFloorIds_FromROOMs_SQLIn As String = ""

        Public Shared Function GetRKVIds_FromCurrentSel_SQLIn(ObjectType As String) As String
            Return ""
        End Function
    End Class
End Namespace
