Imports System.Web.UI

''' <summary>
''' data paging wrapper for bootstrap CSS version.
''' </summary>
Public Class BootstrapManualDataPager
  Inherits Control
  Implements IPostBackEventHandler

  ''' <summary>
  ''' An inclusive run of page indexes that renders as one group of buttons.
  ''' </summary>
  Private Class PageButtonsSegment
    Public StartPageIndex As Integer
    Public EndPageIndex As Integer

    Public Sub New(intStartPageIndex As Integer, intEndPageIndex As Integer)
      StartPageIndex = intStartPageIndex
      EndPageIndex = intEndPageIndex
    End Sub
  End Class

  Private Enum ButtonStateEnum
    Normal
    Active
    Disabled
  End Enum

  Private Const UL_CLASS As String = "pagination"
  Private Const LI_CLASS_NORMAL As String = "page-item"
  Private Const LI_CLASS_DISABLED As String = "page-item disabled"
  Private Const LI_CLASS_ACTIVE As String = "page-item active"
  Private Const A_CLASS As String = "page-link"
  Private Const FIRST_TEXT As String = "«"
  Private Const PREV_TEXT As String = "‹"
  Private Const NEXT_TEXT As String = "›"
  Private Const LAST_TEXT As String = "»"

  ''' <summary>
  ''' This is not kept in ViewState. It is set only by PerformPaging, so within a request it is 0
  ''' until PerformPaging runs.
  ''' </summary>
  Private m_intTotalRecords As Integer

  Public Event PagingUpdated As EventHandler

  ''' <summary> the zero-based index of the current page that's being shown </summary>
  <System.ComponentModel.Bindable(True)>
  <System.ComponentModel.DefaultValue(0)>
  Public Property CurrentPageIndex() As Integer
    Get
      Return CInt(If(ViewState("CurrentPageIndex"), 0))
    End Get
    Set(value As Integer)
      ViewState("CurrentPageIndex") = value
    End Set
  End Property
  ''' <summary> the number of records to show on each page(default is 20) </summary>
  <System.ComponentModel.DefaultValue(20)>
  Public Property RecordsPerPage() As Integer
    Get
      Return CInt(If(ViewState("RecordsPerPage"), 20))
    End Get
    Set(value As Integer)
      ViewState("RecordsPerPage") = value
    End Set
  End Property
  ''' <summary> the max number of page indexes(buttons) to display on either side of the current page number </summary>
  <System.ComponentModel.DefaultValue(3)>
  Public Property NumPageButtonsEitherSide() As Integer
    Get
      Return CInt(If(ViewState("NumPageButtonsEitherSide"), 3))
    End Get
    Set(value As Integer)
      ViewState("NumPageButtonsEitherSide") = value
    End Set
  End Property

  ''' <summary> the source data to page </summary>
  Public Function PerformPaging(Of T)(ieSource As IEnumerable(Of T)) As IEnumerable(Of T)
    'get the total overall results count; also frame the current page index as the nearest available value
    m_intTotalRecords = ieSource.Count
    ' For example, 45 records at 20 per page gives floor(44/20) = 2, so pages 0-2. Zero records
    ' still give page 0. RecordsPerPage must be above 0.
    Dim intLastPageIndex As Integer = Math.Floor((Math.Max(m_intTotalRecords - 1, 0)) / RecordsPerPage)
    ' Clamping here lets "Next" and "Last" (Integer.MaxValue) overshoot freely; the next
    ' PerformPaging pulls the index back into range.
    CurrentPageIndex = Math.Min(Math.Max(CurrentPageIndex, 0), intLastPageIndex)
    'return the records for the current page
    Return ieSource.Skip(CurrentPageIndex * RecordsPerPage).Take(RecordsPerPage)
  End Function

  ''' <summary> handles paging clicks on this client-defined control </summary>
  Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
    'get the max page index value
    Dim intFirstRecordNumber As Integer = CurrentPageIndex * RecordsPerPage
    Dim intLastRecordNumber As Integer = CurrentPageIndex * RecordsPerPage + RecordsPerPage
    Dim intLastPageIndex As Integer = Math.Floor((Math.Max(m_intTotalRecords - 1, 0)) / RecordsPerPage)
    Dim intNewValue As Integer
    ' Unknown or empty arguments, such as the one from the "..." item, leave the index unchanged
    ' but still raise PagingUpdated.
    If eventArgument = "First" Then
      'if the first button was clicked, move to the first index
      CurrentPageIndex = 0
    ElseIf eventArgument = "Prev" Then
      'if the prev button was clicked, reduce the current page index by 1
      If CurrentPageIndex > 0 Then CurrentPageIndex -= 1
    ElseIf eventArgument = "Next" Then
      'if the next button was clicked, increase level by 1
      CurrentPageIndex += 1
    ElseIf eventArgument = "Last" Then
      'if the last button was clicked, move to the last index
      CurrentPageIndex = Integer.MaxValue
    ElseIf Integer.TryParse(eventArgument, intNewValue) Then
      'save the new value if the requested index is valid
      CurrentPageIndex = intNewValue
    End If
    'call the event handler
    RaiseEvent PagingUpdated(Me, EventArgs.Empty)
  End Sub

  ''' <summary> renders the control to the output stream </summary>
  Protected Overrides Sub Render(writer As HtmlTextWriter)
    'get the max page index value
    Dim intLastPageIndex As Integer = Math.Floor((Math.Max(m_intTotalRecords - 1, 0)) / RecordsPerPage)
    'get the page index sets to display
    Dim lstPageButtonsSegments As List(Of PageButtonsSegment) = BuildPageButtonSegments()
    'begin rendering the output stream
    writer.AddAttribute(HtmlTextWriterAttribute.Class, UL_CLASS)
    writer.RenderBeginTag(HtmlTextWriterTag.Ul)
    ' Disabled items still get a postback href, because RenderButton always writes one.
    If CurrentPageIndex = 0 Then
      RenderButton(writer, FIRST_TEXT, ButtonStateEnum.Disabled, "First")
      RenderButton(writer, PREV_TEXT, ButtonStateEnum.Disabled, "Prev")
    Else
      'enable first/previous buttons
      RenderButton(writer, FIRST_TEXT, ButtonStateEnum.Normal, "First")
      RenderButton(writer, PREV_TEXT, ButtonStateEnum.Normal, "Prev")
    End If
    For intSegment As Integer = 0 To lstPageButtonsSegments.Count - 1
      For intIndex As Integer = lstPageButtonsSegments(intSegment).StartPageIndex To lstPageButtonsSegments(intSegment).EndPageIndex
        ' Labels show the zero-based index, so the first page reads "0".
        If CurrentPageIndex = intIndex Then
          'show the current active page
          RenderButton(writer, CStr(intIndex), ButtonStateEnum.Active, CStr(intIndex))
        Else
          'show this record page
          RenderButton(writer, CStr(intIndex), ButtonStateEnum.Normal, CStr(intIndex))
        End If
      Next intIndex
      ' A disabled "..." separates segments, with none after the last one.
      If intSegment < lstPageButtonsSegments.Count - 1 Then
        RenderButton(writer, "...", ButtonStateEnum.Disabled, String.Empty)
      End If
    Next intSegment
    ' Uses >= because the index is only clamped by PerformPaging.
    If CurrentPageIndex >= intLastPageIndex Then
      'disable next/last buttons
      RenderButton(writer, NEXT_TEXT, ButtonStateEnum.Disabled, "Next")
      RenderButton(writer, LAST_TEXT, ButtonStateEnum.Disabled, "Last")
    Else
      'enable next/last buttons
      RenderButton(writer, NEXT_TEXT, ButtonStateEnum.Normal, "Next")
      RenderButton(writer, LAST_TEXT, ButtonStateEnum.Normal, "Last")
    End If
    'end rendering the output stream
    writer.RenderEndTag()
  End Sub
  ''' <summary> renders a button to the output stream </summary>
  Private Sub RenderButton(writer As HtmlTextWriter, strText As String, bseState As ButtonStateEnum, strArgument As String)
    'begin li element
    Select Case bseState
      Case ButtonStateEnum.Normal : writer.AddAttribute(HtmlTextWriterAttribute.Class, LI_CLASS_NORMAL)
      Case ButtonStateEnum.Active : writer.AddAttribute(HtmlTextWriterAttribute.Class, LI_CLASS_ACTIVE)
      Case ButtonStateEnum.Disabled : writer.AddAttribute(HtmlTextWriterAttribute.Class, LI_CLASS_DISABLED)
      Case Else : Throw New ArgumentException("Invalid button state value", NameOf(bseState))
    End Select
    writer.RenderBeginTag(HtmlTextWriterTag.Li)
    'begin a element
    writer.AddAttribute(HtmlTextWriterAttribute.Class, A_CLASS)
    ' The argument is posted back to RaisePostBackEvent, so it must match the strings tested
    ' there.
    writer.AddAttribute(HtmlTextWriterAttribute.Href, Page.ClientScript.GetPostBackClientHyperlink(Me, strArgument))
    writer.RenderBeginTag(HtmlTextWriterTag.A)
    'write inner text
    writer.WriteEncodedText(strText)
    'end both the a and li elements
    writer.RenderEndTag()
    writer.RenderEndTag()
  End Sub

  ''' <summary> returns the list of page index segments to render on the control </summary>
  Private Function BuildPageButtonSegments() As List(Of PageButtonsSegment)
    'get the max page index value
    Dim intLastPageIndex As Integer = Math.Floor((Math.Max(m_intTotalRecords - 1, 0)) / RecordsPerPage)
    'get the number of related pages on either side of the current page that we want to show
    Dim intRecordSpan As Integer = Math.Max(NumPageButtonsEitherSide - 1, 0)
    ' With 3 either side, 21 pages and current page 10, the segments are 0-2, 7-13 and 18-20. A
    ' middle segment that runs below 0 or past the last page always overlaps an end segment and
    ' gets merged.
    Dim intLowerBound As Integer = Math.Min(CurrentPageIndex, intLastPageIndex) - NumPageButtonsEitherSide
    Dim intUpperBound As Integer = Math.Min(CurrentPageIndex, intLastPageIndex) + NumPageButtonsEitherSide
    Dim intOtherUpperBound As Integer = intLastPageIndex - NumPageButtonsEitherSide + 1
    ' The merges below index three segments, so NumPageButtonsEitherSide must be at least 1; with
    ' 0 the upper segment is never added.
    Dim lstSegments As New List(Of PageButtonsSegment)
    'add the lower part of the segment I.e. 0 - 4
    If intRecordSpan >= 0 Then lstSegments.Add(New PageButtonsSegment(0, intRecordSpan))
    'add the middle row segment i.e. 5 - 15
    lstSegments.Add(New PageButtonsSegment(intLowerBound, intUpperBound))
    'add the upper segment I.e. 16 - 20
    If intOtherUpperBound <= intLastPageIndex Then lstSegments.Add(New PageButtonsSegment(intOtherUpperBound, intLastPageIndex))
    'merge the segments I.e. if the middle one is expandible to the top or bottom, merge it with the next/previous ones.
    If lstSegments(1).EndPageIndex >= lstSegments(2).StartPageIndex Then
      lstSegments(1).EndPageIndex = lstSegments(2).EndPageIndex
      lstSegments.RemoveAt(2)
    End If
    ' When both merges apply, one segment 0 to the last page remains.
    If lstSegments(0).EndPageIndex >= lstSegments(1).StartPageIndex Then
      lstSegments(0).EndPageIndex = lstSegments(1).EndPageIndex
      lstSegments.RemoveAt(1)
    End If
    'return the segments
    Return lstSegments
  End Function

End Class
