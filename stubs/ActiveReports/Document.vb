''' <summary>
''' Stand-in for the reporting engine's finished document, written from what the start calls; it
''' is not the maker's product. Pages hold one line per printed section; Bookmarks hold
''' "page TAB text".
''' </summary>
Public Class Document
    Public ReadOnly Property Pages As New List(Of List(Of String))
    Public ReadOnly Property Bookmarks As New List(Of String)

    ''' <summary>The bookmarks, then each page under its number, as plain text.</summary>
    Public Overrides Function ToString() As String
        Dim sbText As New StringBuilder("Bookmarks" & vbLf)
        For Each strBookmark In Bookmarks
            sbText.Append(strBookmark).Append(vbLf)
        Next
        For intPage = 1 To Pages.Count
            sbText.Append("Page ").Append(intPage).Append(vbLf)
            For Each strLine In Pages(intPage - 1)
                sbText.Append(strLine).Append(vbLf)
            Next
        Next
        Return sbText.ToString
    End Function

    ''' <summary>Writes the document as plain text to the file.</summary>
    Public Sub Export(strFile As String)
        File.WriteAllText(strFile, ToString)
    End Sub
End Class
