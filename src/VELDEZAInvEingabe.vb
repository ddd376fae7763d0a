''' <summary>
''' One quarterly inventory submission of a property or object. It travels as the parameter of a
''' process-management submission event, so it is serializable.
''' </summary>
<Serializable>
Public Class VELDEZAInvEingabe
    Public Property RKVId As String
    Public Property Year As Integer
    Public Property Quartal As Integer
    Public Property Closed As Boolean

    Public Sub New(ByVal RKVId As String, ByVal Year As Integer, ByVal Quartal As Integer, ByVal Closed As Boolean)
        Me.RKVId = RKVId
        Me.Year = Year
        Me.Quartal = Quartal
        Me.Closed = Closed
    End Sub
End Class
