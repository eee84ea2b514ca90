' Carries one field of a subscriber record, its identifier, name and value, as a grid row.
Namespace SubscriberMaintenance
Public Class FieldValue
    Public Property Id As String
    Public Property Name As String
    Public Property Val As String

    Sub New(id As String, name As String, val As String)
        Me.Id = id
        Me.Name = name
        Me.Val = val
    End Sub

End Class
End Namespace
