' Shared helpers over the features of an ESPRIT document: they list and filter the document's
' feature collections, create and edit feature chains, point-to-point features (ptops) and feature
' sets, and read or write per-element custom properties. Many methods reach the COM layer by
' casting a feature's ComGraphicObject to a ComFeature (CComFeature, TryGetComFeatureElement).
' Where a measurement is needed they call the lazily created FeatureUtility object. That object
' and RuledFeatureUtility are the only state the class keeps. The length-along lookups chain
' together: TryGetLengthAlong turns a point into a distance, and FeatureUtility.ElementAlong turns
' that distance into an element index and an offset within the element. Shutdown code must call
' FinalReleaseComObjects before NullifyComObjects, so the cached COM objects are released first
' and then recreated on their next use.
Option Strict On
Imports CallaNia.AnnexLibraries

''' <summary>
''' Every member is Shared, so callers reach it as FeatureUtilities.Member without creating an
''' instance.
''' </summary>
Public Class FeatureUtilities

#Region "Add"

  ''' <summary>
  ''' Adds all <paramref name="featuresToAdd"/> to the <paramref name="toFeatureSet"/>.
  ''' If <paramref name="toFeatureSet"/> is <see langword="null"/> a new <see cref="Esprit.FeatureSet"/>
  ''' is created and the features added to it.
  ''' </summary>
  ''' <param name="featuresToAdd">Features to be added to a feature set.</param>
  ''' <param name="toFeatureSet">Feature set the features will be added to.</param>
  ''' <returns><paramref name="toFeatureSet"/></returns>
  Public Shared Function AddFeatures(featuresToAdd As IEnumerable(Of Esprit.IFeature), _
    Optional toFeatureSet As Esprit.FeatureSet = Nothing) As Esprit.FeatureSet
    ' When no target is given, a new empty set comes from the document held by EspritManager, not
    ' from the features' own document. ToFeatureSet works the other way and uses the first
    ' feature's document.
    If toFeatureSet Is Nothing Then
      toFeatureSet = EspritManager.Document.FeatureSets.Add()
    End If

    ' ToList materializes the sequence once before any Add, so a lazy query such as
    ' GetGroupedFeatures is evaluated a single time. A Nothing featuresToAdd makes ToList throw
    ' ArgumentNullException. Items are added in sequence order, and duplicates are passed to Add
    ' as given.
    featuresToAdd.ToList.ForEach(Sub(feature As Esprit.IFeature)
                                   toFeatureSet.Add(feature)
                                 End Sub)
    ' The same set that was passed in or created is returned, so calls can be chained.
    Return toFeatureSet
  End Function

#End Region
  
#Region "Get Features"

  ''' <summary>
  ''' Expose DraftConicFeatures collection as enumerable of <see cref="DraftConicFeature"/> objects.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetDraftConicFeatures() As IEnumerable(Of Esprit.DraftConicFeature)

    ' Cast is deferred, so the collection is read each time the result is enumerated and later
    ' additions to the document show up. An item that is not a DraftConicFeature raises
    ' InvalidCastException only when enumeration reaches it.
    Return EspritManager.Document.DraftConicFeatures.Cast(Of Esprit.DraftConicFeature)()

  End Function

  ''' <summary>
  ''' Expose FeatureChains collection as enumerable of <see cref="FeatureChain"/> objects.
  ''' </summary>
  Public Shared Function GetFeatureChains() As IEnumerable(Of Esprit.FeatureChain)
    ' The grouped and name helpers build on this sequence. FeatureWithNameExists and
    ' GetFeatureNameNumbered read Document.FeatureChains directly instead.
    Return EspritManager.Document.FeatureChains.Cast(Of Esprit.FeatureChain)()
  End Function

  ''' <summary>
  ''' Expose FeaturePtops collection as enumerable of <see cref="FeaturePtop"/> objects.
  ''' </summary>
  Public Shared Function GetFeaturePtops() As IEnumerable(Of Esprit.FeaturePtop)

    Return EspritManager.Document.FeaturePtops.Cast(Of Esprit.FeaturePtop)()

  End Function

  ''' <summary>
  ''' Expose FeatureSets collection as enumerable of <see cref="FeatureSet"/> objects.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetFeatureSets() As IEnumerable(Of Esprit.FeatureSet)

    ' TryGetFeatureSetContaining searches this sequence, so the order of the document's
    ' FeatureSets collection decides which set is found first.
    Return EspritManager.Document.FeatureSets.Cast(Of Esprit.FeatureSet)()

  End Function

  ''' <summary>
  ''' Expose FreeFormFeatures collection as enumerable of <see cref="FreeFormFeature"/> objects.
  ''' </summary>
  Public Shared Function GetFreeFormFeatures() As IEnumerable(Of Esprit.FreeFormFeature)
    Return EspritManager.Document.FreeFormFeatures.Cast(Of Esprit.FreeFormFeature)()
  End Function

  ''' <summary>
  ''' Expose RuledFeatures collection as enumerable of <see cref="RuledFeature"/> objects.
  ''' </summary>
  Public Shared Function GetRuledFeatures() As IEnumerable(Of Esprit.RuledFeature)

    Return EspritManager.Document.RuledFeatures.Cast(Of Esprit.RuledFeature)()

  End Function

  ''' <summary>
  ''' Filters on each feature's Grouped flag, as the other GetGrouped methods do. The filter also
  ''' runs lazily, so grouping is read when the result is enumerated, not when this function is
  ''' called.
  ''' </summary>
  Public Shared Function GetGroupedDraftConicFeatures() As IEnumerable(Of Esprit.DraftConicFeature)

    Return GetDraftConicFeatures().Where(Function(f) f.Grouped)

  End Function

  Public Shared Function GetGroupedFeatures() As IEnumerable(Of Esprit.IFeature)

    ' Unlike the other GetGrouped methods, this one scans EspritManager.GraphicsCollection with
    ' OfType. OfType skips objects that are not IFeature instead of throwing, so grouped features
    ' of every kind come back in one sequence.
    Return EspritManager.GraphicsCollection.OfType(Of Esprit.IFeature).Where(Function(f) f.Grouped)

  End Function

  Public Shared Function GetGroupedFeatureChains() As IEnumerable(Of Esprit.FeatureChain)

    Return GetFeatureChains().Where(Function(f) f.Grouped)

  End Function

  Public Shared Function GetGroupedFeaturePtops() As IEnumerable(Of Esprit.FeaturePtop)

    Return GetFeaturePtops().Where(Function(f) f.Grouped)

  End Function

  Public Shared Function GetGroupedFeatureSets() As IEnumerable(Of Esprit.FeatureSet)

    ' Feature sets are filtered like any other feature, so a grouped set appears here whatever the
    ' Grouped state of its members.
    Return GetFeatureSets().Where(Function(f) f.Grouped)

  End Function

  Public Shared Function GetGroupedFreeFormFeatures() As IEnumerable(Of Esprit.FreeFormFeature)

    Return GetFreeFormFeatures().Where(Function(f) f.Grouped)

  End Function

  ''' <summary>
  ''' Expose grouped RuledFeatures in the RuledFeatures collection as enumerable of grouped <see cref="RuledFeature"/> objects.
  ''' </summary>
  Public Shared Function GetGroupedRuledFeatures() As IEnumerable(Of Esprit.RuledFeature)

    Return GetRuledFeatures().Where(Function(f) f.Grouped)

  End Function

#End Region

#Region "Get Feature Names"

  ''' <summary>
  ''' Expose Names of DraftConicFeatures in the DraftConicFeatures collection as enumerable of strings.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetDraftConicFeatureNames() As IEnumerable(Of String)

    ' Names are projected lazily and reflect the features at enumeration time. They can contain
    ' duplicates, because nothing in these helpers makes names unique; GetFeatureNameNumbered is
    ' the helper that produces an unused chain name.
    Return GetDraftConicFeatures().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of FeatureChains in the FeatureChains collection as enumerable of strings.
  ''' </summary>
  Public Shared Function GetFeatureChainNames() As IEnumerable(Of String)

    Return GetFeatureChains().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of FeaturePtops in the FeaturePtops collection as enumerable of strings.
  ''' </summary>
  Public Shared Function GetFeaturePtopNames() As IEnumerable(Of String)

    Return GetFeaturePtops().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of FeatureSets in the FeatureSets collection as enumerable of strings.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetFeatureSetNames() As IEnumerable(Of String)

    Return GetFeatureSets().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of FreeFormFeatures in the FreeFormFeatures collection as enumerable of strings.
  ''' </summary>
  Public Shared Function GetFreeFormFeatureNames() As IEnumerable(Of String)

    Return GetFreeFormFeatures().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of RuledFeatures in the RuledFeatures collection as enumerable of strings.
  ''' </summary>
  Public Shared Function GetRuledFeatureNames() As IEnumerable(Of String)

    Return GetRuledFeatures().Select(Function(f) f.Name)

  End Function

#End Region

#Region "Turning Features"

  ''' <summary>
  ''' Expose AdditiveFeatures collection as enumerable of <see cref="AdditiveFeature"/> objects.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetAdditiveFeatures() As IEnumerable(Of Esprit.AdditiveFeature)

    ' Turning feature collections follow the same deferred Cast pattern as the milling ones above.
    Return EspritManager.Document.AdditiveFeatures.Cast(Of Esprit.AdditiveFeature)()

  End Function

  ''' <summary>
  ''' Expose HolesFeature collection as enumerable of <see cref="HolesFeature"/> objects.
  ''' </summary>
  Public Shared Function GetHolesFeatures() As IEnumerable(Of Esprit.HolesFeature)

    Return EspritManager.Document.HolesFeatures.Cast(Of Esprit.HolesFeature)()

  End Function

  ''' <summary>
  ''' Expose TurningFeatureChains collection as enumerable of <see cref="TurningFeatureChain"/> objects.
  ''' </summary>
  Public Shared Function GetTurningFeatureChains() As IEnumerable(Of Esprit.TurningFeatureChain)

    Return EspritManager.Document.TurningFeatureChains.Cast(Of Esprit.TurningFeatureChain)()

  End Function

  Public Shared Function GetGroupedAdditiveFeatures() As IEnumerable(Of Esprit.AdditiveFeature)

    Return GetAdditiveFeatures().Where(Function(f) f.Grouped)

  End Function

  ''' <summary>
  ''' Expose grouped HolesFeatures in the HolesFeatures collection as enumerable of grouped <see cref="HolesFeature"/> objects.
  ''' </summary>
  Public Shared Function GetGroupedHolesFeatures() As IEnumerable(Of Esprit.HolesFeature)

    Return GetHolesFeatures().Where(Function(f) f.Grouped)

  End Function

  ''' <summary>
  ''' Expose grouped TurningFeatureChains in the TurningFeatureChains collection as enumerable of grouped <see cref="TurningFeatureChain"/> objects.
  ''' </summary>
  Public Shared Function GetGroupedTurningFeatureChains() As IEnumerable(Of Esprit.TurningFeatureChain)

    Return GetTurningFeatureChains().Where(Function(f) f.Grouped)

  End Function

#End Region

#Region "Turning Feature Names"

  ''' <summary>
  ''' Expose Names of AdditiveFeatures in the AdditiveFeatures collection as enumerable of strings.
  ''' </summary>
  ''' <returns></returns>    
  Public Shared Function GetAdditiveFeatureNames() As IEnumerable(Of String)

    Return GetAdditiveFeatures().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of HolesFeatures in the HolesFeatures collection as enumerable of strings.
  ''' </summary>
  Public Shared Function GetHolesFeaturesNames() As IEnumerable(Of String)

    Return GetHolesFeatures().Select(Function(f) f.Name)

  End Function

  ''' <summary>
  ''' Expose Names of TurningFeatureChains in the TurningFeatureChains collection as enumerable of strings.
  ''' </summary>        
  Public Shared Function GetTurningFeatureChainNames() As IEnumerable(Of String)

    Return GetTurningFeatureChains().Select(Function(f) f.Name)

  End Function

#End Region

#Region "Feature Utility and Ruled Utility"

  ''' <summary>
  ''' Cached COM instance behind the FeatureUtility property. It is Nothing until first use and
  ''' again after NullifyComObjects.
  ''' </summary>
  Private Shared _FeatureUtility As EspritFeatures.FeatureUtility
  ''' <summary>
  ''' Cached COM instance behind the RuledFeatureUtility property. It follows the same lifecycle as
  ''' _FeatureUtility.
  ''' </summary>
  Private Shared _RuledFeatureUtility As EspritFeatures.RuledFeatureUtility

  ''' <summary>
  ''' FinalReleaseComObject drops the runtime wrapper's reference count to zero, however many times
  ''' the object was obtained. The fields still point to the released wrappers afterwards, so
  ''' NullifyComObjects must follow; any use in between throws InvalidComObjectException.
  ''' </summary>
  Friend Shared Sub FinalReleaseComObjects()
    If _FeatureUtility IsNot Nothing Then
      System.Runtime.InteropServices.Marshal.FinalReleaseComObject(_FeatureUtility)
    End If
    If _RuledFeatureUtility IsNot Nothing Then
      System.Runtime.InteropServices.Marshal.FinalReleaseComObject(_RuledFeatureUtility)
    End If
  End Sub

  ''' <summary>
  ''' Clears both caches so the next property access creates a fresh COM object. Calling this
  ''' without FinalReleaseComObjects first leaves the release of the old objects to the garbage
  ''' collector.
  ''' </summary>
  Friend Shared Sub NullifyComObjects()
    _FeatureUtility = Nothing
    _RuledFeatureUtility = Nothing
  End Sub

  ''' <summary>
  ''' Returns initialized FeatureUtility ComObject.
  ''' </summary>
  Public Shared ReadOnly Property FeatureUtility As EspritFeatures.FeatureUtility
    Get
      ' Created on first access and reused by every later call (FeatureDirection, GetLength, and
      ' the ElementAlong and LengthAlong lookups), so all of them share one COM instance.
      If _FeatureUtility Is Nothing Then
        _FeatureUtility = New EspritFeatures.FeatureUtility
      End If
      Return _FeatureUtility
    End Get
  End Property

  ''' <summary>
  ''' Returns initialized RuledFeatureUtility ComObject.
  ''' </summary>
  Public Shared ReadOnly Property RuledFeatureUtility As EspritFeatures.RuledFeatureUtility
    Get
      ' Uses the same lazy, cached creation as FeatureUtility and is released by the same two
      ' Friend methods.
      If _RuledFeatureUtility Is Nothing Then
        _RuledFeatureUtility = New EspritFeatures.RuledFeatureUtility
      End If
      Return _RuledFeatureUtility
    End Get
  End Property

#End Region

#Region "Comfeature"

  ''' <summary>
  ''' Returns the ComFeature of <paramref name="feature"/>.
  ''' </summary>
  ''' <param name="feature"><see cref="Esprit.IFeature"/></param>
  ''' <returns><see cref="EspritFeatures.ComFeature"/></returns>
  Public Shared Function CComFeature(ByVal feature As Esprit.IFeature) As EspritFeatures.ComFeature
    ' DirectCast throws InvalidCastException when the feature's COM object is not a ComFeature.
    ' Callers such as GetLength catch it. The TryGet overloads that call this outside their Try
    ' let it propagate.
    Return DirectCast(feature.ComGraphicObject, EspritFeatures.ComFeature)
  End Function

#End Region

#Region "ChangeFeatureChainStart"

  ''' <summary>
  ''' Rotates the chain so that element newStartElementNumber comes first while the element count
  ''' stays the same. Elements 1 to n-1 are re-added at the end: with 5 elements and n = 3, the
  ''' chain briefly holds 7 items whose last 5 run 3,4,5,1,2. The Reverse, RemoveEnd(theCount + 1),
  ''' Reverse sequence then cuts the leading copies away. Callers pass n already resolved to a
  ''' positive index.
  ''' </summary>
  Private Shared Function ChangeFeatureChainStart(featureChain As Esprit.FeatureChain, newStartElementNumber As Integer) As Esprit.FeatureChain

    With featureChain
      ' Count is captured before any Add, because the cut position must be the original length
      ' plus one, not the grown length.
      Dim theCount As Integer = .Count
      For index As Integer = 1 To newStartElementNumber - 1
        .Add(.Item(index))
      Next
      .Reverse()
      .RemoveEnd(theCount + 1)
      .Reverse()
      Return featureChain
    End With

  End Function

  ''' <summary>
  ''' Rotates the points so that point newStartElementNumber comes first. With 5 points and n = 3,
  ''' points 1 and 2 are appended (7 points), then indexes 2 and 1 are removed, leaving 3,4,5,1,2.
  ''' An n of 0 or 1 runs neither loop and leaves the order as it is.
  ''' </summary>
  Private Shared Function ChangeFeaturePtopStart(featurePtop As Esprit.FeaturePtop, newStartElementNumber As Integer) As Esprit.FeaturePtop

    With featurePtop
      Dim theCount As Integer = newStartElementNumber - 1
      For index As Integer = 1 To theCount
        .Add(.Item(index))
      Next
      ' Removal runs from theCount down to 1, so removing one index never shifts the positions of
      ' the ones still to be removed.
      For index As Integer = theCount To 1 Step -1
        .Remove(index)
      Next
      Return featurePtop
    End With

  End Function

#End Region

#Region "ChangeStartElement overloads"

  ''' <summary>
  ''' Renumbers FeatureChain by changing its start segment.
  ''' Source: Application Cookbook
  ''' </summary>
  ''' <param name="featureChain">Target FeatureChain.</param>
  ''' <param name="newStartElementNumber">New start segment number.</param>
  ''' <returns></returns>
  Public Shared Function ChangeStartElement(featureChain As Esprit.FeatureChain, _
                                            newStartElementNumber As Integer) As Esprit.FeatureChain

    With featureChain
      ' An open chain is rejected before any element is touched, so the chain is unchanged when
      ' the exception is raised.
      If Not .IsClosed Then Throw New ArgumentException("featureChain must be closed for ChangeStartElement().", "featureChain")
      ' The magnitude check runs before the negative value is converted. For a 5-element chain, 6
      ' and -6 are both rejected, while -5 through 5 pass.
      If Math.Abs(newStartElementNumber) > .Count Then
        Throw New ArgumentOutOfRangeException("NewStartElementNumber", "Value cannot be greater than the featureChain.Count")
      End If
      ' Negative numbers count back from the end. With Count = 5, -1 becomes 5 and -5 becomes 1.
      If newStartElementNumber < 0 Then
        newStartElementNumber = .Count + 1 + newStartElementNumber
      End If
      ChangeFeatureChainStart(featureChain, newStartElementNumber)
    End With

    Return featureChain

  End Function

  ''' <summary>
  ''' Splits the element under newStartPoint so that a vertex exists there, then rotates the chain
  ''' so the first element starting at that point becomes element 1. Split's result is ignored: if
  ''' the point is already a vertex, nothing is added and the search still finds it. If no element
  ''' starts at the point, the chain comes back unrotated.
  ''' </summary>
  Public Shared Function ChangeStartPoint(featureChain As Esprit.FeatureChain, newStartPoint As Esprit.Point) As Esprit.FeatureChain

    With featureChain
      If Not .IsClosed Then Throw New ArgumentException("featureChain must be closed for ChangeStartPoint().", "featureChain")
      Split(featureChain, newStartPoint)
      For element As Integer = 1 To .Count
        ' Start points come from GeometryUtilities, and IsSamePoint decides how close counts as
        ' equal. The first matching element wins.
        If GeometryUtilities.GetStartPoint(DirectCast(.Item(element), Esprit.GraphicObject)).IsSamePoint(newStartPoint) Then
          Return ChangeFeatureChainStart(featureChain, element)
        End If
      Next
    End With
    Return featureChain

  End Function

  ''' <summary>
  ''' Ptops have no closed check here, so only the range check applies. Negative values map from the
  ''' end just as they do for chains.
  ''' </summary>
  Public Shared Function ChangeStartElement(featurePtop As Esprit.FeaturePtop, _
                                            newStartElementNumber As Integer) As Esprit.FeaturePtop

    With featurePtop
      If Math.Abs(newStartElementNumber) > .Count Then
        Throw New ArgumentOutOfRangeException("NewStartElementNumber", "Value cannot be greater than the featurePtop.Count")
      End If
      If newStartElementNumber < 0 Then
        newStartElementNumber = .Count + 1 + newStartElementNumber
      End If
      ChangeFeaturePtopStart(featurePtop, newStartElementNumber)
    End With

    Return featurePtop

  End Function

  ''' <summary>
  ''' Linear search for the first point equal to newStartPoint under IsSamePoint. If no point
  ''' matches, the ptop is returned unchanged and nothing is inserted. Each item is DirectCast to
  ''' Point, so an item that is not a point throws InvalidCastException.
  ''' </summary>
  Public Shared Function ChangeStartPoint(featurePtop As Esprit.FeaturePtop, newStartPoint As Esprit.Point) As Esprit.FeaturePtop

    With featurePtop
      For element As Integer = 1 To .Count
        If DirectCast(.Item(element), Esprit.Point).IsSamePoint(newStartPoint) Then
          Return ChangeFeaturePtopStart(featurePtop, element)
        End If
      Next
    End With
    Return featurePtop

  End Function

#End Region

#Region "Copy Machining Attributes"

  ''' <summary>
  ''' Copy machining attributes like Depth, Drafts from fromFeatureChain to toFeatureChain.
  ''' </summary>
  Public Shared Sub CopyMachiningAttributes(fromFeatureChain As Esprit.FeatureChain, _
                                            toFeatureChain As Esprit.FeatureChain)

    ' Values are written onto the existing target rather than onto a new feature. The source's
    ' Name is copied too, so the two chains share a name afterwards.
    With toFeatureChain
      .CutSide = fromFeatureChain.CutSide
      .Depth = fromFeatureChain.Depth
      .DraftAngle = fromFeatureChain.DraftAngle
      ' A lead-in point is copied only when the target already has one. Any exception while
      ' reading or writing it is swallowed, so a missing or rejected lead point does not stop the
      ' remaining attributes from being copied; lead-out below is handled the same way.
      Try
        If (.LeadInPoint IsNot Nothing) Then
          .LeadInPoint = fromFeatureChain.LeadInPoint
        End If
      Catch ex As Exception
      End Try
      Try
        If (.LeadOutPoint IsNot Nothing) Then
          .LeadOutPoint = fromFeatureChain.LeadOutPoint
        End If
      Catch ex As Exception
      End Try
      .MaxZ = fromFeatureChain.MaxZ
      .MinZ = fromFeatureChain.MinZ
      .Name = fromFeatureChain.Name
      .Plane = fromFeatureChain.Plane
      .Through = fromFeatureChain.Through
      Dim theFeatureType As EspritConstants.espFeatureType
      If HasValidFeatureType(fromFeatureChain, theFeatureType) Then .Type = theFeatureType
      .WorkCoordinate = fromFeatureChain.WorkCoordinate
    End With

  End Sub

  ''' <summary>
  ''' Copy machining attributes like Depth, Drafts from fromFeaturePtop to toFeaturePtop.
  ''' </summary>
  Public Shared Sub CopyMachiningAttributes(fromFeaturePtop As Esprit.FeaturePtop, _
                                            toFeaturePtop As Esprit.FeaturePtop)

    ' Copies the hole attributes (bottom and chamfer angles, counterbore, depth, diameter) plus
    ' Name, Plane, Through and WorkCoordinate. As with chains, the shared Name results.
    With toFeaturePtop
      .BottomAngle = fromFeaturePtop.BottomAngle
      .ChamferAngle = fromFeaturePtop.ChamferAngle
      .CounterBoreDepth = fromFeaturePtop.CounterBoreDepth
      .CounterBoreDiameter = fromFeaturePtop.CounterBoreDiameter
      .Depth = fromFeaturePtop.Depth
      .Diameter = fromFeaturePtop.Diameter
      .Name = fromFeaturePtop.Name
      .Plane = fromFeaturePtop.Plane
      .Through = fromFeaturePtop.Through
      Dim theFeatureType As EspritConstants.espFeatureType
      If HasValidFeatureType(fromFeaturePtop, theFeatureType) Then .Type = theFeatureType
      .WorkCoordinate = fromFeaturePtop.WorkCoordinate
    End With

  End Sub

#End Region

#Region "CreatePtop and FeaturePtop"

  ''' <summary>
  ''' Converts the COM point into a document point, adds a new ptop starting there to the
  ''' EspritManager document, and returns whatever AttributesUtilities.CheckAttributes returns for
  ''' it.
  ''' </summary>
  Public Shared Function CreatePtop(startPoint As EspritGeometryBase.IComPoint) As Esprit.FeaturePtop

    Dim vPoint As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(startPoint)
    Return AttributesUtilities.CheckAttributes(EspritManager.Document.FeaturePtops.Add(vPoint))

  End Function

  Public Shared Function CreatePtop(points As IEnumerable(Of EspritGeometryBase.IComPoint)) As Esprit.FeaturePtop

    ' A Nothing or empty sequence returns Nothing instead of creating an empty feature.
    If points Is Nothing OrElse Not points.Any Then
      Return Nothing
    End If

    ' The first point goes through the single-point overload, so the feature is created and
    ' checked once. The remaining points are appended in order, duplicates included, without
    ' further checks. The sequence is enumerated up to three times (Any, First, Skip), so a lazy
    ' source is re-evaluated each time.
    Dim thePtop As Esprit.FeaturePtop = CreatePtop(points.First)
    points.Skip(1).ToList.ForEach(Sub(p)
                                    thePtop.Add(ComConversionUtilities.ConvertToVirtualPoint(p))
                                  End Sub)

    Return thePtop

  End Function

#End Region

#Region "FeatureDirection"

  ''' <summary>
  ''' For a closed chain, the shared FeatureUtility is asked for the clock direction of the chain's
  ''' COM feature.
  ''' </summary>
  Public Shared Function FeatureDirection(featureChain As Esprit.FeatureChain) As EspritConstants.espClockDirection
    With featureChain
      If .IsClosed Then
        Return FeatureUtility.Direction(DirectCast(.ComGraphicObject, EspritFeatures.ComFeature))
      End If
    End With
  End Function

#End Region

#Region "FeatureSetContains"

  ''' <summary>
  ''' Scans the set's items by index and reports the first whose Key and GraphicObjectType both
  ''' match the feature, the same rule IsSameFeature applies. returnIndex doubles as the loop
  ''' variable, so on success it holds the 1-based index of the match and on failure it is reset to
  ''' Nothing.
  ''' </summary>
  Public Shared Function FeatureSetContains(featureSet As Esprit.FeatureSet, feature As Esprit.IFeature, _
                                            Optional ByRef returnIndex As Integer? = Nothing) As Boolean

    ' A set is never reported as containing itself: when the feature is the set, the answer is
    ' False before any item is read. This also keeps TryGetFeatureSetContaining from matching a
    ' set against itself.
    If IsSameFeature(featureSet, feature) Then Return False

    Dim featureKey As String = feature.Key
    Dim featureType As EspritConstants.espGraphicObjectType = feature.GraphicObjectType
    With featureSet
      For returnIndex = 1 To .Count
        Dim graphicObject As Esprit.IGraphicObject = .Item(returnIndex.Value)
        If graphicObject.Key = featureKey _
            AndAlso graphicObject.GraphicObjectType = featureType Then
          Return True
        End If
      Next
    End With
    returnIndex = Nothing

    Return False

  End Function

#End Region

#Region "FeatureWithNameExists"

  ''' <summary>
  ''' Only the document's FeatureChains are searched, so other feature kinds with the same name are
  ''' not found. The ByRef returnFeatureChain is the loop variable: on success it holds the first
  ''' chain whose name compares equal, and on failure it is set to Nothing.
  ''' </summary>
  Public Shared Function FeatureWithNameExists(checkName As String, _
                                               Optional ByRef returnFeatureChain As Esprit.FeatureChain = Nothing, _
                                               Optional ignoreCase As Boolean = False) As Boolean


    For Each returnFeatureChain In EspritManager.Document.FeatureChains
      ' String.Compare with an ignoreCase flag follows the current culture's rules.
      ' GetFeatureNameNumbered compares ordinally instead, so the two can disagree on names that
      ' differ only in culture-specific casing.
      If String.Compare(checkName, returnFeatureChain.Name, ignoreCase) = 0 Then
        Return True
      End If
    Next
    returnFeatureChain = Nothing
    Return False

  End Function

#End Region

#Region "GetArea"

  ''' <summary>
  ''' Wrap IsClosed check around area value from drfat conic feature.
  ''' </summary>
  ''' <param name="feature"></param>
  ''' <returns></returns>
  Public Shared Function GetArea(feature As Esprit.IDraftConicFeature) As Double

    ' An open feature and a COM failure both yield 0, so a caller cannot tell either of them from
    ' a genuinely zero area. Only COMException is caught; other exceptions propagate. The chain
    ' and ruled overloads below follow the same rule.
    Try
      Return If(feature.IsClosed, feature.Area, 0)
    Catch ex As System.Runtime.InteropServices.COMException
      Return 0
    End Try

  End Function

  ''' <summary>
  ''' Wrap IsClosed check around area value from feature chain.
  ''' </summary>
  ''' <param name="feature"></param>
  ''' <returns></returns>
  Public Shared Function GetArea(feature As Esprit.IFeatureChain) As Double

    Try
      Return If(feature.IsClosed, feature.Area, 0)
    Catch ex As System.Runtime.InteropServices.COMException
      Return 0
    End Try

  End Function

  ''' <summary>
  ''' Wrap IsClosed check around area value from ruled feature.
  ''' </summary>
  ''' <param name="feature"></param>
  ''' <returns></returns>
  Public Shared Function GetArea(feature As Esprit.IRuledFeature) As Double

    Try
      Return If(feature.IsClosed, feature.Area, 0)
    Catch ex As System.Runtime.InteropServices.COMException
      Return 0
    End Try

  End Function

#End Region

#Region "GetExtremityPoints"

  ''' <summary>
  ''' Supports chain, draft conic, ruled, ptops. ect.
  ''' </summary>
  Public Shared Function GetExtremityPoints(feature As Esprit.IFeature) As Esprit.Point()

    ' Each supported kind returns a two-element array, with the start extremity at index 0 and the
    ' finish at index 1. Each case casts to its concrete class before calling Extremity.
    Select Case feature.GraphicObjectType
      Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
        With DirectCast(feature, Esprit.FeatureChain)
          Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPESTART), _
                                    .Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPEFINISH)}
        End With
      Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
        With DirectCast(feature, Esprit.DraftConicFeature)
          Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPESTART), _
                                    .Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPEFINISH)}
        End With
      Case EspritConstants.espGraphicObjectType.espFEATURERULED
        With DirectCast(feature, Esprit.RuledFeature)
          Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPESTART), _
                                    .Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPEFINISH)}
        End With
      Case EspritConstants.espGraphicObjectType.espFEATURETURNING
        With DirectCast(feature, Esprit.TurningFeatureChain)
          Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPESTART), _
                                    .Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPEFINISH)}
        End With
      Case EspritConstants.espGraphicObjectType.espFEATUREPTOP
        With DirectCast(feature, Esprit.FeaturePtop)
          Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPESTART), _
                                    .Extremity(EspritConstants.espExtremityType.espEXTREMITYTYPEFINISH)}
        End With
      ' Feature sets, free-form features, holes features and any other kind end here and raise
      ' ArgumentOutOfRangeException naming the runtime type.
      Case Else
        Throw New ArgumentOutOfRangeException("feature", TypeName(feature) & " not supported.")
    End Select

  End Function

#End Region

#Region "GetFeatureNameNumbered"

  ''' <summary>
  ''' Loop through app.ActiveDocument.FeatureChain for highest numbered baseName.
  ''' The highest number found after baseName (e.g. "f") is incremented and returned.
  ''' </summary>
  ''' <param name="baseName">"f"</param>
  ''' <param name="ignoreCase">string.Equals ignoreCase</param>
  ''' <returns>Unique name that doesn't exist in the collection.</returns>
  Public Shared Function GetFeatureNameNumbered(baseName As String, _
          Optional ignoreCase As Boolean = False) As String

    ' The result is baseName followed by one more than the highest number found after baseName in
    ' existing chain names.
    Dim featureNameLength As Integer = baseName.Length
    Dim highestNumberInNames As Integer = 0
    Dim comparison As StringComparison = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)

    ' Example: with baseName "f" and chains named f1, f3, F7 and fx, an ordinal comparison gives
    ' "f4", and ignoreCase gives "f8". A chain named exactly baseName has an empty suffix, which
    ' IsNumeric rejects.
    For Each fc As Esprit.FeatureChain In EspritManager.Document.FeatureChains
      ' The length guard keeps Substring from throwing on names shorter than baseName.
      If fc.Name.Length >= featureNameLength AndAlso String.Equals(baseName, fc.Name.Substring(0, featureNameLength), comparison) Then
        Dim numberString As String = fc.Name.Substring(featureNameLength)
        ' IsNumeric also accepts forms such as "2.6", which CInt rounds to 3. Digit strings
        ' beyond Int32 range, or with no next Int32, are skipped.
        If IsNumeric(numberString) Then
          Dim roundedNumber As Double = Math.Round(CDbl(numberString))
          If roundedNumber >= Integer.MinValue AndAlso roundedNumber < Integer.MaxValue Then
            Dim theNumber As Integer = CInt(roundedNumber)
            ' Suffixes such as "-2" or "0" are numeric but never beat the starting value 0, so
            ' they do not lower the result.
            If theNumber > highestNumberInNames Then
              highestNumberInNames = theNumber
            End If
          End If
        End If
      End If
    Next fc

    ' With no numbered match the result is baseName followed by "1". Only feature chains are
    ' scanned, so the returned name may still be in use on another feature kind.
    Return baseName & CStr(highestNumberInNames + 1)

  End Function

#End Region

#Region "GetFeaturePlane"

  ''' <summary>
  ''' Returns the Plane of <paramref name="feature"/> from known early bound, else assigns using CallByName.
  ''' </summary>
  ''' <param name="feature"><see cref="Esprit.IFeature"/></param>
  ''' <returns><see cref="Esprit.Plane"/></returns>
  Public Shared Function GetFeaturePlane(feature As Esprit.IFeature) As Esprit.Plane

    ' Known feature kinds are read through their early-bound class. Any other kind is read
    ' late-bound by member name.
    Select Case feature.GraphicObjectType
      Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
        Return DirectCast(feature, Esprit.DraftConicFeature).Plane
      Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
        Return DirectCast(feature, Esprit.FeatureChain).Plane
      Case EspritConstants.espGraphicObjectType.espFEATUREPTOP
        Return DirectCast(feature, Esprit.FeaturePtop).Plane
      Case EspritConstants.espGraphicObjectType.espFEATURESET
        Return DirectCast(feature, Esprit.FeatureSet).Plane
      Case EspritConstants.espGraphicObjectType.espFEATUREFREEFORM
        Return DirectCast(feature, Esprit.FreeFormFeature).Plane
      Case EspritConstants.espGraphicObjectType.espFEATURERULED
        Return DirectCast(feature, Esprit.RuledFeature).Plane
      Case Else
        ' CallByName throws if the object has no readable Plane member, and that exception is not
        ' caught here, unlike in SetFeaturePlane. TryCast turns a returned value that is not a
        ' Plane into Nothing.
        Return TryCast(CallByName(feature, "Plane", CallType.Get), Esprit.Plane)
    End Select

  End Function

#End Region

#Region "GetFeatureWorkCoordinate"

  ''' <summary>
  ''' Returns the WorkCoordinate of <paramref name="feature"/> from known early bound, else assigns using CallByName.
  ''' </summary>
  ''' <param name="feature"><see cref="Esprit.IFeature"/></param>
  ''' <returns><see cref="Esprit.WorkCoordinate"/></returns>
  Public Shared Function GetFeatureWorkCoordinate(feature As Esprit.IFeature) As Esprit.WorkCoordinate

    ' Mirrors GetFeaturePlane for WorkCoordinate, including the late-bound fallback whose failure
    ' propagates to the caller.
    Select Case feature.GraphicObjectType
      Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
        Return DirectCast(feature, Esprit.DraftConicFeature).WorkCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
        Return DirectCast(feature, Esprit.FeatureChain).WorkCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATUREPTOP
        Return DirectCast(feature, Esprit.FeaturePtop).WorkCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATURESET
        Return DirectCast(feature, Esprit.FeatureSet).WorkCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATUREFREEFORM
        Return DirectCast(feature, Esprit.FreeFormFeature).WorkCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATURERULED
        Return DirectCast(feature, Esprit.RuledFeature).WorkCoordinate
      Case Else
        Return TryCast(CallByName(feature, "WorkCoordinate", CallType.Get), Esprit.WorkCoordinate)
    End Select

  End Function

#End Region

#Region "GetLength"

  ''' <summary>
  ''' Wrap in check for GetLength
  ''' </summary>
  ''' <param name="feature"></param>    
  Public Shared Function GetLength(feature As Esprit.IFeature) As Double
    ' Every failure returns 0.0, from a feature whose COM object is not a ComFeature to an error
    ' inside FeatureUtility.Length, so a zero length may mean the measurement failed.
    Try
      Dim theFeature As EspritFeatures.ComFeature = CComFeature(feature)
      Return FeatureUtility.Length(theFeature)
    Catch ex As Exception
      ' get length fails!
      Return 0.0
    End Try

  End Function

#End Region

#Region "GetNearestPointAlong"

  ''' <summary>
  ''' Get the closest point along with its element index.
  ''' </summary>    
  Public Shared Function GetNearestPointAlong(featurePtop As Esprit.IFeaturePtop, referencePoint As EspritGeometryBase.IComPoint, _
          Optional ByRef returnElementIndex As Integer = 0) As EspritGeometryBase.IComPoint

    ' Linear scan for the point closest to referencePoint, seeded with item 1, so the ptop must
    ' hold at least one point. Only a strictly smaller distance replaces the best, so ties keep
    ' the earlier index. Example: points at distances 5, 3, 3 and 4 give index 2.
    Dim theFeaturePtop As Esprit.IFeaturePtop = featurePtop
    returnElementIndex = 1
    Dim bestResult As EspritGeometryBase.IComPoint = DirectCast(theFeaturePtop.Item(1), EspritGeometryBase.IComPoint)
    Dim bestDistance As Double = ComGeometryUtilities.Distance2Points(referencePoint, bestResult)
    For i As Integer = 2 To theFeaturePtop.Count
      Dim currentPoint As EspritGeometryBase.IComPoint = DirectCast(theFeaturePtop.Item(i), EspritGeometryBase.IComPoint)
      Dim currentDistance As Double = ComGeometryUtilities.Distance2Points(currentPoint, referencePoint)
      If currentDistance < bestDistance Then
        returnElementIndex = i
        ' A new best within system tolerance counts as an exact hit and ends the scan;
        ' returnElementIndex was already set to it just above. Item 1 is never tested this way, so
        ' a hit on the first point still leads to the full scan.
        If EspritAnnex.SystemToleranceProvider.WithinTolerance(currentDistance) Then
          'return early
          Return currentPoint
        Else
          bestDistance = currentDistance
          bestResult = currentPoint
        End If
      End If
    Next

    Return bestResult

  End Function

#End Region

#Region "GetFeatureType methods"

  ''' <summary>
  ''' Application.Cookbook Feature Set slide
  ''' </summary>
  ''' <param name="feature">Feature to get the feature type of.</param>
  ''' <param name="returnFeatureType">Resulting FeatureType</param>
  Public Shared Function HasValidFeatureType(feature As Esprit.IFeature, _
          ByRef returnFeatureType As EspritConstants.espFeatureType) As Boolean

    Return False

  End Function

#End Region

#Region "IndexOfFirstFeatureSegment"

  ''' <summary>
  ''' Returns the 1-based index of the first straight segment and hands that segment back by
  ''' reference. With no segment, the function reaches its end without a Return and Visual Basic
  ''' returns 0; the LinearFeatureLimits methods test for a positive index.
  ''' </summary>
  Public Shared Function IndexOfFirstFeatureSegment(featureChain As Esprit.FeatureChain, _
          Optional ByRef returnFirstSegment As Esprit.Segment = Nothing) As Integer

    With featureChain
      For index As Integer = 1 To .Count
        Dim graphicObject As Esprit.IGraphicObject = .Item(index)
        If graphicObject.GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
          returnFirstSegment = DirectCast(graphicObject, Esprit.Segment)
          Return index
        End If
      Next
    End With
    returnFirstSegment = Nothing

  End Function

#End Region

#Region "IsCircular"

  ''' <summary>
  ''' Tests whether every element is an arc with the first arc's radius, center and normal within
  ''' the default system tolerance. On success it builds a Circle from the first arc's center and
  ''' radius, oriented by SetCircleVectors. A chain of one arc passes with no comparison.
  ''' </summary>
  Public Shared Function IsCircular(featureChain As Esprit.FeatureChain, _
          Optional ByRef returnCircleRepresentation As Esprit.Circle = Nothing) As Boolean

    ' A Nothing or empty chain returns False before Item(1) is read, and
    ' returnCircleRepresentation is left untouched.
    If featureChain Is Nothing OrElse featureChain.Count = 0 Then Return False

    With featureChain
      Dim firstArc As Esprit.Arc = TryCast(.Item(1), Esprit.Arc)
      ' Any element that is not an arc, first or later, returns False at once, and the output
      ' circle stays as the caller passed it.
      If firstArc Is Nothing Then Return False

      If .Count > 1 Then
        Dim firstCenter As EspritGeometry.ComPoint = ComGeometryUtilities.CComPoint(firstArc.CenterPoint)
        Dim firstNormal As EspritGeometry.ComVector = ComGeometryUtilities.GetNormal(firstArc)
        For index As Integer = 2 To .Count
          Dim currentArc As Esprit.Arc = TryCast(.Item(index), Esprit.Arc)
          If currentArc Is Nothing Then Return False
          ' All three comparisons use the same default system tolerance, and the first mismatch
          ' ends the test.
          If Not EspritAnnex.SystemToleranceProvider.EqualWithinTolerance(firstArc.Radius, currentArc.Radius) Then Return False
          Dim currentCenter As EspritGeometry.ComPoint = ComGeometryUtilities.CComPoint(currentArc.CenterPoint)
          If Not firstCenter.IsSameTolerance(currentCenter, EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value) Then Return False
          Dim currentNormal As EspritGeometryBase.IComVector = ComGeometryUtilities.GetNormal(currentArc)
          If Not firstNormal.IsSameTolerance(currentNormal, EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value) Then Return False
        Next
      End If

      With firstArc
        ' The circle is obtained from the chain's own document, so it belongs to the same document
        ' as the chain.
        returnCircleRepresentation = featureChain.Document.GetCircle(.CenterPoint, .Radius)
      End With
      GeometryUtilities.SetCircleVectors(returnCircleRepresentation, firstArc)
      Return True
    End With

  End Function

#End Region

#Region "IsPointOn overloads"

  ''' <summary>
  ''' Walks the chain's COM elements and reports the first bounded element the point lies on, using
  ''' the default system tolerance for both tolerance arguments. Elements whose ElementObject is not
  ''' ComGeoBounded are skipped.
  ''' </summary>
  Public Shared Function IsPointOn(featureChain As Esprit.FeatureChain, point As EspritGeometryBase.IComPoint, _
          Optional ByRef returnIndex As Integer = 0) As Boolean

    With DirectCast(featureChain.ComGraphicObject, EspritFeatures.ComFeature)
      For returnIndex = 1 To .Count
        Dim bounded As EspritGeometryBase.ComGeoBounded = TryCast(.Item(returnIndex).ElementObject, EspritGeometryBase.ComGeoBounded)
        If bounded IsNot Nothing Then
          If bounded.IsPointOn(point, _
                               EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value, _
                               EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            Return True
          End If
        End If
      Next
    End With
    ' On no match the index is reset to 0, and the function falls through to its default False.
    returnIndex = 0

  End Function

  Public Shared Function IsPointOn(featureChain As Esprit.FeatureChain, point As Esprit.Point, _
          Optional ByRef returnIndex As Integer = 0) As Boolean

    ' DirectCast requires the Esprit.Point to implement IComPoint at run time; otherwise
    ' InvalidCastException is thrown before any element is tested.
    Return IsPointOn(featureChain, DirectCast(point, EspritGeometryBase.IComPoint), returnIndex)

  End Function

#End Region

#Region "IsSameFeature"

  ''' <summary>
  ''' Identity is Key plus GraphicObjectType: two distinct objects of one type with equal keys count
  ''' as the same, while equal keys on different types do not. RemoveFromFeatureSet calls this test,
  ''' and FeatureSetContains applies the same rule inline.
  ''' </summary>
  Public Shared Function IsSameFeature(feature1 As Esprit.IFeature, feature2 As Esprit.IFeature) As Boolean

    With feature1
      Return .Key = feature2.Key AndAlso .GraphicObjectType = feature2.GraphicObjectType
    End With

  End Function

#End Region

#Region "IsSingleArc"

  ''' <summary>
  ''' The result is True only when the chain has exactly one element and that element is an arc. For
  ''' any other count, returnSingleArc is left unchanged and the function falls through to False.
  ''' For a single element that is not an arc, returnSingleArc is set to Nothing.
  ''' </summary>
  Public Shared Function IsSingleArc(featureChain As Esprit.FeatureChain, ByRef returnSingleArc As Esprit.Arc) As Boolean

    With featureChain
      If .Count = 1 Then
        returnSingleArc = TryCast(.Item(1), Esprit.Arc)
        Return returnSingleArc IsNot Nothing
      End If
    End With

  End Function

#End Region

#Region "LinearFeatureLimits"

  ''' <summary>
  ''' Returns {minimum, maximum} X over the start and end points of the chain's straight segments
  ''' only; arcs and other elements do not widen the range. Example: segments from X 2 to 5 and from
  ''' 8 to 1 give {1, 8}. A chain with no segment returns {0, 0}.
  ''' </summary>
  Public Shared Function LinearFeatureLimitsX(featureChain As Esprit.FeatureChain) As Double()

    Dim result(1) As Double
    Dim theSegment As Esprit.Segment = Nothing
    ' The first segment seeds both bounds, so they start from real coordinates rather than the
    ' array's zero defaults; the loop then resumes after it.
    Dim firstIndex As Integer = IndexOfFirstFeatureSegment(featureChain, theSegment)
    If firstIndex > 0 Then
      With theSegment
        result(0) = Math.Min(.XStart, .XEnd)
        result(1) = Math.Max(.XStart, .XEnd)
      End With
      With featureChain
        ' Elements that are not segments are skipped by the type test. Each segment can only widen
        ' the bounds, since Min and Max run over the current bound and both of its ends.
        For index As Integer = firstIndex + 1 To .Count
          If .Item(index).GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
            theSegment = DirectCast(.Item(index), Esprit.Segment)
            With theSegment
              result(0) = (New Double() {result(0), .XStart, .XEnd}).Min()
              result(1) = (New Double() {result(1), .XStart, .XEnd}).Max()
            End With
          End If
        Next
      End With
    End If

    Return result

  End Function

  ''' <summary>
  ''' Uses the same scheme as LinearFeatureLimitsX, applied to Y coordinates.
  ''' </summary>
  Public Shared Function LinearFeatureLimitsY(featureChain As Esprit.FeatureChain) As Double()

    Dim result(1) As Double
    Dim theSegment As Esprit.Segment = Nothing
    Dim firstIndex As Integer = IndexOfFirstFeatureSegment(featureChain, theSegment)
    If firstIndex > 0 Then
      With theSegment
        result(0) = Math.Min(.YStart, .YEnd)
        result(1) = Math.Max(.YStart, .YEnd)
      End With
      With featureChain
        For index As Integer = firstIndex + 1 To .Count
          If .Item(index).GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
            theSegment = DirectCast(.Item(index), Esprit.Segment)
            With theSegment
              result(0) = (New Double() {result(0), .YStart, .YEnd}).Min()
              result(1) = (New Double() {result(1), .YStart, .YEnd}).Max()
            End With
          End If
        Next
      End With
    End If

    Return result

  End Function

  ''' <summary>
  ''' Uses the same scheme as LinearFeatureLimitsX, applied to Z coordinates.
  ''' </summary>
  Public Shared Function LinearFeatureLimitsZ(featureChain As Esprit.FeatureChain) As Double()

    Dim result(1) As Double
    Dim theSegment As Esprit.Segment = Nothing
    Dim firstIndex As Integer = IndexOfFirstFeatureSegment(featureChain, theSegment)
    If firstIndex > 0 Then
      With theSegment
        result(0) = Math.Min(.ZStart, .ZEnd)
        result(1) = Math.Max(.ZStart, .ZEnd)
      End With
      With featureChain
        For index As Integer = firstIndex + 1 To .Count
          If .Item(index).GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
            theSegment = DirectCast(.Item(index), Esprit.Segment)
            With theSegment
              result(0) = (New Double() {result(0), .ZStart, .ZEnd}).Min()
              result(1) = (New Double() {result(1), .ZStart, .ZEnd}).Max()
            End With
          End If
        Next
      End With
    End If

    Return result

  End Function

#End Region

#Region "MoveFeatureToPointInPlane"

  ''' <summary>
  ''' Works on the selection set from SelectionSetUtilities in four steps: add the feature, align it
  ''' to the plane, translate it by the point's coordinates, then optionally rotate it about the
  ''' plane normal through that point. The rotation comes after the translation, so its axis passes
  ''' through the target point. The set is then removed from the document by name.
  ''' </summary>
  Public Shared Sub MoveFeatureToPointInPlane(feature As Esprit.IFeature, point As Esprit.Point, plane As Esprit.Plane, _
                                              Optional rotateByAngle As Double = 0)

    With SelectionSetUtilities.GetSelectionSet
      .Add(feature)
      .AlignPlane(plane, CType(1, EspritConstants.espAlignPlaneMode))
      .Translate(point.X, point.Y, point.Z)
      ' A zero angle skips the Rotate call entirely.
      If rotateByAngle <> 0 Then
        .Rotate(GeometryUtilities.NormalToPlaneThroughPoint(plane, point), rotateByAngle, 0)
      End If
      .Document.SelectionSets.Remove(.Name)
    End With

  End Sub

#End Region

#Region "ProjectNormal"

  ''' <summary>
  ''' With AddCopiesToSelectionSet on, the projection adds copies to the set, and item 2, the first
  ''' item after the chain added here, is taken as the projected copy. No second item, or one that
  ''' is not a FeatureChain, leaves the output Nothing and returns False. The selection set is
  ''' removed from the document in both cases.
  ''' </summary>
  Public Shared Function ProjectNormal(featureChain As Esprit.FeatureChain, ontoPlane As Esprit.Plane, _
                                       ByRef returnProjectedFeature As Esprit.FeatureChain) As Boolean

    returnProjectedFeature = Nothing
    With SelectionSetUtilities.GetSelectionSet
      .Add(featureChain)
      .AddCopiesToSelectionSet = True
      .ProjectNormal(ontoPlane, True)
      If .Count > 1 Then
        returnProjectedFeature = TryCast(.Item(2), Esprit.FeatureChain)
      End If
      .Document.SelectionSets.Remove(.Name)
    End With

    Return returnProjectedFeature IsNot Nothing

  End Function

#End Region

#Region "Remove"

  Public Shared Sub RemoveFeatureChains(featureChains As IEnumerable(Of Esprit.FeatureChain))

    ' Both Remove methods forward to GraphicObjectUtilities.RemoveGraphicObjects; the ptop
    ' overload takes an array rather than any sequence.
    EspritAnnex.GraphicObjectUtilities.RemoveGraphicObjects(featureChains)

  End Sub

  Public Shared Sub RemoveFeaturePtops(featurePtops As Esprit.FeaturePtop())

    EspritAnnex.GraphicObjectUtilities.RemoveGraphicObjects(featurePtops)

  End Sub

#End Region

#Region "Remove Range"

  ''' <summary>
  ''' Removes the feature <paramref name="featureToRemove"/> from the <paramref name="featureSet"/>.
  ''' </summary>
  ''' <param name="featureSet">Feature set where the feature will be found and removed.</param>
  ''' <param name="featureToRemove">Feature to be removed from the feature set.</param>
  Public Shared Sub RemoveFromFeatureSet(featureSet As Esprit.FeatureSet, _
                                         featureToRemove As Esprit.IFeature)
    ' Scans from the last item back and removes only the first match it meets, so a feature listed
    ' more than once loses only its highest-indexed entry. Items that are not IFeature are
    ' skipped, and matching uses IsSameFeature, that is Key and type.
    With featureSet
      For i As Integer = .Count To 1 Step -1
        Dim f As Esprit.IFeature = TryCast(.Item(i), Esprit.IFeature)
        If f IsNot Nothing AndAlso IsSameFeature(f, featureToRemove) Then
          .Remove(i)
          Exit Sub
        End If
      Next
    End With

  End Sub

  ''' <summary>
  ''' Removes the <paramref name="featuresToRemove"/> from the <paramref name="featureSet"/>.
  ''' </summary>
  ''' <param name="featureSet">Feature set from which the features will be removed.</param>
  ''' <param name="featuresToRemove">Features to be removed.</param>
  Public Shared Sub RemoveRange(featureSet As Esprit.FeatureSet, featuresToRemove As IEnumerable(Of Esprit.IFeature))

    ' Walks the set from the end, so each Remove leaves the indexes still to be visited unchanged.
    ' Membership uses featuresToRemove.Contains with its default equality, not the Key and type
    ' test of IsSameFeature, so a different wrapper for the same feature may not match.
    ' featuresToRemove is searched once per item, so a lazy query is re-run each time.
    With featureSet
      Dim counterAtCall As Integer = .Count
      Dim countToRemove As Integer = featuresToRemove.Count
      For i As Integer = .Count To 1 Step -1
        Dim currentFeature As Esprit.IFeature = TryCast(.Item(i), Esprit.IFeature)
        If currentFeature IsNot Nothing AndAlso featuresToRemove.Contains(currentFeature) Then
          .Remove(i)
          If .Count - counterAtCall = countToRemove Then Exit For
        End If
      Next
    End With

  End Sub

#End Region

#Region "RestartPtop"

  ''' <summary>
  ''' Replaces every point of the ptop with the single new point. The new point is inserted at index
  ''' 1, then the others are removed from the end down to index 2. Removing from the end keeps the
  ''' remaining indexes valid while the ptop shrinks. The feature object itself is kept.
  ''' </summary>
  Public Shared Sub RestartPtop(ptop As Esprit.FeaturePtop, newStartPoint As EspritGeometryBase.IComPoint)

    ptop.Insert(1, ComConversionUtilities.ConvertToVirtualPoint(newStartPoint))
    For j As Integer = ptop.Count To 2 Step -1
      ptop.Remove(j)
    Next

  End Sub

#End Region

#Region "ReverseHoleDirection"

  ''' <summary>
  ''' Obsolete as of Esprit 19.1 esp_sp5_S1.
  ''' Submitted sample issues.zip:Issue13687-Ptop directions:PtopReverse.vbs:DoMirror()
  ''' </summary>
  ''' <param name="featurePtop"></param>
  ''' <param name="createCopy"></param>
  ''' <returns></returns>
  Public Shared Function ReverseHoleDirection(ByRef featurePtop As Esprit.FeaturePtop, Optional createCopy As Boolean = False) As Esprit.FeaturePtop

    ' A Nothing ptop throws before the selection set is touched.
    If featurePtop Is Nothing Then Throw New ArgumentNullException("featurePtop")

    ' Example: with the first point at local Z 10 in its plane and Depth 4, translateValues are
    ' -10 and 10 - 4 = 6. The point moves to 0, stays there through the mirror, and ends at 6, one
    ' Depth away from where it started.
    Dim translateValues(1) As Double
    Dim thePlane As Esprit.Plane
    Dim firstPoint As Esprit.Point
    Dim theSet As Esprit.SelectionSet
    With featurePtop
      thePlane = .Plane
      firstPoint = DirectCast(.Item(1), Esprit.Point)
      ' translate to plane and back
      translateValues(0) = -PlaneUtilities.LocalZ(firstPoint, .Plane)
      translateValues(1) = -translateValues(0) - .Depth
    End With

    theSet = SelectionSetUtilities.GetSelectionSet
    With theSet
      ' The shared set is emptied first, so only this ptop is translated and mirrored.
      .RemoveAll()
      ' With createCopy the transforms act on a copy added to the set and the original stays where
      ' it is. Without it, the ptop itself is moved.
      .AddCopiesToSelectionSet = createCopy
      .Add(featurePtop)
      With thePlane
        ' Both moves run along the direction (Wx, Wy, Wz) of the feature's plane, scaled by the
        ' computed distances.
        theSet.Translate(.Wx * translateValues(0), .Wy * translateValues(0), .Wz * translateValues(0), 0)
        theSet.Mirror(thePlane, False, False)
        If createCopy Then
          theSet.Translate(.Wx * translateValues(1), .Wy * translateValues(1), .Wz * translateValues(1), 1)
          ' The copy is expected as item 2. If the set does not hold exactly two items, or item 2
          ' is not a ptop, the original ptop is returned.
          Dim result As Esprit.FeaturePtop = If(theSet.Count = 2, TryCast(theSet.Item(2), Esprit.FeaturePtop), Nothing)
          Return If(result, featurePtop)
        Else
          theSet.Translate(.Wx * translateValues(1), .Wy * translateValues(1), .Wz * translateValues(1), 0)
          Return featurePtop
        End If
      End With
    End With

  End Function

#End Region

#Region "SetFeaturePlane"    

  ''' <summary>
  ''' Known kinds get the plane through their early-bound class; other kinds get it late-bound by
  ''' name. A late-bound failure is swallowed, so an unsupported kind comes back unchanged with no
  ''' error. The same feature is returned for chaining.
  ''' </summary>
  Public Shared Function SetFeaturePlane(feature As Esprit.IFeature, plane As Esprit.Plane) As Esprit.IFeature
    Select Case feature.GraphicObjectType
      Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
        DirectCast(feature, Esprit.DraftConicFeature).Plane = plane
      Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
        DirectCast(feature, Esprit.FeatureChain).Plane = plane
      Case EspritConstants.espGraphicObjectType.espFEATUREPTOP
        DirectCast(feature, Esprit.FeaturePtop).Plane = plane
      Case EspritConstants.espGraphicObjectType.espFEATURESET
        DirectCast(feature, Esprit.FeatureSet).Plane = plane
      Case EspritConstants.espGraphicObjectType.espFEATUREFREEFORM
        DirectCast(feature, Esprit.FreeFormFeature).Plane = plane
      Case EspritConstants.espGraphicObjectType.espFEATURERULED
        DirectCast(feature, Esprit.RuledFeature).Plane = plane
      Case Else
        Try
          CallByName(feature, "Plane", CallType.Set, plane)
        Catch ex As Exception
        End Try
    End Select
    Return feature
  End Function

#End Region

#Region "SetWorkCoordinate"

  ''' <summary>
  ''' Uses the same dispatch as SetFeaturePlane, applied to WorkCoordinate, with the same silent
  ''' late-bound fallback.
  ''' </summary>
  Public Shared Function SetFeatureWorkCoordinate(feature As Esprit.IFeature, workCoordinate As Esprit.WorkCoordinate) As Esprit.IFeature
    Select Case feature.GraphicObjectType
      Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
        DirectCast(feature, Esprit.DraftConicFeature).WorkCoordinate = workCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
        DirectCast(feature, Esprit.FeatureChain).WorkCoordinate = workCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATUREPTOP
        DirectCast(feature, Esprit.FeaturePtop).WorkCoordinate = workCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATURESET
        DirectCast(feature, Esprit.FeatureSet).WorkCoordinate = workCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATUREFREEFORM
        DirectCast(feature, Esprit.FreeFormFeature).WorkCoordinate = workCoordinate
      Case EspritConstants.espGraphicObjectType.espFEATURERULED
        DirectCast(feature, Esprit.RuledFeature).WorkCoordinate = workCoordinate
      Case Else
        Try
          CallByName(feature, "WorkCoordinate", CallType.Set, workCoordinate)
        Catch ex As Exception
        End Try
    End Select
    Return feature
  End Function

#End Region

#Region "SetFeaturePart"

  ''' <summary>
  ''' Unlike the plane and work-coordinate setters, this one also sets holes features through their
  ''' early-bound class.
  ''' </summary>
  Public Shared Function SetFeaturePart(feature As Esprit.IFeature, part As Esprit.Part) As Esprit.IFeature
    Select Case feature.GraphicObjectType
      Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
        DirectCast(feature, Esprit.DraftConicFeature).Part = part
      Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
        DirectCast(feature, Esprit.FeatureChain).Part = part
      Case EspritConstants.espGraphicObjectType.espFEATUREPTOP
        DirectCast(feature, Esprit.FeaturePtop).Part = part
      Case EspritConstants.espGraphicObjectType.espFEATURESET
        DirectCast(feature, Esprit.FeatureSet).Part = part
      Case EspritConstants.espGraphicObjectType.espFEATUREFREEFORM
        DirectCast(feature, Esprit.FreeFormFeature).Part = part
      Case EspritConstants.espGraphicObjectType.espFEATUREHOLES
        DirectCast(feature, Esprit.HolesFeature).Part = part
      Case EspritConstants.espGraphicObjectType.espFEATURERULED
        DirectCast(feature, Esprit.RuledFeature).Part = part
      ' Turning features match this empty case, so they are left unchanged and never reach the
      ' late-bound fallback below.
      Case EspritConstants.espGraphicObjectType.espFEATURETURNING
      Case Else
        Try
          CallByName(feature, "Part", CallType.Set, part)
        Catch ex As Exception
        End Try
    End Select
    Return feature
  End Function

#End Region

#Region "Smash"    

  ''' <summary>
  ''' Get the constituent ComGeoBounded objects separated by marker.
  ''' </summary>
  ''' <param name="comFeature">Comfeature to disassemble.</param>        
  Public Shared Function Smash(comFeature As EspritFeatures.ComFeature) As Dictionary(Of EspritFeatures.geoFeatureMarker, List(Of EspritGeometryBase.ComGeoBounded))

    ' Splits a COM feature into lists of bounded geometry, one per start or closing marker. The
    ' loop runs from the last element to the first, collecting geometry until a marker is met.
    ' That list, holding the elements that follow the marker in reverse order, is then stored
    ' under the marker. Example: elements M1,a,b,M2,c give M2: [c] and M1: [b, a].
    Dim returnGeo As New Dictionary(Of EspritFeatures.geoFeatureMarker, List(Of EspritGeometryBase.ComGeoBounded))
    Dim workingList As New List(Of EspritGeometryBase.ComGeoBounded)

    For index As Integer = comFeature.Count To 1 Step -1
      Dim comElement As EspritFeatures.ComFeatureElement = comFeature.Item(index)
      Dim bounded As EspritGeometryBase.ComGeoBounded = TryCast(comElement.ElementObject, EspritGeometryBase.ComGeoBounded)
      If bounded IsNot Nothing Then
        workingList.Add(bounded)
      Else
        Dim currentMarker As EspritFeatures.geoFeatureMarker = comElement.Marker
        ' Only the contour-start, ruled-start and closing-contour markers close a group. Other
        ' marker elements are passed over, and the current list keeps growing. Dictionary.Add
        ' throws ArgumentException if the same marker value appears twice.
        If currentMarker = EspritFeatures.geoFeatureMarker.geoFEATUREMARKERCONTOURSTART _
            OrElse currentMarker = EspritFeatures.geoFeatureMarker.geoFEATUREMARKERRULEDSTART _
            OrElse currentMarker = EspritFeatures.geoFeatureMarker.geoFEATUREMARKERCLOSINGCONTOUR Then
          'add workingset
          returnGeo.Add(comElement.Marker, workingList)
          'start a new workingList
          workingList = New List(Of EspritGeometryBase.ComGeoBounded)
        End If
      End If
    Next

    ' Geometry that comes before the first of these markers is still in workingList at this point
    ' and is not returned.
    Return returnGeo

  End Function

  ''' <summary>
  ''' Draft conic features and chains are first turned into a ruled COM feature, a chain going
  ''' through ToDraftConic, while ruled features are smashed directly. Any other kind, or a feature
  ''' without a ComFeature, falls through to the default False and leaves returnGeo unchanged.
  ''' </summary>
  Public Shared Function TrySmash(feature As Esprit.IFeature, ByRef returnGeo As Dictionary(Of EspritFeatures.geoFeatureMarker, List(Of EspritGeometryBase.ComGeoBounded))) As Boolean

    Dim comFeature As EspritFeatures.ComFeature = TryCast(feature.ComGraphicObject, EspritFeatures.ComFeature)

    If comFeature IsNot Nothing Then
      Select Case feature.GraphicObjectType
        Case EspritConstants.espGraphicObjectType.espFEATUREDRAFTCONIC
          ' A CreateRuledFeature result of Nothing also ends in False.
          Dim tempComFeature As EspritFeatures.ComFeature = DirectCast(comFeature, EspritFeatures.IComDraftConicFeature).CreateRuledFeature
          If tempComFeature IsNot Nothing Then
            returnGeo = Smash(tempComFeature)
            Return True
          End If
        Case EspritConstants.espGraphicObjectType.espFEATURECHAIN
          Dim tempComFeature As EspritFeatures.ComFeature = ToDraftConic(DirectCast(feature, Esprit.FeatureChain)).CreateRuledFeature
          If tempComFeature IsNot Nothing Then
            returnGeo = Smash(tempComFeature)
            Return True
          End If
        Case EspritConstants.espGraphicObjectType.espFEATURERULED
          returnGeo = Smash(comFeature)
          Return True
      End Select
    End If

  End Function

#End Region

#Region "Split"

  ''' <summary>
  ''' Reports whether the split added elements by comparing Count before and after. Any exception
  ''' from the split is swallowed and shows up as False. ChangeStartPoint calls this and ignores the
  ''' result.
  ''' </summary>
  Public Shared Function Split(featureChain As Esprit.FeatureChain, splitPoint As Esprit.Point) As Boolean

    With featureChain
      Dim startCount As Integer = .Count
      Try
        ' This calls the chain's own Split method on the instance, not this shared function.
        featureChain.Split(splitPoint)
      Catch ex As Exception
      End Try
      Return .Count > startCount
    End With

  End Function

#End Region

#Region "SubFeatureChain"

  Public Shared Function SubFeatureChain(parentFeature As Esprit.FeatureChain, _
                                         startIndex As Integer, _
                                         endIndex As Integer) As Esprit.FeatureChain

    ' Builds a new chain from a range of the parent's elements, beginning at the start point of
    ' element startIndex. Indexes are 1-based and inclusive.
    With parentFeature
      Dim fchns As Esprit.FeatureChains = .Document.FeatureChains
      Dim theIndex As Integer
      Dim result As Esprit.FeatureChain
      Dim firstElement As Esprit.IGraphicObject = .Item(startIndex)
      ' When startIndex is less than endIndex, the range is copied forward: 2 and 4 give elements
      ' 2,3,4.
      If startIndex < endIndex Then
        result = fchns.Add(GeometryUtilities.GetStartPoint(firstElement))
        For theIndex = startIndex To endIndex
          result.Add(.Item(theIndex))
        Next
      ' On a closed chain, a start at or after the end wraps past the last element: with 6
      ' elements, 5 and 2 give 5,6,1,2.
      ElseIf .IsClosed Then
        result = fchns.Add(GeometryUtilities.GetStartPoint(firstElement))
        For theIndex = startIndex To .Count
          result.Add(.Item(theIndex))
        Next

        For theIndex = 1 To endIndex
          result.Add(.Item(theIndex))
        Next
      Else
        ' On an open chain, the range is copied from endIndex up to startIndex and then reversed:
        ' 4 and 2 give 4,3,2, running in the opposite direction to the parent.
        result = fchns.Add(GeometryUtilities.GetStartPoint(firstElement))
        For theIndex = endIndex To startIndex
          result.Add(.Item(theIndex))
        Next
        result.Reverse()
      End If

      'Application.Cookbook 5.18.4 5. Copy current vector defaults to the new chain. 
      If .Document.Application.Configuration.UseDefaultAttributes Then
        ' Display attributes come from the parent only when the configuration's
        ' UseDefaultAttributes flag is set. Otherwise the new chain keeps whatever it received
        ' when it was added.
        result.Color = parentFeature.Color
        result.Layer = parentFeature.Layer
        result.LineType = parentFeature.LineType
        result.LineWeight = parentFeature.LineWeight
      End If

      Return result
    End With

  End Function

#End Region

#Region "ToDraftConic"

  ''' <summary>
  ''' Builds a standalone COM draft conic feature from a chain. Cut side and material removal are
  ''' set on a new ComFeatureClass and its type is set to draft conic. Every element of the chain's
  ''' COM feature is then added in order, and depth and draft are copied last. The object is created
  ''' directly rather than through the document's collections. TrySmash uses it to reach
  ''' CreateRuledFeature.
  ''' </summary>
  Public Shared Function ToDraftConic(featureChain As Esprit.FeatureChain) As EspritFeatures.IComDraftConicFeature

    Dim theFeature As EspritFeatures.ComFeature = DirectCast(featureChain.ComGraphicObject, EspritFeatures.ComFeature)
    Dim returnFeature As New EspritFeatures.ComFeatureClass
    With returnFeature
      .CutSide = featureChain.CutSide
      .MaterialRemoval = featureChain.MaterialRemoval
      .FeatureType = EspritFeatures.geoFeatureType.geoFEATUREDRAFTCONIC
    End With

    Dim result As EspritFeatures.IComDraftConicFeature = DirectCast(returnFeature, EspritFeatures.IComDraftConicFeature)

    With result
      For i As Integer = 1 To theFeature.Count
        .Add(theFeature.Item(i))
      Next
      .Depth = featureChain.Depth
      .Draft = featureChain.Draft
    End With

    Return result

  End Function

#End Region

#Region "TryGetElement methods"

#Region ".TryGetElementAlong overloads"

  ''' <summary>
  ''' Component wrapped in check ensures non negative Length is passed to ElementAlong().
  ''' Adds ability to return by reference the element index and element index along.
  ''' </summary>
  ''' <param name="comFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnComFeatureElement"></param>
  ''' <param name="returnElementIndex"></param>
  Public Shared Function TryGetElementAlong(comFeature As EspritFeatures.ComFeature, _
                                            pointOn As EspritGeometryBase.IComPoint, _
                                            ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement, _
                                            Optional ByRef returnElementIndex As Integer = 0, _
                                            Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    ' Two steps: TryGetLengthAlong turns the point into a distance along the feature, then
    ' ElementAlong turns that distance into an element index and writes the offset within that
    ' element to returnLengthAlongElement. Either step failing returns False. If Item fails after
    ' ElementAlong succeeds, returnElementIndex already holds the new index although the result is
    ' False.
    Dim theLengthAlong As Double
    If Not TryGetLengthAlong(comFeature, pointOn, theLengthAlong) Then Return False

    Try
      returnElementIndex = FeatureUtility.ElementAlong(comFeature, theLengthAlong, returnLengthAlongElement)
      returnComFeatureElement = comFeature.Item(returnElementIndex)
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Gets the element along the <paramref name="draftConicFeature"/> at <paramref name="pointOn"/>
  ''' returned by reference as <paramref name="returnComFeatureElement"/>.
  ''' </summary>
  ''' <param name="draftConicFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnComFeatureElement"></param>
  ''' <param name="returnElementIndex"></param>
  Public Shared Function TryGetElementAlong(draftConicFeature As Esprit.IDraftConicFeature, _
                                            pointOn As EspritGeometryBase.IComPoint, _
                                            ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement, _
                                            Optional ByRef returnElementIndex As Integer = 0, _
                                            Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    ' The draft conic and chain overloads convert with CComFeature outside any Try, so a COM
    ' object that is not a ComFeature throws InvalidCastException instead of returning False.
    Return TryGetElementAlong(CComFeature(draftConicFeature), pointOn, _
                              returnComFeatureElement, _
                              returnElementIndex, _
                              returnLengthAlongElement)

  End Function

  ''' <summary>
  ''' Gets the element along the <paramref name="featureChain"/> at <paramref name="pointOn"/>
  ''' returned by reference as <paramref name="returnComFeatureElement"/>.
  ''' </summary>
  ''' <param name="featureChain"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnComFeatureElement"></param>
  ''' <param name="returnElementIndex"></param>
  ''' <param name="returnLengthAlongElement"></param>
  ''' <returns></returns>
  Public Shared Function TryGetElementAlong(featureChain As Esprit.IFeatureChain, _
                                            pointOn As EspritGeometryBase.IComPoint, _
                                            ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement, _
                                            Optional ByRef returnElementIndex As Integer = 0, _
                                            Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    Return TryGetElementAlong(CComFeature(featureChain), pointOn, _
                              returnComFeatureElement, _
                              returnElementIndex, _
                              returnLengthAlongElement)

  End Function

  ''' <summary>
  ''' Gets the element along the <paramref name="ruledFeature"/> at <paramref name="pointOn"/>
  ''' returned by reference as <paramref name="returnComFeatureElement"/>.
  ''' </summary>
  ''' <param name="ruledFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnComFeatureElement"></param>
  ''' <param name="returnElementIndex"></param>
  Public Shared Function TryGetElementAlong(ruledFeature As Esprit.IRuledFeature, _
                                            pointOn As EspritGeometryBase.IComPoint, _
                                            ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement, _
                                            Optional ByRef returnElementIndex As Integer = 0, _
                                            Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    ' Ruled features use the element-by-element search of TryGetElementObjectAlong instead of
    ' FeatureUtility's length lookup. Nothing is passed for the element object, which is
    ' discarded.
    Return TryGetElementObjectAlong(ruledFeature, pointOn, Nothing,
                                    returnElementIndex, returnLengthAlongElement,
                                    returnComFeatureElement)

  End Function

#End Region

#Region ".TryGetElementIndexAlong overloads"

  ''' <summary>
  ''' Component wrapped in check ensures non negative Length is passed to ElementAlong().
  ''' Adds ability to return by reference the element index.
  ''' </summary>
  ''' <param name="comFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnElementIndex"></param>    
  Public Shared Function TryGetElementIndexAlong(comFeature As EspritFeatures.ComFeature, _
                                                 pointOn As EspritGeometryBase.IComPoint, _
                                                 ByRef returnElementIndex As Integer, _
                                                 Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    ' Performs the same two-step lookup as TryGetElementAlong but stops at the index, without
    ' fetching the element.
    Dim theLengthAlong As Double
    If Not TryGetLengthAlong(comFeature, pointOn, theLengthAlong) Then Return False

    Try
      returnElementIndex = FeatureUtility.ElementAlong(comFeature, theLengthAlong, returnLengthAlongElement)
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Returns the element index of the element along the <paramref name="draftConicFeature"/> at <paramref name="pointOn"/>.
  ''' </summary>
  ''' <param name="draftConicFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnElementIndex"></param>
  ''' <param name="returnLengthAlongElement"></param>    
  Public Shared Function TryGetElementIndexAlong(draftConicFeature As Esprit.IDraftConicFeature, _
                                                 pointOn As EspritGeometryBase.IComPoint, _
                                                 ByRef returnElementIndex As Integer, _
                                                 Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    Return TryGetElementIndexAlong(CComFeature(draftConicFeature), pointOn, returnElementIndex, returnLengthAlongElement)

  End Function

  ''' <summary>
  ''' Returns the element index of the element along the <paramref name="featureChain"/> at <paramref name="pointOn"/>.
  ''' </summary>
  ''' <param name="featureChain"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnElementIndex"></param>
  ''' <param name="returnLengthAlongElement"></param>    
  Public Shared Function TryGetElementIndexAlong(featureChain As Esprit.IFeatureChain, _
                                                 pointOn As EspritGeometryBase.IComPoint, _
                                                 ByRef returnElementIndex As Integer, _
                                                 Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    Return TryGetElementIndexAlong(CComFeature(featureChain), pointOn, returnElementIndex, returnLengthAlongElement)

  End Function

  ''' <summary>
  ''' Returns the element index of the element along the <paramref name="ruledFeature"/> at <paramref name="pointOn"/>.
  ''' </summary>
  ''' <param name="ruledFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnElementIndex"></param>
  ''' <param name="returnLengthAlongElement"></param>    
  Public Shared Function TryGetElementIndexAlong(ruledFeature As Esprit.IRuledFeature, _
                                                 pointOn As EspritGeometryBase.IComPoint, _
                                                 ByRef returnElementIndex As Integer, _
                                                 Optional ByRef returnLengthAlongElement As Double = 0) As Boolean

    ' The ruled overload again uses the element search and discards both the element object and
    ' the ComFeatureElement.
    Return TryGetElementObjectAlong(ruledFeature, pointOn, Nothing,
                                    returnElementIndex, returnLengthAlongElement, Nothing)

  End Function

#End Region

#Region ".TryGetElementObjectAlong overloads"

  ''' <summary>
  ''' Returns the element object of the element along the <paramref name="comFeature"/> at <paramref name="pointOn"/>.
  ''' </summary>
  ''' <param name="comFeature"></param>
  ''' <param name="pointOn"></param>
  ''' <param name="returnElementObject"></param>
  ''' <param name="returnElementIndex"></param>
  ''' <param name="returnLengthAlongElement"></param>
  ''' <param name="returnComFeatureElement"></param>
  Public Shared Function TryGetElementObjectAlong(comFeature As EspritFeatures.ComFeature, _
                                                  pointOn As EspritGeometryBase.IComPoint, _
                                                  ByRef returnElementObject As EspritGeometryBase.ComGeoBase, _
                                                  Optional ByRef returnElementIndex As Integer = 0, _
                                                  Optional ByRef returnLengthAlongElement As Double = 0, _
                                                  Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean

    ' Adds a third step to the index lookup: the element is fetched and its ElementObject is cast
    ' to ComGeoBase. An object that is not a ComGeoBase throws inside the Try and gives False,
    ' though the index and ComFeatureElement outputs are already written by then.
    Dim theLengthAlong As Double
    If Not TryGetLengthAlong(comFeature, pointOn, theLengthAlong) Then Return False

    Try
      returnElementIndex = FeatureUtility.ElementAlong(comFeature, theLengthAlong, returnLengthAlongElement)
      returnComFeatureElement = comFeature.Item(returnElementIndex)
      returnElementObject = DirectCast(returnComFeatureElement.ElementObject, EspritGeometryBase.ComGeoBase)
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Returns the element object of the element along the <paramref name="draftConicFeature"/> at <paramref name="pointOn"/>.
  ''' </summary>    
  Public Shared Function TryGetElementObjectAlong(draftConicFeature As Esprit.IDraftConicFeature, _
                                                  pointOn As EspritGeometryBase.IComPoint, _
                                                  ByRef returnElementObject As EspritGeometryBase.ComGeoBase, _
                                                  Optional ByRef returnElementIndex As Integer = 0, _
                                                  Optional ByRef returnLengthAlongElement As Double = 0, _
                                                  Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean

    Return TryGetElementObjectAlong(CComFeature(draftConicFeature), pointOn, returnElementObject, _
                                    returnElementIndex, returnLengthAlongElement, returnComFeatureElement)

  End Function

  ''' <summary>
  ''' Returns the element object of the element along the <paramref name="featureChain"/> at <paramref name="pointOn"/>.
  ''' </summary>
  Public Shared Function TryGetElementObjectAlong(featureChain As Esprit.IFeatureChain, _
                                                  pointOn As EspritGeometryBase.IComPoint, _
                                                  ByRef returnElementObject As EspritGeometryBase.ComGeoBase, _
                                                  Optional ByRef returnElementIndex As Integer = 0, _
                                                  Optional ByRef returnLengthAlongElement As Double = 0, _
                                                  Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean

    Return TryGetElementObjectAlong(CComFeature(featureChain), pointOn, returnElementObject,
                                    returnElementIndex, returnLengthAlongElement,
                                    returnComFeatureElement)

  End Function

  ''' <summary>
  ''' Returns the element object of the element along the <paramref name="ruledFeature"/> at <paramref name="pointOn"/>.
  ''' Implementation based on Application Cookbook 21 Lesson 2.7.2.
  ''' </summary>
  Public Shared Function TryGetElementObjectAlong(ruledFeature As Esprit.IRuledFeature, _
                                                  pointOn As EspritGeometryBase.IComPoint, _
                                                  ByRef returnElementObject As EspritGeometryBase.ComGeoBase, _
                                                  Optional ByRef returnElementIndex As Integer = 0, _
                                                  Optional ByRef returnLengthAlongElement As Double = 0, _
                                                  Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean

    ' Tests the elements in order and stops at the first whose geometry holds the point. Bounded
    ' geometry is checked through ComGeometryUtilities.TryGetLengthAlong, which also fills
    ' returnLengthAlongElement; point elements are checked with IsSame. Elements with no
    ' ElementObject are skipped. With no match the function returns its default False,
    ' returnElementIndex holds Count + 1 from the finished loop, and returnComFeatureElement holds
    ' the last element.
    With ruledFeature
      For returnElementIndex = 1 To .Count
        returnComFeatureElement = .Item(returnElementIndex)
        With returnComFeatureElement
          If .ElementObject IsNot Nothing Then
            returnElementObject = DirectCast(.ElementObject, EspritGeometryBase.ComGeoBase)
            Dim returnBoundedElementObject As EspritGeometryBase.ComGeoBounded = TryCast(returnElementObject, EspritGeometryBase.ComGeoBounded)
            If returnBoundedElementObject IsNot Nothing Then
              If ComGeometryUtilities.TryGetLengthAlong(returnBoundedElementObject, _
                                                                 pointOn, _
                                                                 returnLengthAlongElement) Then
                Return True
              End If
            ElseIf returnElementObject.Type = EspritGeometryBase.geoElementType.geoCOMPOINT AndAlso _
                pointOn.IsSame(DirectCast(returnElementObject, EspritGeometryBase.IComPoint)) Then
              Return True
            End If
          End If
        End With
      Next
    End With

  End Function

#End Region

#Region ".TryGetLengthAlong overloads"

  Public Shared Function TryGetLengthAlong(comFeature As EspritFeatures.ComFeature, _
                                           pointOn As EspritGeometryBase.IComPoint, _
                                           ByRef returnLength As Double) As Boolean

    ' Any exception from FeatureUtility.LengthAlong becomes False, with returnLength left as it
    ' was. The ElementAlong lookups stop on that False, so they only pass on lengths that were
    ' actually computed.
    Try
      returnLength = FeatureUtility.LengthAlong(comFeature, pointOn)
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function

  Public Shared Function TryGetLengthAlong(draftConicFeature As Esprit.IDraftConicFeature, _
                                           pointOn As EspritGeometryBase.IComPoint, _
                                           ByRef returnLength As Double) As Boolean

    Return TryGetLengthAlong(CComFeature(draftConicFeature), pointOn, returnLength)

  End Function

  Public Shared Function TryGetLengthAlong(featureChain As Esprit.IFeatureChain, _
                                           pointOn As EspritGeometryBase.IComPoint, _
                                           ByRef returnLength As Double) As Boolean

    Return TryGetLengthAlong(CComFeature(featureChain), pointOn, returnLength)

  End Function

#End Region

#End Region

#Region "GetComFeatureElement(s)"

  ''' <summary>
  ''' Construct a ComFeature with a ComFeatureElement of <paramref name="firstElement"/>
  ''' </summary>
  ''' <param name="firstElement"></param>
  ''' <returns></returns>
  Private Shared Function GetComFeature(firstElement As EspritGeometryBase.ComGeoBounded) As EspritFeatures.ComFeature

    ' Creates a new in-memory ruled COM feature holding one element built from firstElement.
    ' GetComFeatures starts each contiguous run with it.
    Dim comFeature As New EspritFeatures.ComFeatureClass()
    comFeature.FeatureType = EspritFeatures.geoFeatureType.geoFEATURERULED
    comFeature.Add(GetComFeatureElement(firstElement))

    Return comFeature

  End Function

  ''' <summary>
  ''' Empty CustomProperties, ElementObject is <paramref name="element"/>, no Marker assigned.
  ''' As ComGeoBounded objects are gathered, they should be added to a temporary collection.
  ''' When a new comfeature is to be constructed with a different ElementObject, the temporary
  ''' collection should be IEnumerable(Of ComGeoBounded) Linq'ed on StartPoint to make sure 
  ''' the elements contigous. When a new element is determined to be non contigous, a new comfeature is constructed.
  ''' </summary>
  ''' <param name="element"></param>
  ''' <returns></returns>    
  Public Shared Function GetComFeatureElement(element As EspritGeometryBase.ComGeoBounded) As EspritFeatures.ComFeatureElement

    ' Each element gets its own new, empty CustomProperties collection rather than sharing one.
    Dim result As New EspritFeatures.ComFeatureElementClass
    With result
      .CustomProperties = New EspritProperties.CustomPropertiesClass()
      .ElementObject = element
    End With

    Return result

  End Function

  ''' <summary>
  ''' Groups the elements, in the given order, into runs in which each element starts within the
  ''' default system tolerance of the current feature's end snap point; a gap starts a new feature.
  ''' Example: a from (0,0) to (1,0), b from (1,0) to (2,0) and c from (5,0) to (6,0) give [a, b]
  ''' and [c]. Elements are never reordered or reversed. An empty sequence makes First throw
  ''' InvalidOperationException.
  ''' </summary>
  Public Shared Function GetComFeatures(elements As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) As List(Of EspritFeatures.ComFeature)

    Dim result As New List(Of EspritFeatures.ComFeature)
    Dim nextComFeature As EspritFeatures.ComFeature = GetComFeature(elements.First)
    result.Add(nextComFeature)
    For Each element As EspritGeometryBase.ComGeoBounded In elements.Skip(1)
      Dim nextStart As EspritGeometryBase.IComPoint = nextComFeature.SnapPoint(EspritGeometryBase.geoSnapType.geoEndPoint)
      Dim elementStart As EspritGeometryBase.IComPoint = element.SnapPoint(EspritGeometryBase.geoSnapType.geoStartPoint)
      If nextStart.IsSameTolerance(elementStart, EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value) Then
        nextComFeature.Add(GetComFeatureElement(element))
      Else
        nextComFeature = GetComFeature(element)
        result.Add(nextComFeature)
      End If
    Next

    Return result

  End Function

#End Region

#Region "(Get/Set)LandOffsetEnd overloads"

  ''' <summary>
  ''' Reads the element's double custom property by key through CustomPropertyUtilities. An index
  ''' outside 1 to Count, as checked by TryGetComFeatureElement, returns 0 instead of throwing, so 0
  ''' can also mean the index was out of range.
  ''' </summary>
  Public Shared Function GetLandOffsetEnd(feature As Esprit.IFeature, _
                                          index As Integer) As Double

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.GetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_LandOffsetEnd").Value
    Else
      Return 0
    End If

  End Function

  ''' <summary>
  ''' This IComFeature overload does no range check and passes the index straight to Item, as do the
  ''' other IComFeature getters below.
  ''' </summary>
  Public Shared Function GetLandOffsetEnd(feature As EspritFeatures.IComFeature, _
                                          index As Integer) As Double

    Return CustomPropertyUtilities.GetCustomDoubleValue(CType(feature.Item(index).CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_LandOffsetEnd").Value

  End Function

  ''' <summary>
  ''' Returns whatever TrySetCustomDoubleValue reports, or False for an out-of-range index. If
  ''' newValue is omitted, 0 is stored.
  ''' </summary>
  Public Shared Function SetLandOffsetEnd(feature As Esprit.IFeature, _
                                          index As Integer, _
                                          Optional newValue As Double = 0) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TrySetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_LandOffsetEnd", newValue)
    Else
      Return False
    End If

  End Function

#End Region

#Region "(Get/Set)LandOffSetStart overloads"

  ''' <summary>
  ''' Follows the same pattern as the land offset end accessors, using the start key.
  ''' </summary>
  Public Shared Function GetLandOffsetStart(feature As Esprit.IFeature, _
                                          index As Integer) As Double

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.GetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_LandOffsetStart").Value
    Else
      Return 0
    End If

  End Function

  Public Shared Function GetLandOffsetStart(feature As EspritFeatures.IComFeature, _
                                          index As Integer) As Double

    Return CustomPropertyUtilities.GetCustomDoubleValue(CType(feature.Item(index).CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_LandOffsetStart").Value

  End Function

  Public Shared Function SetLandOffsetStart(feature As Esprit.IFeature, _
                                              index As Integer, _
                                              Optional newValue As Double = 0) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TrySetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_LandOffsetStart", newValue)
    Else
      Return False
    End If

  End Function

#End Region
  

#Region "(Get/Set/Toggle)OpenEdgeProperty overloads"

  ''' <summary>
  ''' Reads a boolean custom property. An out-of-range index gives False, which cannot be told apart
  ''' from a stored False.
  ''' </summary>
  Public Shared Function GetOpenEdge(feature As Esprit.IFeature, _
                                       index As Integer) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.GetCustomBooleanValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "Feature_OpenEdge").Value
    Else
      Return False
    End If

  End Function

  Public Shared Function GetOpenEdge(feature As EspritFeatures.IComFeature, _
                                       index As Integer) As Boolean

    Return CustomPropertyUtilities.GetCustomBooleanValue(CType(feature.Item(index).CustomProperties, EspritProperties.CustomProperties), "Feature_OpenEdge").Value

  End Function

  ''' <summary>
  ''' newValue defaults to True, unlike the numeric setters whose defaults are 0, so
  ''' SetOpenEdge(feature, i) stores True.
  ''' </summary>
  Public Shared Function SetOpenEdge(feature As Esprit.IFeature, _
                                       index As Integer, _
                                       Optional newValue As Boolean = True) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TrySetCustomBooleanValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "Feature_OpenEdge", newValue)
    Else
      Return False
    End If

  End Function

  ''' <summary>
  ''' Flips the stored boolean through TryToggleCustomBooleanValue. False means either an
  ''' out-of-range index or a toggle that did not succeed.
  ''' </summary>
  Public Shared Function ToggleOpenEdge(feature As Esprit.IFeature, _
                                          index As Integer) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TryToggleCustomBooleanValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "Feature_OpenEdge")
    Else
      Return False
    End If

  End Function

#End Region

#Region "(Get/Set)RadiusStyle overloads"

  ''' <summary>
  ''' Reads an Int32 custom property. An out-of-range index returns 0, the same value as the
  ''' setter's default.
  ''' </summary>
  Public Shared Function GetRadiusStyle(feature As Esprit.IFeature, _
                                            index As Integer) As Integer

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.GetCustomInt32Value(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_RadiusStyle").Value
    Else
      Return 0
    End If

  End Function

  Public Shared Function GetRadiusStyle(feature As EspritFeatures.IComFeature, _
                                            index As Integer) As Integer

    Return CustomPropertyUtilities.GetCustomInt32Value(CType(feature.Item(index).CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_RadiusStyle").Value

  End Function

  Public Shared Function SetRadiusStyle(feature As Esprit.IFeature, _
                                          index As Integer, _
                                          Optional newValue As Integer = 0) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TrySetCustomInt32Value(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_RadiusStyle", newValue)
    Else
      Return False
    End If

  End Function

#End Region

#Region "(Get/Set)TaperAngleStart overloads"

  ''' <summary>
  ''' The taper angle accessors here and below repeat the land offset pattern, with their own
  ''' property keys.
  ''' </summary>
  Public Shared Function GetTaperAngleStart(feature As Esprit.IFeature, _
                                            index As Integer) As Double

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.GetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_TaperAngleStart").Value
    Else
      Return 0
    End If

  End Function

  Public Shared Function GetTaperAngleStart(feature As EspritFeatures.IComFeature, _
                                            index As Integer) As Double

    Return CustomPropertyUtilities.GetCustomDoubleValue(CType(feature.Item(index).CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_TaperAngleStart").Value

  End Function

  Public Shared Function SetTaperAngleStart(feature As Esprit.IFeature, _
                                            index As Integer, _
                                            Optional newValue As Double = 0) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TrySetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_TaperAngleStart", newValue)
    Else
      Return False
    End If

  End Function

#End Region

#Region "(Get/Set)TaperAngleEnd overloads"

  Public Shared Function GetTaperAngleEnd(feature As Esprit.IFeature, _
                                            index As Integer) As Double

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.GetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_TaperAngleEnd").Value
    Else
      Return 0
    End If

  End Function

  Public Shared Function GetTaperAngleEnd(feature As EspritFeatures.IComFeature, _
                                            index As Integer) As Double

    Return CustomPropertyUtilities.GetCustomDoubleValue(CType(feature.Item(index).CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_TaperAngleEnd").Value

  End Function

  Public Shared Function SetTaperAngleEnd(feature As Esprit.IFeature, _
                                            index As Integer, _
                                            Optional newValue As Double = 0) As Boolean

    Dim resultElement As EspritFeatures.ComFeatureElement = Nothing
    If TryGetComFeatureElement(feature, index, resultElement) Then
      Return CustomPropertyUtilities.TrySetCustomDoubleValue(CType(resultElement.CustomProperties, EspritProperties.CustomProperties), "DraftConicFeature_TaperAngleEnd", newValue)
    Else
      Return False
    End If

  End Function

#End Region

#Region "TryGetComFeatureElement"

  ''' <summary>
  ''' Returns <paramref name="returnComFeatureElement"/> from ComFeature.Item(index).
  ''' Implemented in DraftConicFromTwoPerimeterRules.vbs sample script and Application
  ''' Cookbook section:20 Lesson 3.1.8, "In the SCAN program you may want to have some generic
  ''' wrapper functions to access properties quickly."
  ''' </summary>
  ''' <param name="feature">COM object that IComFeature.Item(index) will succeed.</param>
  ''' <param name="index">Element index in <paramref name="feature"/> in question.</param>
  ''' <param name="returnComFeatureElement">A valid ComFeatureElement if success, Nothing otherwise</param>
  ''' <returns>True If Not <paramref name="returnComFeatureElement"/> Is Nothing, False otherwise.</returns>
  Public Shared Function TryGetComFeatureElement(feature As Esprit.IFeature, _
                                                 index As Integer, _
                                                 ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement) As Boolean

    ' The output is cleared first, so a False result always leaves it Nothing.
    returnComFeatureElement = Nothing
    With DirectCast(feature.ComGraphicObject, EspritFeatures.ComFeature)
      ' Indexes are 1-based: with 4 elements, 1 to 4 succeed, while 0 or 5 fail without calling
      ' Item. The DirectCast above throws InvalidCastException for a feature whose COM object is
      ' not a ComFeature, and that exception is not turned into False.
      If index >= 1 AndAlso index <= .Count Then returnComFeatureElement = .Item(index)
    End With

    Return returnComFeatureElement IsNot Nothing

  End Function

#End Region

#Region "ToFeatureSet"

  ''' <summary>
  ''' Creates a new FeatureSet and adds all <paramref name="features"/> to it.
  ''' </summary>
  ''' <param name="features">Features to be added.</param>
  ''' <returns>New FeatureSet containing <paramref name="features"/> or Nothing if failure.</returns>
  Public Shared Function ToFeatureSet(features As IEnumerable(Of Esprit.IFeature)) As Esprit.FeatureSet

    ' The set is created in the document of the first feature, not in EspritManager.Document as
    ' AddFeatures does. A Nothing or empty input creates nothing and returns Nothing.
    If features Is Nothing OrElse features.Any = False Then Return Nothing
    Dim result As Esprit.FeatureSet = features.First.Document.FeatureSets.Add()
    features.ToList.ForEach(Sub(feature As Esprit.IFeature)
                              result.Add(feature)
                            End Sub)
    Return result

  End Function

  ''' <summary>
  ''' Creates a new FeatureSet and adds all <paramref name="features"/> to it.
  ''' </summary>
  ''' <param name="features">Features to be added.</param>
  ''' <param name="featureType">The espFeatureType of the new FeatureSet.</param>
  ''' <returns>New FeatureSet containing <paramref name="features"/> of type 
  ''' <paramref name="featureType"/> or Nothing if failure.</returns>
  Public Shared Function ToFeatureSet(features As IEnumerable(Of Esprit.IFeature), featureType As EspritConstants.espFeatureType) As Esprit.FeatureSet

    If features Is Nothing OrElse features.Any = False Then Return Nothing
    ' The only difference from the first overload is that the new set is created with the given
    ' feature type.
    Dim result As Esprit.FeatureSet = features.First.Document.FeatureSets.Add(featureType)
    features.ToList.ForEach(Sub(feature As Esprit.IFeature)
                              result.Add(feature)
                            End Sub)
    Return result

  End Function

#End Region

#Region "TryGetFeatureSetContaining"

  ''' <summary>
  ''' Finds the first feature set and index containing <paramref name="feature"/>.
  ''' </summary>
  ''' <param name="feature">Feature to find. Feature whose Key and GraphicObjectType match will return True.</param>
  ''' <param name="returnFeatureSet">Returns the first feature set containing <paramref name="feature"/>.</param>
  ''' <param name="returnIndex">Returns the index of <paramref name="feature"/> in <paramref name="returnFeatureSet"/></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function TryGetFeatureSetContaining(feature As Esprit.IFeature, _
                                                    ByRef returnFeatureSet As Esprit.FeatureSet, _
                                                    Optional ByRef returnIndex As Integer? = Nothing) As Boolean

    ' theIndex is captured by the lambda and passed ByRef to FeatureSetContains, which resets it
    ' to Nothing on each miss and to the match index on a hit. FirstOrDefault stops at the first
    ' hit, so afterwards theIndex holds that set's index, or Nothing when no set matched. Sets are
    ' searched in the document's collection order.
    Dim theIndex As Integer? = Nothing
    returnFeatureSet = GetFeatureSets.FirstOrDefault(Function(item) FeatureSetContains(item, feature, theIndex))
    returnIndex = theIndex
    Return returnFeatureSet IsNot Nothing

  End Function

#End Region

#Region "TrySetFeatureType"

  Public Shared Function TrySetFeatureType(feature As Esprit.IFeature, newType As EspritConstants.espFeatureType) As Boolean

    Return False

  End Function

#End Region

End Class
