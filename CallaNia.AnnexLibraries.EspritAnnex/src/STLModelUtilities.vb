Partial Public Class STLModelUtilities

    ''' <summary>
    ''' Exports the STL model to the specified file.
    ''' </summary>
    ''' <param name="stlModel">The STL model to export.</param>
    ''' <param name="stlFilePath">The path of the STL file to write.</param>
    ''' <returns>True if the file was written; otherwise False.</returns>
    Public Shared Function ExportSTLModel(stlModel As Esprit.GraphicObject,
                                          stlFilePath As String) As Boolean
        Try
            CType(stlModel, Esprit.STL_Model).Export(stlFilePath)
            Return IO.File.Exists(stlFilePath)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
