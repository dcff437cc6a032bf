' Plain stand-in for the report engine and its viewer (namespace DataDynamics.ActiveReports), with
' only what rptSITZ, its layout and frmView use. It loads the layout, walks the DataSource rows,
' raises the sections' events, breaks groups and pages, fills bound fields and summaries, and keeps
' each page as the visible texts of its printed sections; the viewer shows them as lines of text.
' It draws and prints nothing.

Public Enum NewPage
    None
    Before
    After
    BeforeAfter
End Enum

Public Enum RepeatStyle
    None
    OnPage
    OnColumn
    All
    OnPageIncludeNoDetail
End Enum

Public Enum GroupKeepTogether
    None
    FirstDetail
    All
End Enum

Public Enum SummaryType
    None
    GrandTotal
    SubTotal
    PageTotal
    PageCount
End Enum

Public Enum SummaryRunning
    None
    Group
    All
End Enum

Public Class ARControl
    Public Name As String = ""
    Public Text As String = ""
    Public Visible As Boolean = True
End Class

Public Class Label
    Inherits ARControl
End Class

Public Class Line
    Inherits ARControl
End Class

Public Class Shape
    Inherits ARControl
End Class

Public Class TextBox
    Inherits ARControl

    Public DataField As String = ""
    Public OutputFormat As String = ""
    Public SummaryGroup As String = ""
    Public SummaryType As SummaryType
    Public SummaryRunning As SummaryRunning
    Private mobjValue As Object

    ''' <summary>Setting the value sets the text, in OutputFormat where the value is a number.</summary>
    Public Property Value As Object
        Get
            Return mobjValue
        End Get
        Set(ByVal objValue As Object)
            mobjValue = objValue
            Text = If(OutputFormat <> "" AndAlso IsNumeric(objValue), Format(objValue, OutputFormat), Convert.ToString(objValue))
        End Set
    End Property
End Class

Public Class Section
    Public Name As String = ""
    Public NewPage As NewPage
    Public ReadOnly Controls As New List(Of ARControl)
    Public Event Format As EventHandler
    Public Event BeforePrint As EventHandler
    Public Event AfterPrint As EventHandler

    Friend Sub RaiseFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub

    Friend Sub RaiseBeforePrint()
        RaiseEvent BeforePrint(Me, EventArgs.Empty)
    End Sub

    Friend Sub RaiseAfterPrint()
        RaiseEvent AfterPrint(Me, EventArgs.Empty)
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

    ''' <summary>A new group starts where this column's value changes, and so do the groups inside it.</summary>
    Public DataField As String = ""
    Public GroupKeepTogether As GroupKeepTogether
    Public KeepTogether As Boolean
    ''' <summary>Other than None: the header prints again at the top of each further page of its group.</summary>
    Public RepeatStyle As RepeatStyle
End Class

Public Class Detail
    Inherits Section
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

Public Class SectionCollection
    Inherits ObjectModel.KeyedCollection(Of String, Section)

    Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
        Return item.Name
    End Function
End Class

''' <summary>One page: for each printed section, its name under the key "" and the text of each visible control.</summary>
Public Class Page
    Inherits List(Of Dictionary(Of String, String))
End Class

Public Class Printer
    Public Landscape As Boolean
End Class

Public Class Document
    Public ReadOnly Printer As New Printer
    Public ReadOnly Pages As New List(Of Page)
End Class

Public Class ActiveReport

    Public Event DataInitialize As EventHandler
    Public ReadOnly Sections As New SectionCollection
    Public ReadOnly Document As New Document
    Public DataSource As Object

    Private mdtbData As DataTable
    Private mlstHeaders As List(Of GroupHeader)
    Private mintStartRow() As Integer
    Private mintStartPage() As Integer
    Private mintGroupNo() As Integer
    ''' <summary>The number of pages of each group, one entry for each time it starts, from the first pass.</summary>
    Private mlstPageCounts() As List(Of Integer)
    Private mblnCounting As Boolean
    Private mblnBreak As Boolean
    Private mblnBody As Boolean

    ''' <summary>
    ''' Reads the layout resource of t's assembly: one element for each section, holding one element
    ''' for each control; the tags name the types and the attributes set the fields of their names.
    ''' </summary>
    Public Sub LoadLayout(ByVal t As Type, ByVal strResource As String)
        For Each xmlSection As XElement In XDocument.Load(t.Assembly.GetManifestResourceStream(strResource)).Root.Elements
            Dim secNew As Section = CType(fncMake(xmlSection), Section)
            For Each xmlControl As XElement In xmlSection.Elements
                secNew.Controls.Add(CType(fncMake(xmlControl), ARControl))
            Next
            Sections.Add(secNew)
        Next
    End Sub

    Private Shared Function fncMake(ByVal xmlItem As XElement) As Object
        Dim objItem As Object = Activator.CreateInstance(Type.GetType(GetType(ActiveReport).Namespace & "." & xmlItem.Name.LocalName))
        For Each xmlAttr As XAttribute In xmlItem.Attributes
            Dim fldItem As Reflection.FieldInfo = objItem.GetType.GetField(xmlAttr.Name.LocalName)
            fldItem.SetValue(objItem, If(fldItem.FieldType.IsEnum, [Enum].Parse(fldItem.FieldType, xmlAttr.Value),
                                         Convert.ChangeType(xmlAttr.Value, fldItem.FieldType)))
        Next
        Return objItem
    End Function

    ''' <summary>
    ''' Prints the DataSource table into Document.Pages. A first pass counts the pages of each group,
    ''' so that a page count is known before its group's header prints; the second keeps the pages.
    ''' </summary>
    Public Sub Run()
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        mdtbData = CType(DataSource, DataTable)
        mlstHeaders = Sections.OfType(Of GroupHeader).ToList
        Dim lstFooters As List(Of GroupFooter) = Sections.OfType(Of GroupFooter).Reverse.ToList
        Dim intGroups As Integer = mlstHeaders.Count
        Dim intLast As Integer = mdtbData.Rows.Count - 1
        mlstPageCounts = Enumerable.Range(0, intGroups).Select(Function(i) New List(Of Integer)).ToArray
        For Each blnCounting As Boolean In {True, False}
            mblnCounting = blnCounting
            Document.Pages.Clear()
            ReDim mintStartRow(intGroups), mintStartPage(intGroups), mintGroupNo(intGroups)
            subNewPage(0, 0)
            subPrint(Sections.OfType(Of ReportHeader).First, 0, 0)
            For r As Integer = 0 To intLast
                Dim intBreak As Integer = 0
                If r > 0 Then
                    Dim drNow As DataRow = mdtbData.Rows(r)
                    Dim drLast As DataRow = mdtbData.Rows(r - 1)
                    intBreak = mlstHeaders.FindIndex(Function(h) h.DataField <> "" AndAlso Not drNow(h.DataField).Equals(drLast(h.DataField)))
                    If intBreak < 0 Then intBreak = intGroups
                    For i As Integer = intGroups - 1 To intBreak Step -1
                        subPrintFooter(lstFooters(i), i, r - 1)
                    Next
                End If
                For i As Integer = intBreak To intGroups - 1
                    subPrint(mlstHeaders(i), r, i, i)
                Next
                subPrint(Sections.OfType(Of Detail).First, r, intGroups)
            Next
            If intLast >= 0 Then
                For i As Integer = intGroups - 1 To 0 Step -1
                    subPrintFooter(lstFooters(i), i, intLast)
                Next
            End If
            subPrint(Sections.OfType(Of ReportFooter).First, intLast, 0)
            subPrint(Sections.OfType(Of PageFooter).First, intLast, 0)
        Next
    End Sub

    Private Sub subPrintFooter(ByVal secFooter As GroupFooter, ByVal intGroup As Integer, ByVal r As Integer)
        subPrint(secFooter, r, intGroup + 1)
        If mblnCounting Then mlstPageCounts(intGroup).Add(Document.Pages.Count - mintStartPage(intGroup) + 1)
    End Sub

    ''' <summary>
    ''' Ends the page, if any, with its footer, and starts the next with the page header and the
    ''' headers of the first intOpen groups that repeat.
    ''' </summary>
    Private Sub subNewPage(ByVal r As Integer, ByVal intOpen As Integer)
        mblnBreak = False
        mblnBody = False
        If Document.Pages.Count > 0 Then subPrint(Sections.OfType(Of PageFooter).First, r, 0)
        Document.Pages.Add(New Page)
        subPrint(Sections.OfType(Of PageHeader).First, r, 0)
        For i As Integer = 0 To intOpen - 1
            If mlstHeaders(i).RepeatStyle <> RepeatStyle.None Then subPrint(mlstHeaders(i), r, 0)
        Next
    End Sub

    ''' <summary>
    ''' Prints a section for row r: a new page first where one is due (intOpen groups stay open on
    ''' it), then binding, Format, BeforePrint, the page, and AfterPrint, a header printed again on a
    ''' new page too. intStart is the group whose header starts it here.
    ''' </summary>
    Private Sub subPrint(ByVal secPrint As Section, ByVal r As Integer, ByVal intOpen As Integer,
                         Optional ByVal intStart As Integer = -1)
        If mblnBreak OrElse ((secPrint.NewPage And NewPage.Before) <> 0 AndAlso mblnBody) Then subNewPage(r, intOpen)
        If intStart >= 0 Then
            mintStartRow(intStart) = r
            mintStartPage(intStart) = Document.Pages.Count
            mintGroupNo(intStart) += 1
        End If
        For Each txtBound As TextBox In secPrint.Controls.OfType(Of TextBox)
            subBind(txtBound, r)
        Next
        secPrint.RaiseFormat()
        secPrint.RaiseBeforePrint()
        Dim dicTexts As New Dictionary(Of String, String) From {{"", secPrint.Name}}
        For Each ctlShown As ARControl In secPrint.Controls.Where(Function(c) c.Visible)
            dicTexts(ctlShown.Name) = ctlShown.Text
        Next
        Document.Pages.Last.Add(dicTexts)
        secPrint.RaiseAfterPrint()
        mblnBreak = (secPrint.NewPage And NewPage.After) <> 0
        If TypeOf secPrint Is Detail OrElse TypeOf secPrint Is GroupFooter Then mblnBody = True
    End Sub

    ''' <summary>
    ''' SubTotal: the sum of DataField over the rows of SummaryGroup so far. PageCount: the page
    ''' within SummaryGroup (SummaryRunning Group), or its number of pages. Else the DataField of row r.
    ''' </summary>
    Private Sub subBind(ByVal txtBound As TextBox, ByVal r As Integer)
        Dim g As Integer = mlstHeaders.FindIndex(Function(h) h.Name = txtBound.SummaryGroup)
        Select Case txtBound.SummaryType
            Case SummaryType.SubTotal
                txtBound.Value = Enumerable.Range(mintStartRow(g), r - mintStartRow(g) + 1).Sum(
                    Function(k) CDec(mdtbData.Rows(k)(txtBound.DataField)))
            Case SummaryType.PageCount
                If txtBound.SummaryRunning = SummaryRunning.Group Then
                    txtBound.Value = Document.Pages.Count - mintStartPage(g) + 1
                Else
                    txtBound.Value = If(mblnCounting, 1, mlstPageCounts(g)(mintGroupNo(g) - 1))
                End If
            Case Else
                If mdtbData.Columns.Contains(txtBound.DataField) Then txtBound.Value = mdtbData.Rows(r)(txtBound.DataField)
        End Select
    End Sub

End Class

Namespace Viewer

    ''' <summary>Shows the pages of Document, a line for each printed section, when it becomes visible.</summary>
    Public Class Viewer
        Inherits System.Windows.Forms.TextBox

        Public Document As Document

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            WordWrap = False
            ScrollBars = System.Windows.Forms.ScrollBars.Both
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible OrElse Document Is Nothing Then Return
            Dim sbText As New Text.StringBuilder
            For p As Integer = 0 To Document.Pages.Count - 1
                sbText.AppendLine($"---- {p + 1} / {Document.Pages.Count} ----")
                For Each dicTexts As Dictionary(Of String, String) In Document.Pages(p)
                    Dim strLine As String = String.Join("  ", dicTexts.Where(Function(kv) kv.Key <> "" AndAlso kv.Value.Trim <> "").Select(Function(kv) kv.Value))
                    If strLine <> "" Then sbText.AppendLine(strLine)
                Next
            Next
            Text = sbText.ToString
            [Select](0, 0)
        End Sub
    End Class

End Namespace
