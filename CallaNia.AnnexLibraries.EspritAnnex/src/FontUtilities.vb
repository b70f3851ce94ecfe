''' <summary>
''' Edits, builds and compares OLE fonts. The two ChangeFont overloads change an existing IFontDisp
''' in place, and the second copies name, size, bold and italic from another font into the first.
''' GetFont returns a new StdFont seeded from a template. ConfigurationAnnotationFontChanged reports
''' whether the configured annotation font differs from a given one. Rejected values are caught and
''' discarded, so the attribute keeps its old value.
''' </summary>
Public Class FontUtilities


    ''' <summary>
    ''' An omitted size arrives as 0, and any size of 0 or less keeps the current size; bold and
    ''' italic are always brought to the passed values, so leaving them out clears both.
    ''' </summary>
    Public Shared Sub ChangeFont(ByVal oldFont As stdole.IFontDisp,
                                 ByVal newFontName As String,
                                 Optional ByVal newFontSize As Decimal = Nothing,
                                 Optional ByVal bold As Boolean = False,
                                 Optional ByVal italic As Boolean = False)

        With oldFont

            ' Font name...
            If .Name <> newFontName Then
                ' Each attribute has its own Try, so one rejected value does not stop the
                ' remaining attributes from being applied.
                Try
                    ' Change the font name...
                    .Name = newFontName
                Catch ex As Exception
                End Try
            End If

            ' Font size...
            If newFontSize > 0 Then
                Try
                    ' Change the font size...
                    .Size = newFontSize
                Catch ex As Exception
                End Try
            End If

            ' Font weight...
            If .Bold <> bold Then
                Try
                    ' Change the font weight...
                    .Bold = bold
                Catch ex As Exception
                End Try
            End If

            ' Font style...
            If .Italic <> italic Then
                Try
                    ' Change the font style...
                    .Italic = italic
                Catch ex As Exception
                End Try
            End If

        End With

    End Sub


    Public Shared Sub ChangeFont(ByVal oldFont As stdole.IFontDisp,
                                 ByVal newFont As stdole.IFontDisp)

        ' Charset is not copied, since the other overload takes no charset parameter.
        With newFont
            ' Change the font...
            ChangeFont(oldFont, .Name, .Size, .Bold, .Italic)
        End With

    End Sub


    Public Shared Function ConfigurationAnnotationFontChanged(ByVal originalFont As stdole.IFontDisp) As Boolean

        ' The result starts False and stays False only when size, name (ignoring case), bold,
        ' charset and italic all match; the first difference found sets True.
        With EspritManager.Configuration.ConfigurationAnnotation.Font

            If .Size <> originalFont.Size Then
                ConfigurationAnnotationFontChanged = True
            ElseIf Not .Name.Equals(originalFont.Name, StringComparison.OrdinalIgnoreCase) Then
                ConfigurationAnnotationFontChanged = True
            ElseIf .Bold <> originalFont.Bold Then
                ConfigurationAnnotationFontChanged = True
            ElseIf .Charset <> originalFont.Charset Then
                ConfigurationAnnotationFontChanged = True
            ElseIf .Italic <> originalFont.Italic Then
                ConfigurationAnnotationFontChanged = True
            End If

        End With

    End Function


    Public Shared Function GetFont(ByVal oldFontTemplate As stdole.IFontDisp,
                                   ByVal newFontName As String,
                                   Optional ByVal newFontSize As Decimal = Nothing,
                                   Optional ByVal bold As Boolean = False,
                                   Optional ByVal italic As Boolean = False) As stdole.IFontDisp

        ' Set up the font attributes...
        Dim newFont As New stdole.StdFont With {.Bold = bold,
                                                .Charset = oldFontTemplate.Charset,
                                                .Italic = italic,
                                                .Name = oldFontTemplate.Name,
                                                .Size = oldFontTemplate.Size}

        With newFont

            ' Name and size share one Try, so if the name is rejected the size is not set either
            ' and the font keeps the template's name and size.
            Try
                ' Set the font name...
                .Name = newFontName
                ' Set the font size if requested...
                If newFontSize > 0 Then .Size = newFontSize
            Catch ex As Exception
            End Try

        End With

        Return CType(newFont, stdole.IFontDisp)

    End Function

End Class
