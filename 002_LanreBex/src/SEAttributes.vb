Namespace VALRETIA.SolidEdge.Model
    ''' <summary>
    ''' Reads and writes named String attributes in one attribute set of a drawing sheet, the set
    ''' named by AttributeListName.
    ''' </summary>
    Public Class SEAttributes
        Public Property AttributeListName As String

        ''' <summary>
        ''' The set named AttributeListName, or Nothing where the sheet has none.
        ''' </summary>
        Private Function FindSet(sheet As SolidEdgeDraft_VALRETIA.Sheet) As SolidEdgeDraft_VALRETIA.AttributeSet
            Dim attrSet As SolidEdgeDraft_VALRETIA.AttributeSet = Nothing
            sheet.AttributeSets.TryGetValue(AttributeListName, attrSet)
            Return attrSet
        End Function

        Public Function AttributesCount(sheet As SolidEdgeDraft_VALRETIA.Sheet) As Integer
            Dim attrSet = FindSet(sheet)
            Return If(attrSet Is Nothing, 0, attrSet.Count)
        End Function

        ''' <summary>
        ''' Nothing where the set or the attribute is missing.
        ''' </summary>
        Public Function GetAttributeByName(sheet As SolidEdgeDraft_VALRETIA.Sheet, name As String) As String
            Dim idx As Integer
            If IsAttributePresent(sheet, name, idx) Then Return FindSet(sheet)(idx).Value
            Return Nothing
        End Function

        ''' <summary>
        ''' Creates the set and the attribute where missing, else replaces the value.
        ''' </summary>
        Public Sub SetAttributeByName(sheet As SolidEdgeDraft_VALRETIA.Sheet, name As String, value As String)
            Dim attrSet = FindSet(sheet)
            If attrSet Is Nothing Then
                attrSet = New SolidEdgeDraft_VALRETIA.AttributeSet
                sheet.AttributeSets.Add(AttributeListName, attrSet)
            End If
            If Not attrSet.Contains(name) Then attrSet.Add(New SolidEdgeDraft_VALRETIA.Attribute With {.Name = name})
            attrSet(name).Value = value
        End Sub

        Public Sub DeleteAttributeByName(sheet As SolidEdgeDraft_VALRETIA.Sheet, name As String)
            Dim attrSet = FindSet(sheet)
            If attrSet IsNot Nothing Then attrSet.Remove(name)
        End Sub

        ''' <summary>
        ''' True, with the attribute's index in its set in idx, where the attribute is present.
        ''' </summary>
        Public Function IsAttributePresent(sheet As SolidEdgeDraft_VALRETIA.Sheet, name As String, ByRef idx As Integer) As Boolean
            Dim attrSet = FindSet(sheet)
            If attrSet Is Nothing OrElse Not attrSet.Contains(name) Then Return False
            idx = attrSet.IndexOf(attrSet(name))
            Return True
        End Function
    End Class
End Namespace
