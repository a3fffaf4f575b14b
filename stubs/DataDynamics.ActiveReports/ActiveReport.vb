' Stand-in for the commercial ActiveReports engine (see README.md): it is not the engine. It builds
' the report's sections from its layout resource, runs the report's events over the records that
' FetchData hands it, and keeps the printed sections as text lines in Document.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Xml

Namespace DataDynamics.ActiveReports

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean
    End Class

    Public Class Field
        Public Property Value As Object
        Friend Name As String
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

    Public Class SectionCollection
        Inherits KeyedCollection(Of String, Section)

        Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
            Return item.Name
        End Function
    End Class

    Public Class ActiveReport
        ' Stands in a PageCount box that counts the report's pages until the last page is known.
        Private Const TotalPages As String = "{TotalPages}"

        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)
        Public ReadOnly Property Sections As New SectionCollection
        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Document As New Global.DataDynamics.ActiveReports.Document.Document

        Private ReadOnly mRecords As New List(Of Dictionary(Of String, Object))
        Private mPage As List(Of String)
        Private mPageUsed As Boolean

        ''' <summary>
        ''' Builds the sections and their controls, in the layout's order, from the resource of the
        ''' type's assembly.
        ''' </summary>
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Dim layout As New XmlDocument
            Using stream = type.Assembly.GetManifestResourceStream(resourceName)
                layout.Load(stream)
            End Using
            For Each node As XmlElement In layout.GetElementsByTagName("Section")
                Dim section As Section
                Select Case node.GetAttribute("Type")
                    Case "PageHeader" : section = New PageHeader
                    Case "GroupHeader"
                        section = New GroupHeader With {.DataField = node.GetAttribute("DataField"),
                                                        .NewPageBefore = node.GetAttribute("NewPage") = "Before"}
                    Case "Detail" : section = New Detail
                    Case "GroupFooter" : section = New GroupFooter
                    Case Else : section = New PageFooter
                End Select
                section.Name = node.GetAttribute("Name")
                For Each item As XmlElement In node.GetElementsByTagName("Control")
                    Dim control As ARControl
                    Select Case item.GetAttribute("Type")
                        Case "AR.Label" : control = New Label
                        Case "AR.Field" : control = New TextBox
                        Case Else : control = New Line
                    End Select
                    control.Name = item.GetAttribute("Name")
                    control.Text = item.GetAttribute("Text")
                    control.Visible = item.GetAttribute("Visible") <> "0"
                    control.DataField = item.GetAttribute("DataField")
                    control.OutputFormat = item.GetAttribute("OutputFormat")
                    control.SummaryType = item.GetAttribute("SummaryType")
                    control.SummaryGroup = item.GetAttribute("SummaryGroup")
                    control.SummaryRunning = If(item.GetAttribute("SummaryRunning") = "All", SummaryRunning.All, SummaryRunning.None)
                    section.Controls.Add(control)
                Next
                Sections.Add(section)
            Next
        End Sub

        ''' <summary>
        ''' Raises DataInitialize, then FetchData until EOF. A change in a group header's field ends
        ''' that group and the groups inside it: their footers come first, innermost first, bound to
        ''' the ended group's last record, then the headers of the new groups and the Detail.
        ''' </summary>
        Public Sub Run()
            Dim headers = Sections.OfType(Of GroupHeader)().ToList()
            Dim footers = Sections.OfType(Of GroupFooter)().Reverse().ToList()
            Dim keys As Object() = Nothing
            Dim last As Dictionary(Of String, Object) = Nothing
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Do
                Dim e As New FetchEventArgs
                RaiseEvent FetchData(Me, e)
                If e.EOF Then Exit Do
                Dim record = Fields.ToDictionary(Function(f) f.Name, Function(f) f.Value)
                Dim newKeys = headers.Select(Function(h) record(h.DataField)).ToArray()
                Dim level As Integer = 0
                If keys IsNot Nothing Then
                    Do While level < headers.Count AndAlso Equals(keys(level), newKeys(level))
                        level += 1
                    Loop
                    CloseGroups(level, footers, last)
                End If
                For n As Integer = level To headers.Count - 1
                    headers(n).Start = mRecords.Count
                Next
                mRecords.Add(record)
                For n As Integer = level To headers.Count - 1
                    PrintSection(headers(n), record)
                Next
                PrintSection(Sections.OfType(Of Detail)().First(), record)
                keys = newKeys
                last = record
            Loop
            If last IsNot Nothing Then CloseGroups(0, footers, last)
            If mPage IsNot Nothing Then Emit(Sections.OfType(Of PageFooter)().First(), last)
            For Each page In Document.Pages
                For n As Integer = 0 To page.Count - 1
                    page(n) = page(n).Replace(TotalPages, CStr(Document.Pages.Count))
                Next
            Next
        End Sub

        Private Sub CloseGroups(ByVal level As Integer, ByVal footers As List(Of GroupFooter), ByVal last As Dictionary(Of String, Object))
            For n As Integer = footers.Count - 1 To level Step -1
                PrintSection(footers(n), last)
            Next
        End Sub

        ''' <summary>
        ''' Begins a page at the first section and at a header with NewPage Before, unless the page
        ''' holds nothing yet but its page header; a page ends with its page footer.
        ''' </summary>
        Private Sub PrintSection(ByVal section As Section, ByVal record As Dictionary(Of String, Object))
            Dim header = TryCast(section, GroupHeader)
            If mPage Is Nothing OrElse (header IsNot Nothing AndAlso header.NewPageBefore AndAlso mPageUsed) Then
                If mPage IsNot Nothing Then Emit(Sections.OfType(Of PageFooter)().First(), record)
                mPage = New List(Of String)
                Document.Pages.Add(mPage)
                mPageUsed = False
                Emit(Sections.OfType(Of PageHeader)().First(), record)
            End If
            If Emit(section, record) Then mPageUsed = True
        End Sub

        ''' <summary>
        ''' Binds the section's controls, raises Format whatever its Visible, and prints it only if
        ''' it is then visible. Returns whether it printed.
        ''' </summary>
        Private Function Emit(ByVal section As Section, ByVal record As Dictionary(Of String, Object)) As Boolean
            For Each control In section.Controls
                If control.SummaryType = "PageCount" Then
                    control.Text = If(control.SummaryRunning = SummaryRunning.All, CStr(Document.Pages.Count), TotalPages)
                ElseIf control.SummaryType = "SubTotal" Then
                    Dim sum As Decimal = 0
                    Dim number As Decimal
                    For n As Integer = CType(Sections(control.SummaryGroup), GroupHeader).Start To mRecords.Count - 1
                        If Decimal.TryParse(CStr(mRecords(n)(control.DataField)), NumberStyles.Number, CultureInfo.CurrentCulture, number) Then sum += number
                    Next
                    control.Text = sum.ToString(control.OutputFormat)
                ElseIf control.DataField <> "" AndAlso record.ContainsKey(control.DataField) Then
                    Dim value = record(control.DataField)
                    If TypeOf value Is IFormattable AndAlso control.OutputFormat <> "" Then
                        control.Text = CType(value, IFormattable).ToString(control.OutputFormat, Nothing)
                    Else
                        control.Text = CStr(value)
                    End If
                End If
            Next
            section.Bookmarks.Clear()
            section.RaiseFormat()
            If Not section.Visible Then Return False
            Dim line As String = section.Name
            If Not section.BackColor.IsEmpty Then line &= " [" & section.BackColor.Name & "]"
            For Each control In section.Controls
                If control.Visible AndAlso control.Text <> "" AndAlso Not TypeOf control Is Line Then
                    line &= vbTab & control.Name & "=" & control.Text
                End If
            Next
            mPage.Add(line)
            For Each bookmark In section.Bookmarks
                mPage.Add("Bookmark" & vbTab & bookmark)
            Next
            Return True
        End Function
    End Class

End Namespace
