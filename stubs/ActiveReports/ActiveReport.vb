' Stand-in for the DataDynamics.ActiveReports reporting engine, which no package registry serves.
' It holds only what the program's reports and its start call: a layout loaded from an embedded
' resource, sections and controls, fields, the DataInitialize, FetchData and Format events, group
' breaks, page counts and bookmarks, and a document written out as plain text. It does no paging
' by height, no drawing, no export and has no viewer.

Public Enum SummaryType
    None
    PageCount
End Enum

Public Enum SummaryRunning
    None
    Group
    All
End Enum

Public Enum NewPage
    None
    Before
End Enum

Public MustInherit Class ARControl
    Public Property Name As String
    Public Property Left As Single
    Public Property Top As Single
    Public Property Visible As Boolean = True
End Class

''' <summary>A control that shows text, taken from Fields(DataField) when it has a DataField.</summary>
Public MustInherit Class TextControl
    Inherits ARControl
    Public Property Text As String = ""
    Public Property DataField As String = ""
End Class

Public Class Label
    Inherits TextControl
End Class

Public Class TextBox
    Inherits TextControl
    Public Property SummaryType As SummaryType
    Public Property SummaryRunning As SummaryRunning
    ''' <summary>Name of the GroupHeader whose group a page count counts in; empty for the report.</summary>
    Public Property SummaryGroup As String = ""
End Class

Public Class Line
    Inherits ARControl
End Class

Public Class Section
    Private mBackColor As Color
    Private mBackColorSet As Boolean
    Friend ReadOnly Bookmarks As New List(Of String)

    Public Event Format As EventHandler

    Public Property Name As String
    Public Property Visible As Boolean = True
    ''' <summary>On a GroupHeader, the field whose change starts a new group.</summary>
    Public Property DataField As String = ""
    Public Property NewPage As NewPage
    Public ReadOnly Property Controls As New List(Of ARControl)

    Public Property BackColor As Color
        Get
            Return mBackColor
        End Get
        Set(value As Color)
            mBackColor = value
            mBackColorSet = True
        End Set
    End Property

    ''' <summary>The colour's name in brackets once BackColor was set, else empty.</summary>
    Friend ReadOnly Property ColorTag As String
        Get
            Return If(mBackColorSet, "[" & mBackColor.Name & "] ", "")
        End Get
    End Property

    Friend Sub RaiseFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class GroupHeader
    Inherits Section
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class Detail
    Inherits Section

    ''' <summary>Adds a bookmark on the page this section prints on; a backslash splits levels.</summary>
    Public Sub AddBookmark(ByVal text As String)
        Bookmarks.Add(text)
    End Sub
End Class

Public Class SectionCollection
    Inherits KeyedCollection(Of String, Section)

    Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
        Return item.Name
    End Function
End Class

Public Class Field
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class FieldCollection
    Inherits KeyedCollection(Of String, Field)

    Public Overloads Sub Add(ByVal name As String)
        Add(New Field With {.Name = name})
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
        Return item.Name
    End Function
End Class

''' <summary>One run of a group: the pages it spans.</summary>
Friend Class GroupRun
    Public FirstPage As Integer
    Public LastPage As Integer
End Class

''' <summary>A visible control as it printed: its place, its text, and for a page count what it counts.</summary>
Friend Class PrintedControl
    Public Top As Single
    Public Left As Single
    Public Text As String
    Public Box As TextBox
    Public Page As Integer
    Public Group As GroupRun
End Class

Friend Class PrintedSection
    Public ColorTag As String
    Public ReadOnly Controls As New List(Of PrintedControl)
End Class

Friend Class BookmarkNode
    Public Text As String
    Public Page As Integer
    Public ReadOnly Children As New List(Of BookmarkNode)
End Class

''' <summary>What a run printed: its pages and its bookmark tree.</summary>
Public Class Document
    Friend ReadOnly Pages As New List(Of List(Of PrintedSection))
    Friend ReadOnly Bookmarks As New BookmarkNode

    Friend Sub AddBookmark(ByVal path As String, ByVal page As Integer)
        Dim node As BookmarkNode = Bookmarks
        For Each part As String In path.Split("\"c)
            Dim child As BookmarkNode = node.Children.Find(Function(n) n.Text = part)
            If child Is Nothing Then
                child = New BookmarkNode With {.Text = part, .Page = page}
                node.Children.Add(child)
            End If
            node = child
        Next
    End Sub

    ''' <summary>
    ''' Writes the pages, then the bookmark tree. Each printed section gives one row for each Top
    ''' its visible controls share: their non-empty texts ordered by Left and joined by spaces.
    ''' </summary>
    Public Sub Save(ByVal writer As TextWriter)
        For p As Integer = 1 To Pages.Count
            writer.WriteLine("=== Page " & p & " ===")
            For Each s As PrintedSection In Pages(p - 1)
                Dim tag As String = s.ColorTag
                For Each row In s.Controls.GroupBy(Function(c) c.Top).OrderBy(Function(g) g.Key)
                    Dim text As String = String.Join(" ", row.OrderBy(Function(c) c.Left).Select(Function(c) c.Text).Where(Function(t) t <> ""))
                    If text <> "" Then
                        writer.WriteLine(tag & text)
                        tag = ""
                    End If
                Next
                If tag <> "" Then writer.WriteLine(tag.TrimEnd())
            Next
        Next
        writer.WriteLine("=== Bookmarks ===")
        WriteBookmarks(writer, Bookmarks, 0)
    End Sub

    Private Sub WriteBookmarks(ByVal writer As TextWriter, ByVal node As BookmarkNode, ByVal level As Integer)
        For Each child As BookmarkNode In node.Children
            writer.WriteLine(New String(" "c, level * 2) & child.Text & " ... " & child.Page)
            WriteBookmarks(writer, child, level + 1)
        Next
    End Sub
End Class

Public Class ActiveReport
    Private mHeaders As List(Of Section)
    Private mGroups() As GroupRun

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean
    End Class

    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Property Sections As New SectionCollection
    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Document As New Document

    ''' <summary>
    ''' Reads the layout XML from the resource of the given type's assembly. Each element under the
    ''' root is a section, named by its type, and each element under a section is a control; both
    ''' keep file order, and their attributes set the properties of the same names.
    ''' </summary>
    Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
        Using stream As Stream = type.Assembly.GetManifestResourceStream(resourceName)
            For Each xSection As XElement In XDocument.Load(stream).Root.Elements()
                Dim section As Section = CreateFromLayout(xSection)
                For Each xControl As XElement In xSection.Elements()
                    section.Controls.Add(CreateFromLayout(xControl))
                Next
                Sections.Add(section)
            Next
        End Using
    End Sub

    Private Shared Function CreateFromLayout(ByVal element As XElement) As Object
        Dim item As Object = Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType(GetType(ActiveReport).Namespace & "." & element.Name.LocalName, True))
        For Each attribute As XAttribute In element.Attributes()
            Dim prop = item.GetType().GetProperty(attribute.Name.LocalName)
            prop.SetValue(item, If(prop.PropertyType.IsEnum,
                                   [Enum].Parse(prop.PropertyType, attribute.Value),
                                   Convert.ChangeType(attribute.Value, prop.PropertyType, CultureInfo.InvariantCulture)))
        Next
        Return item
    End Function

    ''' <summary>
    ''' Raises DataInitialize, then FetchData until EOF. A change in a GroupHeader's field ends that
    ''' group and every group inside it: their footers print, innermost first, then the new headers,
    ''' outermost first, then the Detail. Footers pair with headers in mirror order.
    ''' </summary>
    Public Sub Run()
        mHeaders = Sections.Where(Function(s) TypeOf s Is GroupHeader).ToList()
        Dim detail As Section = Sections.First(Function(s) TypeOf s Is Detail)
        Dim footers As List(Of Section) = Sections.Skip(Sections.IndexOf(detail) + 1).Where(Function(s) TypeOf s Is GroupFooter).ToList()
        Dim keys(mHeaders.Count - 1) As String
        Dim started As Boolean = False
        mGroups = New GroupRun(mHeaders.Count - 1) {}

        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            Dim level As Integer = mHeaders.Count
            If eArgs.EOF Then
                level = 0
            Else
                For k As Integer = mHeaders.Count - 1 To 0 Step -1
                    Dim key As String = If(mHeaders(k).DataField = "", "", FieldText(mHeaders(k).DataField))
                    If Not started OrElse key <> keys(k) Then level = k
                    keys(k) = key
                Next
            End If
            If started Then
                For k As Integer = mHeaders.Count - 1 To level Step -1
                    Dim footer As Integer = mHeaders.Count - 1 - k
                    If footer < footers.Count Then PrintSection(footers(footer))
                Next
            End If
            If eArgs.EOF Then Exit Do
            For k As Integer = level To mHeaders.Count - 1
                mGroups(k) = New GroupRun
                PrintSection(mHeaders(k))
            Next
            PrintSection(detail)
            started = True
        Loop

        For Each page As List(Of PrintedSection) In Document.Pages
            For Each c As PrintedControl In page.SelectMany(Function(s) s.Controls).Where(Function(x) x.Box IsNot Nothing)
                Dim first As Integer = If(c.Group Is Nothing, 1, c.Group.FirstPage)
                Dim last As Integer = If(c.Group Is Nothing, Document.Pages.Count, c.Group.LastPage)
                Select Case c.Box.SummaryRunning
                    Case SummaryRunning.None
                        c.Text = CStr(last - first + 1)
                    Case SummaryRunning.Group
                        c.Text = CStr(c.Page - first + 1)
                    Case Else
                        c.Text = CStr(c.Page)
                End Select
            Next
        Next
    End Sub

    Private Function FieldText(ByVal name As String) As String
        Dim value As Object = Fields(name).Value
        Return If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
    End Function

    ''' <summary>
    ''' Binds the section's controls, raises Format, and when the section is still visible adds it
    ''' to the document: on a new page when it asks for one and the current page is not empty.
    ''' </summary>
    Private Sub PrintSection(ByVal section As Section)
        For Each c As TextControl In section.Controls.OfType(Of TextControl)()
            If c.DataField <> "" Then c.Text = FieldText(c.DataField)
        Next
        section.Bookmarks.Clear()
        section.RaiseFormat()
        If Not section.Visible Then Return

        Dim pages As List(Of List(Of PrintedSection)) = Document.Pages
        If pages.Count = 0 OrElse (section.NewPage = NewPage.Before AndAlso pages.Last().Count > 0) Then
            pages.Add(New List(Of PrintedSection))
        End If
        Dim page As Integer = pages.Count
        For Each g As GroupRun In mGroups.Where(Function(x) x IsNot Nothing)
            If g.FirstPage = 0 Then g.FirstPage = page
            g.LastPage = page
        Next

        Dim printed As New PrintedSection With {.ColorTag = section.ColorTag}
        For Each c As ARControl In section.Controls.Where(Function(x) x.Visible)
            Dim item As New PrintedControl With {.Top = c.Top, .Left = c.Left, .Page = page}
            If TypeOf c Is Line Then
                item.Text = New String("-"c, 60)
            Else
                item.Text = DirectCast(c, TextControl).Text
            End If
            Dim box As TextBox = TryCast(c, TextBox)
            If box IsNot Nothing AndAlso box.SummaryType = SummaryType.PageCount Then
                item.Box = box
                Dim groupIndex As Integer = mHeaders.FindIndex(Function(s) s.Name = box.SummaryGroup)
                If groupIndex >= 0 Then item.Group = mGroups(groupIndex)
            End If
            printed.Controls.Add(item)
        Next
        pages.Last().Add(printed)
        For Each text As String In section.Bookmarks
            Document.AddBookmark(text, page)
        Next
    End Sub
End Class
