''' <summary>
''' Stand-in for the reporting engine's sections and controls, written from what Rpt商品抽出リスト
''' calls; it is not the maker's product.
''' </summary>
Public Class Section
    Public Property Name As String
    Public Property Height As Single
    Public Property Visible As Boolean = True
    Public Property BackColor As Color
    Public ReadOnly Property Controls As New List(Of ARControl)
    Public Event Format As EventHandler
    Friend Report As ActiveReport

    ''' <summary>
    ''' Formats and prints a visible section as one line of the page: its name, its BackColor and
    ''' its visible controls' texts, ordered by Top and Left, each at column Left * 10 when the line
    ''' has not yet passed it.
    ''' </summary>
    Friend Sub Print(page As List(Of String), ByRef sngRest As Single)
        If Not Visible Then Return
        RaiseEvent Format(Me, EventArgs.Empty)
        Dim sbLine As New StringBuilder
        For Each objControl In Controls.Where(Function(c) c.Visible AndAlso c.Text <> "").OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left)
            sbLine.Append(" "c, Math.Max(Math.Min(sbLine.Length, 1), CInt(objControl.Left * 10) - sbLine.Length))
            sbLine.Append(objControl.Text)
        Next
        page.Add(Name & vbTab & If(BackColor.IsEmpty, "", BackColor.Name) & vbTab & sbLine.ToString)
        sngRest -= Height
    End Sub
End Class

Public Class ReportHeader
    Inherits Section
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    Public Property DataField As String
    Public Property NewPage As NewPage
End Class

Public Class Detail
    Inherits Section

    ''' <summary>Records the text with the number of the page being printed.</summary>
    Public Sub AddBookmark(strText As String)
        Report.Document.Bookmarks.Add(Report.Document.Pages.Count & vbTab & strText)
    End Sub
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class ReportFooter
    Inherits Section
End Class

Public Enum NewPage
    None
    Before
End Enum

Public Enum SummaryRunning
    None
    Group
    All
End Enum

''' <summary>Stand-in: a control of a section. Its Text is copied from the field named by DataField.</summary>
Public Class ARControl
    Public Property Name As String
    Public Property Left As Single
    Public Property Top As Single
    Public Property Width As Single
    Public Property Height As Single
    Public Property Text As String
    Public Property DataField As String
    Public Property Visible As Boolean = True
End Class

Public Class Label
    Inherits ARControl
End Class

''' <summary>Stand-in: a text box; with a SummaryRunning it shows the page count, over the report or the group.</summary>
Public Class TextBox
    Inherits ARControl
    Public Property SummaryRunning As SummaryRunning
End Class

Public Class Line
    Inherits ARControl
End Class
