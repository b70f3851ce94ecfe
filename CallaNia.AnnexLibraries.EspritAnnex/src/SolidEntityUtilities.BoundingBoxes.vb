Partial Public Class SolidEntityUtilities

	''' <summary>
	''' Combines the boxes of the faces, each measured in the matrix. Index 0 receives the minimum
	''' point and index 1 the maximum.
	''' </summary>
	Public Shared Function GetBoundingBox(solidFaces As IEnumerable(Of EspritSolids.SolidFace), matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
		Return ComGeometryUtilities.CombineBoxes(solidFaces.Select(Function(item) GetBoundingBox(New BoxDelegate(AddressOf item.Box), matrix)))
	End Function

	''' <summary>
	''' Combines the boxes of the edges, each measured in the matrix. Index 0 receives the minimum
	''' point and index 1 the maximum.
	''' </summary>
	Public Shared Function GetBoundingBox(solidEdges As IEnumerable(Of EspritSolids.SolidEdge), matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
		Return ComGeometryUtilities.CombineBoxes(solidEdges.Select(Function(item) GetBoundingBox(New BoxDelegate(AddressOf item.Box), matrix)))
	End Function

End Class
