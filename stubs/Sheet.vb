' Stand-in for the CAD host's drawing sheet. The host is not rebuilt: this sheet holds only its
' attribute sets, in memory, in the host's shape: sets found by name, each holding attributes found
' by name, each with a String Value.
Namespace SolidEdgeDraft_VALRETIA
    Public Class Sheet
        Public ReadOnly Property AttributeSets As New Dictionary(Of String, AttributeSet)
    End Class

    Public Class AttributeSet
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Attribute)

        Protected Overrides Function GetKeyForItem(item As Attribute) As String
            Return item.Name
        End Function
    End Class

    Public Class Attribute
        Public Property Name As String
        Public Property Value As String
    End Class
End Namespace
