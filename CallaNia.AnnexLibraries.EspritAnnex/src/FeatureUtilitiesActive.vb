Public Class FeatureUtilitiesActive
    Inherits FeatureUtilities

    ''' <summary>
    ''' Creates a Ptop at the start of a geoBase graphic object.
    ''' </summary>
    ''' <param name="startPoint">
    ''' Start point of a geoBase graphic object.
    ''' </param>
    ''' <returns>Ptop.</returns>
    Public Overloads Shared Function CreatePtop(ByVal startPoint As EspritGeometryBase.IComPoint) As Esprit.FeaturePtop
        ' The Ptop is created in the active document from the given start point.
        Return CreatePtop(DocumentManagerBase.ActiveDocument, startPoint)
    End Function

    ''' <summary>
    ''' Checks that name does not exist, along with returning the feature chain. 
    ''' </summary>
    ''' <param name="checkName">Name to check if feature chain exists.</param>
    ''' <param name="returnFeatureChain">Returns reference to feature chain if exists.</param>
    ''' <param name="ignoreCase"></param>
    ''' <returns>Boolean which returns true or false based on checkName.</returns>
    Public Shared Function FeatureWithNameExists(ByVal checkName As String,
                                                 Optional ByRef returnFeatureChain As Esprit.FeatureChain = Nothing,
                                                 Optional ByVal ignoreCase As Boolean = False) As Boolean
        ' String.Compare with a Boolean uses the current culture, unlike the ordinal match in
        ' GetFeatureNameNumbered. The two methods can therefore disagree about the same pair
        ' of names.
        Dim docFeatureChains As Esprit.FeatureChains = DocumentManagerBase.ActiveDocument.FeatureChains
        ' The ByRef parameter is itself the loop variable, so on a match the caller receives
        ' the matching chain. The first match in collection order wins.
        For Each returnFeatureChain In docFeatureChains
            If (String.Compare(checkName, returnFeatureChain.Name, ignoreCase) = 0) Then Return True
        Next
        ' When nothing matches, the reference is cleared and the function returns False by
        ' default.
        returnFeatureChain = Nothing
    End Function

    ''' <summary>
    ''' Finds name of feature chain that includes baseName for base name.
    ''' </summary>
    ''' <param name="baseName">
    ''' Base name to be used as starter to number to create name.
    ''' <paramref name="baseName"/>.
    ''' </param>
    ''' <param name="ignoreCase"></param>
    ''' <returns>terminal button name.</returns>
    Public Shared Function GetFeatureNameNumbered(ByVal baseName As String,
                                                  Optional ByVal ignoreCase As Boolean = False) As String
        ' For example, chains "Hole1", "Hole3" and "HoleX" with base "Hole" give "Hole4". With
        ' no matching chains the result is "Hole1". A chain named exactly "Hole" has an empty
        ' suffix, which IsNumeric rejects.
        Dim length As Integer = baseName.Length
        Dim suffix As Integer = 0
        Dim useComparison As StringComparison = If(ignoreCase,
                                                   System.StringComparison.OrdinalIgnoreCase,
                                                   System.StringComparison.Ordinal)
        Dim docFeatureChains As Esprit.FeatureChains = DocumentManagerBase.ActiveDocument.FeatureChains
        For Each docFeatureChain As Esprit.FeatureChain In docFeatureChains
            If docFeatureChain.Name.Length >= length AndAlso
               String.Equals(baseName, docFeatureChain.Name.Substring(0, length), useComparison) Then
                Dim suffixString As String = docFeatureChain.Name.Substring(length)
                ' IsNumeric also accepts forms such as "2.5", which CInt rounds. A value
                ' beyond the Integer range, or one with no next Integer, is skipped.
                If IsNumeric(suffixString) Then
                    Dim roundedValue As Double = Math.Round(CDbl(suffixString))
                    If roundedValue >= Integer.MinValue AndAlso roundedValue < Integer.MaxValue Then
                        Dim suffixNumber As Integer = CInt(roundedValue)
                        If suffixNumber > suffix Then
                            suffix = suffixNumber
                        End If
                    End If
                End If
            End If
        Next
        ' + binds tighter than &, so suffix + 1 is computed first and then appended to the
        ' base name as text.
        Return baseName & suffix + 1
    End Function

    ''' <summary>
    ''' Remove feature chains from Esprit document.
    ''' </summary>
    ''' <param name="featureChains">
    ''' Remove specified Feature Chains from Esprit document.
    ''' </param>
    Public Shared Sub RemoveFeatureChains(ByVal featureChains() As Esprit.FeatureChain)
        ' GraphicsCollectionIndex is read for each chain only when the loop reaches it, after
        ' the earlier removals. An empty array removes nothing.
        With DocumentManager.ActiveGraphicsCollection
            For FeatureChainIndex As Integer = 0 To featureChains.GetUpperBound(0)
                .Remove(featureChains(FeatureChainIndex).GraphicsCollectionIndex)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Remove feature ptops from Esprit document.
    ''' </summary>
    ''' <param name="featurePtops">
    ''' Remove specified Feature Ptops from Esprit document.
    ''' </param>
    Public Shared Sub RemoveFeaturePtops(ByVal featurePtops() As Esprit.FeaturePtop)
        ' This works like RemoveFeatureChains: each Ptop's index is read at the moment it is
        ' removed. An empty array removes nothing.
        With DocumentManager.ActiveGraphicsCollection
            For FeaturePtopIndex As Integer = 0 To featurePtops.GetUpperBound(0)
                .Remove(featurePtops(FeaturePtopIndex).GraphicsCollectionIndex)
            Next
        End With
    End Sub
End Class
