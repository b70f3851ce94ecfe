' Creates, lists and looks up the work coordinates of EspritManager's current document.
' GetWorkCoordinates is a query over the document's collection that runs again each time it is
' enumerated. The name list, both dictionaries and the unique-name step in CreateWorkCoordinate
' all build on it, so each reflects the collection at the moment it runs.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class WorkCoordinateUtilities

   Public Shared Function CreateWorkCoordinate(ByVal baseName As String,
                                               ByVal Optional makeActive As Boolean = True) As Esprit.WorkCoordinate
' The name is made unique against the current names before Add, so baseName is only a starting
' point; the caller gets whatever AttributesUtilities.CheckAttributes returns.
Dim newName = UtilityAnnex.StringUtilities.GetUniqueStringName(baseName, GetWorkCoordinateNames)
        Dim activeDocument = EspritManager.Document
        Dim returnWorkCoordinate = activeDocument.WorkCoordinates.Add(newName)
        If makeActive Then
            activeDocument.ActiveWorkCoordinate = returnWorkCoordinate
        End If
        Return AttributesUtilities.CheckAttributes(returnWorkCoordinate)
    End Function

   Public Shared Function GetOrigin(ByVal workCoordinate As Esprit.WorkCoordinate) As EspritGeometry.ComPoint
      With workCoordinate.Plane
         Return ComGeometryUtilities.GetComPoint(.X, .Y, .Z)
      End With
   End Function

   Public Shared Function GetWorkCoordinates() As IEnumerable(Of Esprit.WorkCoordinate)
      Return (From workCoordinate As Esprit.WorkCoordinate In EspritManager.Document.WorkCoordinates
              Select workCoordinate)
    End Function

    Public Shared Function GetWorkCoordinateDictionary() As Dictionary(Of String, Esprit.WorkCoordinate)
        Try
            ' ToDictionary throws on the first repeated name. The Catch then rebuilds the map,
            ' keeping the first coordinate under its plain name and adding later ones as "Name
            ' (Key)", where Key is that coordinate's own key.
            Return GetWorkCoordinates.ToDictionary(Function(workCoordinate) workCoordinate.Name)
        Catch ex As Exception
            Dim haveWorkCoordinates As New Dictionary(Of String, Esprit.WorkCoordinate)
            For Each workCoordinate In GetWorkCoordinates()
                If Not haveWorkCoordinates.ContainsKey(workCoordinate.Name) Then
                    haveWorkCoordinates.Add(workCoordinate.Name, workCoordinate)
                Else
                    haveWorkCoordinates.Add(workCoordinate.Name & " (" & workCoordinate.Key & ")", workCoordinate)
                End If
            Next
            Return haveWorkCoordinates
        End Try

    End Function

    ''' <summary>
    ''' Always uses the duplicate handling above, so repeated names never raise an exception here;
    ''' keys come back in the default string order.
    ''' </summary>
    Public Shared Function GetWorkCoordinateDictionarySorted() As SortedDictionary(Of String, Esprit.WorkCoordinate)
        Dim sortedDictionary As New SortedDictionary(Of String, Esprit.WorkCoordinate)
        For Each workCoordinate In GetWorkCoordinates()
            If Not sortedDictionary.ContainsKey(workCoordinate.Name) Then
                sortedDictionary.Add(workCoordinate.Name, workCoordinate)
            Else
                sortedDictionary.Add(workCoordinate.Name & " (" & workCoordinate.Key & ")", workCoordinate)
            End If
        Next
        Return sortedDictionary
    End Function

   Public Shared Function GetWorkCoordinateNames() As IEnumerable(Of String)
      Return (From workCoordinate As Esprit.WorkCoordinate In GetWorkCoordinates
              Select workCoordinate.Name)
    End Function

    ''' <summary>
    ''' Only the coordinate's WorkPlane is read; PlaneUtilities.TryGetWorkPlane decides the result
    ''' and fills returnPlane.
    ''' </summary>
    Public Shared Function TryGetWorkCoordinateWorkPlane(ByVal workCoordinate As Esprit.WorkCoordinate,
                                                         ByRef returnPlane As Esprit.Plane) As Boolean
        Return PlaneUtilities.TryGetWorkPlane(workCoordinate.WorkPlane, returnPlane)
    End Function

End Class
