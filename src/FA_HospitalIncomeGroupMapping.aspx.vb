Imports Cylaza.Sysatro.CAS.Core
Imports System.Data
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.Services
Imports System.Text

Partial Public Class FA_HospitalIncomeGroupMapping
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Both helpers are shared by every handler. _genFun checks the session, logs, and emits client
    ''' script; _FAInterfaceBLL loads and saves the hospital income-group mapping rows.
    ''' </summary>
    Dim _genFun As New GenFunction
    Dim _FAInterfaceBLL As New Cylaza.Sysatro.CAS.Domain.FAInterfaceBLL

#Region "Page Events"

    ''' <summary>
    ''' Every request picks a client visibility mode from the counts that FillMarkedStatus stores in
    ''' the three buttons' Value. For example, pending 0 and marked 5 gives 'T', while pending 2
    ''' gives 'A'.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            _genFun.CheckSession()

            If Not IsPostBack Then
                FillMarkedStatus()
                _genFun.RunScript(Me, "SetVisibility('N')", True)

            End If

            ' The total is tested first, so a blank or zero total never reaches the numeric
            ' comparisons below. Those comparisons rely on VB converting the string values to
            ' numbers.
            If btnTotal.Value = "" Or btnTotal.Value = "0" Then

                _genFun.RunScript(Me, "SetVisibility('N')", True)

            ElseIf btnMarkPending.Value = 0 AndAlso btnMarked.Value > 0 Then

                _genFun.RunScript(Me, "SetVisibility('T')", True)

            Else

                _genFun.RunScript(Me, "SetVisibility('A')", True)

            End If

        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: Page_Load:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the pending set. If it is empty, a script clicks btnTotal so the total set is shown
    ''' instead.
    ''' </summary>
    Protected Sub btnMarkPending_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMarkPending.ServerClick
        Try

            ' Paging is reset before binding so a newly chosen set starts on its first page.
            grdMarking.PageIndex = 0
            If FillRepeater(True) = True Then

                _genFun.RunScript(Me, "SetActiveButtonClass('btnMarkPending');", True)
                ' hdnAttrId remembers the active tab across postbacks. Paging, View and Clear read
                ' it through FillRepeaterByStatus to reload the same set.
                hdnAttrId.Value = "btnMarkPending"
                ' The tab load passes no keyword, so the search box is emptied to match what is
                ' shown.
                txtSearch.Value = Nothing
            Else
                _genFun.RunScript(Me, "$('#btnTotal').trigger('click')", True)
            End If
        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: btnMarkPending_ServerClick:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the set that FillMarkedStatus counts as marked: the typ False flag with an empty all
    ''' value.
    ''' </summary>
    Protected Sub btnMarked_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMarked.ServerClick
        Try

            grdMarking.PageIndex = 0
            FillRepeater(False)
            _genFun.RunScript(Me, "SetActiveButtonClass('btnMarked');", True)
            hdnAttrId.Value = "btnMarked"
            txtSearch.Value = Nothing
        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: btnMarked_ServerClick:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the total set: the typ False flag with "ALL".
    ''' </summary>
    Protected Sub btnTotal_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTotal.ServerClick
        Try

            grdMarking.PageIndex = 0
            FillRepeater(False, "ALL")
            _genFun.RunScript(Me, "SetActiveButtonClass('btnTotal');", True)
            hdnAttrId.Value = "btnTotal"
            txtSearch.Value = Nothing
        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: btnTotal_ServerClick:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DTO per row of the grid's current page only and sends the whole list in one call.
    ''' A row's account code is sent only when both the hidden code and the visible text are
    ''' non-blank. For example, a hidden code "12" with a cleared text box sends "".
    ''' </summary>
    Protected Sub btsave_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.ServerClick
        Dim resultData As Object
        Dim PMapList As List(Of Cylaza.Sysatro.CAS.Core.FAAccountMapDto) = New List(Of Cylaza.Sysatro.CAS.Core.FAAccountMapDto)()
        Dim iLoop As Integer
        Dim oExp As Cylaza.Sysatro.CAS.Core.FAAccountMapDto
        Dim objGenFunct As GenFunction

        Try

            With grdMarking
                For iLoop = 0 To grdMarking.Rows.Count - 1
                    oExp = New Cylaza.Sysatro.CAS.Core.FAAccountMapDto

                    If CType(.Rows(iLoop).FindControl("hdnAccCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim <> "" AndAlso _
                        CType(.Rows(iLoop).FindControl("txtAccount"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim <> "" Then

                        oExp.AccountCode1 = CType(.Rows(iLoop).FindControl("hdnAccCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                    Else
                        oExp.AccountCode1 = ""
                    End If

                    ' Every row is tagged with the hospital code held in the session.
                    oExp.HospitalCode = Session("HoCode")
                    oExp.MainCode = CType(.Rows(iLoop).FindControl("hdnIncomeGrpCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                    PMapList.Add(oExp)

                Next
            End With


            resultData = _FAInterfaceBLL.SaveHospitalIncomeGroupMapping(PMapList)

            ' The result is treated as an outcome only when it is a Boolean. Any other returned
            ' type shows no message.
            If TypeOf (resultData) Is Boolean Then
                If resultData Then
                    _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully')", True)

                    ' Counts are refreshed first so the tab badges reflect the saved mapping
                    ' before the grid is rebound.
                    FillMarkedStatus()

                    'Display Updated Record
                    FillRepeater(False)
                    grdMarking.PageIndex = 0
                    ' These scripts are queued in order: a click on btnTotal, which posts back to
                    ' btnTotal_ServerClick, then the marked-tab highlight.
                    _genFun.RunScript(Me, "$('#btnTotal').trigger('click')", True)
                    _genFun.RunScript(Me, "SetActiveButtonClass('btnMarked');", True)
                    hdnAttrId.Value = "btnMarked"

                Else
                    _genFun.RunScript(Me, "ShowError('Error','There is an Error')", True)
                End If
            End If

        Catch ex As Exception
            objGenFunct = New GenFunction

            objGenFunct.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                        & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl _
                                        , ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','There is an Error')", True)
        End Try

    End Sub


    ''' <summary>
    ''' Blocks paging while the current page has edits. A row counts as changed only when the hidden
    ''' code differs from hdnAccNewCode and the text also differs from hdnAccNewDesc. For example,
    ''' "12" vs "15" and "Cash" vs "Bank" stops the page change, but a change to only one of the
    ''' pairs does not.
    ''' </summary>
    Protected Sub grdMarking_PageIndexChanging(ByVal sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdMarking.PageIndexChanging
        Dim iLoop As Integer
        Try

            With grdMarking

                ' Check for Changes
                For iLoop = 0 To grdMarking.Rows.Count - 1

                    If CType(.Rows(iLoop).FindControl("hdnAccCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim <> CType(.Rows(iLoop).FindControl("hdnAccNewCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim _
                        AndAlso CType(.Rows(iLoop).FindControl("txtAccount"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim <> CType(.Rows(iLoop).FindControl("hdnAccNewDesc"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim Then

                        ' The warning is emitted and the highlight is restored, then the handler
                        ' exits without changing PageIndex, so the grid stays where it was.
                        _genFun.RunScript(Me, "ShowError('Warning', 'Please save changes before leaving page!')", False)
                        _genFun.RunScript(Me, "SetActiveButtonClass('" & hdnAttrId.Value & "');", True)
                        Exit Sub

                    End If

                Next

            End With

            ' The new index is set before rebinding, and the current search text is passed so the
            ' keyword filter persists across pages.
            grdMarking.PageIndex = e.NewPageIndex
            FillRepeaterByStatus(txtSearch.Value)

        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: grdMarking_PageIndexChanging:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the active tab filtered by the search text and keeps the current page index.
    ''' </summary>
    Protected Sub btnView_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.ServerClick
        Try

            FillRepeaterByStatus(txtSearch.Value)

        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: btnView_ServerClick:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter and returns to page one before reloading the active tab unfiltered.
    ''' </summary>
    Protected Sub btnClear_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.ServerClick
        Try

            txtSearch.Value = Nothing
            grdMarking.PageIndex = 0
            FillRepeaterByStatus(txtSearch.Value)

        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("FA_HospitalIncomeGroupMarking: btnClear_ServerClick:" & ex.Message, Nothing, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Page method for account autocomplete that returns an HTML list. Len of a missing session
    ''' value is 0, so an absent UserCode yields the "Session Expired" item. Only Type "Account" is
    ''' handled; any other type returns an empty string.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String

        Dim oFAInterfaceBLL As New Cylaza.Sysatro.CAS.Domain.FAInterfaceBLL
        Dim objDT As DataTable
        Dim sType As String
        Dim oRow As DataRow
        Dim sReturnString As New StringBuilder
        Try
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                sReturnString.AppendLine("<Ul>")
                sReturnString.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                sReturnString.AppendLine("</Ul>")
                Return sReturnString.ToString
            End If
            sType = paramData("Type")
            Select Case sType
                Case "Account"
                    objDT = oFAInterfaceBLL.GetAccountMaster(paramData("sFilter"))
                    If objDT.Rows.Count > 0 Then
                        sReturnString.AppendLine("<Ul>")
                    End If
                    For Each oRow In objDT.Rows
                        ' Each item's link calls SelectAccount with the description, the account
                        ' code and the caller's control id. Text values go through
                        ' ScriptUrlArgument because they sit in a JavaScript string inside a
                        ' double-quoted href. NACC_CODE is written bare, as a number.
                        sReturnString.AppendLine("<li><a href=""javascript:SelectAccount('" & _
                                                ScriptUrlArgument(oRow("CACC_DESC").ToString) & "'," & oRow("NACC_CODE") & ",'" & ScriptUrlArgument(paramData("CtrlId")) & "');"">" & _
                                                HighlightMatch(oRow("CACC_DESC").ToString, paramData("sFilter")) & "</a></li>")
                    Next
                    ' An empty result returns a single "No Data Found" item rather than an empty
                    ' string, so the client always receives a list.
                    If objDT.Rows.Count > 0 Then
                        sReturnString.AppendLine("</Ul>")
                    Else
                        sReturnString.AppendLine("<Ul>")
                        sReturnString.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sReturnString.AppendLine("</Ul>")
                    End If
            End Select
            Return sReturnString.ToString
        Catch ex As Exception
            Dim objgenfunc As New GenFunction
            objgenfunc.AddToLogFile("Failed to LoadAjax :" & ex.Message, Nothing, "", "")
            ' On failure the client receives this fixed text in place of the list.
            Return "Error Happens"
        End Try
    End Function

    Private Shared Function ScriptUrlArgument(ByVal value As String) As String
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(value).Replace("%", "\u0025"))
    End Function

    ''' <summary>
    ''' Wraps each case-insensitive occurrence of the filter in a red span and HTML-encodes all
    ''' text. Regex.Escape makes characters such as "." literal. For example, "Cash Account" with
    ''' "acc" gives "Cash &lt;span style='color:red'&gt;Acc&lt;/span&gt;ount". An empty filter
    ''' matches at every position, producing empty spans.
    ''' </summary>
    Private Shared Function HighlightMatch(ByVal text As String, ByVal filter As String) As String
        Dim sb As New StringBuilder
        Dim last As Integer = 0
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, System.Text.RegularExpressions.Regex.Escape(filter), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sb.Append(HttpUtility.HtmlEncode(text.Substring(last, m.Index - last)))
            sb.Append("<span style='color:red'>" & HttpUtility.HtmlEncode(m.Value) & "</span>")
            ' last marks the end of the previous match, so the next iteration encodes only the gap
            ' between matches.
            last = m.Index + m.Length
        Next
        ' Appends the tail after the final match, or the whole text when nothing matched.
        sb.Append(HttpUtility.HtmlEncode(text.Substring(last)))
        Return sb.ToString
    End Function

#End Region

#Region "All Functions"

    ''' <summary>
    ''' Binds the session hospital's rows for one set. typ True is the pending set; all "ALL" is the
    ''' total set; any keyword is passed through. It returns True when rows were bound. On no rows
    ''' it binds Nothing to empty the grid and warns. If an exception is logged, the function falls
    ''' through and returns False, the Boolean default.
    ''' </summary>
    Public Function FillRepeater(ByVal typ As Boolean, Optional ByVal all As String = "", Optional ByVal strKeywd As String = Nothing) As Boolean
        Try
            Dim oRsData As DataTable

            oRsData = _FAInterfaceBLL.GetHospitalIncomeGroupMapping(Session("HoCode"), typ, all, strKeywd)

            If oRsData.Rows.Count > 0 Then
                grdMarking.DataSource = oRsData
                grdMarking.DataBind()
                Return True

            Else
                grdMarking.DataSource = Nothing
                grdMarking.DataBind()
                _genFun.RunScript(Me, "ShowError('Warning','No data Found');", False)
                Return False

            End If
        Catch ex As Exception
            Dim objGenFunct As New GenFunction
            objGenFunct.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                        & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl _
                                        , ex, "", "")
        End Try
    End Function

    ''' <summary>
    ''' Runs the same three queries as the tabs, with no keyword. It stores each row count in the
    ''' matching button's Value, which Page_Load reads to choose visibility.
    ''' </summary>
    Public Sub FillMarkedStatus()

        Dim objPending As DataTable
        Dim objMarked As DataTable
        Dim objTotal As DataTable
        Try

            objPending = _FAInterfaceBLL.GetHospitalIncomeGroupMapping(Session("HoCode"), True, "", Nothing)

            btnMarkPending.Value = objPending.Rows.Count

            objMarked = _FAInterfaceBLL.GetHospitalIncomeGroupMapping(Session("HoCode"), False, "", Nothing)
            btnMarked.Value = objMarked.Rows.Count


            objTotal = _FAInterfaceBLL.GetHospitalIncomeGroupMapping(Session("HoCode"), False, "ALL", Nothing)
            btnTotal.Value = objTotal.Rows.Count

        Catch ex As Exception
            Dim objGenFunct As New GenFunction
            objGenFunct.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                        & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl _
                                        , ex, "", "")

        End Try

    End Sub

    ''' <summary>
    ''' DBNull gives an empty string; any other value is converted with CDate and formatted as
    ''' dd/MM/yyyy.
    ''' </summary>
    Protected Function DateNULLcheck(ByVal ObjDate) As String
        If IsDBNull(ObjDate) Then
            Return ""
        Else
            Dim genFun As New GenFunction
            Return genFun.GetDateString(CDate(ObjDate), "dd/MM/yyyy")
        End If
    End Function

    ''' <summary>
    ''' Reloads whichever set hdnAttrId names, with the given keyword. An empty or unrecognised
    ''' value matches no case, so the grid is left as it was.
    ''' </summary>
    Public Sub FillRepeaterByStatus(Optional ByVal strKeywd As String = Nothing)
        Try
            Select Case hdnAttrId.Value

                Case "btnMarkPending"
                    FillRepeater(True, , strKeywd)
                    _genFun.RunScript(Me, "SetActiveButtonClass('btnMarkPending');", True)
                    hdnAttrId.Value = "btnMarkPending"

                Case "btnMarked"
                    FillRepeater(False, , strKeywd)
                    _genFun.RunScript(Me, "SetActiveButtonClass('btnMarked');", True)
                    hdnAttrId.Value = "btnMarked"

                Case "btnTotal"

                    FillRepeater(False, "ALL", strKeywd)
                    _genFun.RunScript(Me, "SetActiveButtonClass('btnTotal');", True)
                    hdnAttrId.Value = "btnTotal"
            End Select

        Catch ex As Exception
            Dim objGenFunct As New GenFunction
            objGenFunct.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                        & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl _
                                        , ex, "", "")

        End Try
    End Sub

    ''' <summary>
    ''' DBNull gives "". The length test uses the trimmed string, but the cut is taken from the
    ''' untrimmed one. For example, "  ABCDEF" with Len 5 has a trimmed length of 6, so it returns "
    ''' ABC". The Len parameter hides VB's Len function inside this method.
    ''' </summary>
    Protected Function TrimString(ByVal obj As Object, ByVal Len As Integer) As String
        If IsDBNull(obj) Then
            Return ""
        ElseIf obj.ToString.Trim.Length > Len Then
            Return obj.ToString.Substring(0, Len)
        Else
            Return obj.ToString
        End If
    End Function

#End Region

End Class
