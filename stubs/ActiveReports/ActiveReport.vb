''' <summary>
''' Stand-in for the reporting engine's report class, written from what Rpt商品抽出リスト and the start
''' call; it is not the maker's product. It loads a plain XML layout, fetches records until EOF,
''' breaks pages on the group field and on the page height, and keeps the printed result in
''' Document.
''' </summary>
Public Class ActiveReport

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean
    End Class

    Public Event DataInitialize(sender As Object, e As EventArgs)
    Public Event FetchData(sender As Object, eArgs As FetchEventArgs)

    Public ReadOnly Property Sections As New Dictionary(Of String, Section)
    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Document As New Document
    Private msngPageHeight As Single

    ''' <summary>
    ''' Reads the layout from the named manifest resource of the type's assembly: the root holds
    ''' PageHeight, each child element is a section named by its type, and each of its children a
    ''' control. Every attribute sets the property of the same name.
    ''' </summary>
    Public Sub LoadLayout(objType As Type, strName As String)
        Dim xdoc As XDocument
        Using stream = objType.Assembly.GetManifestResourceStream(strName)
            xdoc = XDocument.Load(stream)
        End Using
        msngPageHeight = Single.Parse(xdoc.Root.@PageHeight, CultureInfo.InvariantCulture)
        For Each xSection In xdoc.Root.Elements
            Dim objSection = CType(CreateFrom(xSection), Section)
            objSection.Report = Me
            For Each xControl In xSection.Elements
                objSection.Controls.Add(CType(CreateFrom(xControl), ARControl))
            Next
            Sections.Add(objSection.Name, objSection)
        Next
    End Sub

    Private Shared Function CreateFrom(xElement As XElement) As Object
        Dim obj = Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & xElement.Name.LocalName, True))
        For Each xAttribute In xElement.Attributes
            Dim prop = obj.GetType.GetProperty(xAttribute.Name.LocalName)
            prop.SetValue(obj, If(prop.PropertyType.IsEnum,
                [Enum].Parse(prop.PropertyType, xAttribute.Value),
                Convert.ChangeType(xAttribute.Value, prop.PropertyType, CultureInfo.InvariantCulture)))
        Next
        Return obj
    End Function

    ''' <summary>
    ''' Raises DataInitialize once, then FetchData until EOF. Each record copies its fields into the
    ''' bound controls of every section; a visible Detail is then printed, after a group break or a
    ''' full page has started a new page headed by the PageHeader.
    ''' </summary>
    Public Sub Run()
        Dim objDetail = Sections.Values.OfType(Of Detail).First
        Dim objPageHeader = Sections.Values.OfType(Of PageHeader).First
        Dim objGroupHeader = Sections.Values.OfType(Of GroupHeader).First
        Dim objControls = Sections.Values.SelectMany(Function(s) s.Controls).ToList
        Dim page As List(Of String) = Nothing
        Dim sngRest As Single
        Dim intGroupPage As Integer
        Dim objGroupValue As Object = Nothing

        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do

            For Each objControl In objControls
                If objControl.DataField <> "" Then objControl.Text = CStr(Fields(objControl.DataField).Value)
            Next
            If Not objDetail.Visible Then Continue Do

            If objGroupHeader.DataField <> "" Then
                Dim objValue = Fields(objGroupHeader.DataField).Value
                If page IsNot Nothing AndAlso Not Equals(objValue, objGroupValue) Then
                    intGroupPage = 0
                    If objGroupHeader.NewPage = NewPage.Before Then page = Nothing
                End If
                objGroupValue = objValue
            End If
            If page IsNot Nothing AndAlso objDetail.Height > sngRest Then page = Nothing

            If page Is Nothing Then
                page = New List(Of String)
                Document.Pages.Add(page)
                intGroupPage += 1
                sngRest = msngPageHeight
                For Each objTextBox In objControls.OfType(Of TextBox)
                    If objTextBox.SummaryRunning = SummaryRunning.All Then objTextBox.Text = CStr(Document.Pages.Count)
                    If objTextBox.SummaryRunning = SummaryRunning.Group Then objTextBox.Text = CStr(intGroupPage)
                Next
                objPageHeader.Print(page, sngRest)
            End If
            objDetail.Print(page, sngRest)
        Loop
    End Sub
End Class

''' <summary>Stand-in: the unbound fields of a report, by name.</summary>
Public Class FieldCollection
    Inherits Dictionary(Of String, Field)

    Public Overloads Sub Add(strName As String)
        Add(strName, New Field)
    End Sub
End Class

''' <summary>Stand-in: one unbound field.</summary>
Public Class Field
    Public Property Value As Object
End Class
