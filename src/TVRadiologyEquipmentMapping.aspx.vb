' Lets a user map doctors to TV display rooms: existing mappings are listed in a repeater, and an
' entry panel adds or edits one, with saves and deletes going to the display-system business layer
' under the type "DOC". Hidden fields carry state across postbacks. hdnRoomSlNo and hdnDocCode
' hold the chosen room and doctor, hdnTmnSlNo holds the mapping being edited or deleted, and
' hdnHoCode holds the clinic of a row marked for deletion. Room and doctor are picked on the
' client from HTML lists that the shared LoadAjax method builds. Deletion takes two requests: the
' repeater's Delete command stores the keys and asks for confirmation, and btnDelete's server
' click then reads them back.
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.IO
Imports System.Web.HttpContext
Imports System.Web
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions

Partial Class DisplaySystem_TVRadiologyEquipmentMapping
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared by all handlers of one request for the session check, client-script injection and
    ''' nothing else stateful.
    ''' </summary>
    Dim _GenFun As New GenFunction
    Dim _TVDisplaySystemBLL As New TVDisplaySystemBLL
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before any data is loaded.
        _GenFun.CheckTVSession()
        ' Only the first request resets the hidden ids and binds the list; postbacks rely on view
        ' state for both.
        If IsPostBack = False Then
            hdnDoctorID.Value = 0
            hdnRoomID.Value = 0
            FillRepeater()
        End If
    End Sub
    ''' <summary>
    ''' Loads every mapping for the session clinic by passing empty filters; RptView_ItemCommand
    ''' passes a mapping number as the second filter to fetch one row. Errors are logged and
    ''' swallowed, so the page keeps whatever it showed before.
    ''' </summary>
    Public Sub FillRepeater()
        Try

            Dim dtMapping As DataTable = _TVDisplaySystemBLL.GetDisplayDoctorMapping(Session("HoCode"), "", "")
            ' Null and zero rows are treated alike: the empty-state panel is shown and the
            ' repeater is bound to Nothing so rows from an earlier bind disappear.
            If IsNothing(dtMapping) = True OrElse dtMapping.Rows.Count <= 0 Then
                DivView.Visible = True
                divAdd.Visible = True
                DivNoContent.Visible = True
                RptView.DataSource = Nothing
                RptView.DataBind()
            End If
            ' Mutually exclusive with the branch above, so exactly one of them runs.
            If (IsNothing(dtMapping) = False AndAlso dtMapping.Rows.Count > 0) Then
                DivView.Visible = True
                DivNoContent.Visible = False
                RptView.DataSource = dtMapping
                RptView.DataBind()
            End If
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Sub
    ''' <summary>
    ''' Reads the first hospital record to decide the dropdown's source. A non-central hospital gets
    ''' the full hospital list, locked. A central one gets the session user's groups, preselected to
    ''' the session clinic and locked when there is only one.
    ''' </summary>
    Private Sub FillClinic()
        Dim _HospitalBLL As New HospitalBLL
        Dim hospitaldto As New HospitalDto
        Dim objdto As New Criteria
        hospitaldto = _HospitalBLL.Retrieve(objdto)(0)
        If hospitaldto.CentralHospital = False Then
            ddlClinic.Enabled = False
            Dim dt As DataTable = _HospitalBLL.RetrieveAsDt()
            ddlClinic.DataSource = dt
            ddlClinic.DataValueField = "HospitalCode"
            ddlClinic.DataTextField = "HospitalName"
            ddlClinic.DataBind()
        Else
            Dim _UserProfileBLL As New UserProfileBLL
            Dim dt As DataTable = _UserProfileBLL.GetUserGroups(Session("UserCode"))
            If Not IsNothing(dt) Then
                ddlClinic.Enabled = True
                ddlClinic.DataSource = dt
                ddlClinic.DataValueField = "MH_CODE"
                ddlClinic.DataTextField = "MHC_DESC"
                ddlClinic.DataBind()
                If Not IsNothing(Session("HoCode")) Then
                    ddlClinic.SelectedValue = Session("HoCode").ToString.Trim
                End If
                If dt.Rows.Count = 1 Then
                    ddlClinic.Enabled = False
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Clearing hdnTmnSlNo matters: btSave_Click sends a mapping number only when it is non-blank,
    ''' so after this call the next save creates a new mapping instead of updating.
    ''' </summary>
    Public Sub ClearAll()

        txtDoctor.Value = String.Empty
        txtRoom.Value = String.Empty
        hdnDocCode.Value = String.Empty
        hdnRoomSlNo.Value = String.Empty
        hdnTmnSlNo.Value = String.Empty
    End Sub


    ''' <summary>
    ''' Checks room before doctor; each failed check shows a client warning, focuses the field and
    ''' stops without saving.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Try

            Dim dto As New TVDisplayRoomsMappingDto


            If hdnRoomSlNo.Value = "" Then
                _GenFun.RunScript(Me, "ShowError('Warning','Please select room');", False)
                txtRoom.Focus()
                Exit Sub
            End If
            If hdnDocCode.Value = "" Then
                _GenFun.RunScript(Me, "ShowError('Warning','Please select doctor');", False)
                txtDoctor.Focus()
                Exit Sub
            End If
            With dto
                ' Blank means a new mapping; a value here comes from the Edit command and makes
                ' the save an update.
                If Not hdnTmnSlNo.Value = "" Then
                    .TmnSlNo = hdnTmnSlNo.Value
                End If

                .MhCode = ddlClinic.SelectedValue
                .TrnSlNo = hdnRoomSlNo.Value.Trim
                .DoCode = hdnDocCode.Value.Trim
                .UserCode = Session("usercode")
                .RmdEdDate = Date.Now
            End With

            Dim msg As String = ""

            ' The returned value is converted to Boolean by the If below, so it has to read as
            ' True or False; anything else throws and ends in the log.
            msg = _TVDisplaySystemBLL.SaveDisplayRoomMapping(dto, "DOC")

            ' On success the form is cleared, the panel hidden and the list reloaded; on failure
            ' the panel stays open with the entered values.
            If msg Then
                ClearAll()

                _GenFun.RunScript(Me, "ShowError('Info','Data saved successfully');", False)
                divBackground.Visible = False
                divEntry.Visible = False
                FillRepeater()
            Else
                _GenFun.RunScript(Me, "ShowError('Error','error on saving');", True)
            End If

        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Hides the panel and reloads the list without clearing the fields; btnAdd_Click does the
    ''' clearing when the panel is reopened.
    ''' </summary>
    Protected Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        FillRepeater()
        divBackground.Visible = False
        divEntry.Visible = False

    End Sub



    ''' <summary>
    ''' CommandArgument carries the mapping number of the clicked row for both commands.
    ''' </summary>
    Protected Sub RptView_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptView.ItemCommand
        Try
            If e.CommandName = "Edit" Then
                divEntry.Visible = True
                divBackground.Visible = True
                ' The mapping number goes in as the second filter, so only that mapping is
                ' returned and the first row is used.
                Dim DtDr As DataTable = _TVDisplaySystemBLL.GetDisplayDoctorMapping(Session("HoCode"), e.CommandArgument.ToString(), "")

                If (IsNothing(DtDr) = False AndAlso DtDr.Rows.Count > 0) Then
                    ' The dropdown is bound before SelectedValue is set so the row's clinic code
                    ' is among the options; it also overrides the session clinic that FillClinic
                    ' preselects.
                    FillClinic()
                    hdnTmnSlNo.Value = e.CommandArgument.ToString()
                    ddlClinic.SelectedValue = DtDr.Rows(0)("MH_CODE")
                    txtRoom.Value = DtDr.Rows(0)("TRC_DISPLAYNAME")
                    hdnRoomSlNo.Value = DtDr.Rows(0)("TRN_SLNO")
                    txtDoctor.Value = DtDr.Rows(0)("DOC_NAME")
                    hdnDocCode.Value = DtDr.Rows(0)("DO_CODE")

                End If
            End If
            ' Nothing is deleted here. The row's clinic and mapping number are stored in hidden
            ' fields and the client is asked to confirm; btnDelete_ServerClick reads them on the
            ' next postback.
            If e.CommandName = "Delete" Then

                hdnHoCode.Value = CType(e.Item.FindControl("hdnMhCode"), HtmlControls.HtmlInputHidden).Value.Trim()
                hdnTmnSlNo.Value = e.CommandArgument.ToString()
                _GenFun.RunScript(Me, "confirmdelete();", True)
            End If

        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub btnDelete_ServerClick(sender As Object, e As EventArgs) Handles btnDelete.ServerClick
        Dim msg As String = ""
        Try
            ' Uses the keys stored by the Delete command, so it depends on those hidden fields
            ' surviving the confirm round trip.
            msg = _TVDisplaySystemBLL.DeleteDisplayRoomMapping(hdnTmnSlNo.Value.Trim, hdnHoCode.Value, Session("UserCode"), "DOC")


            If msg Then
                FillRepeater()
                ' Closes the confirmation dialog by clicking its jQuery UI close icon before the
                ' success message shows.
                _GenFun.RunScript(Me, "  $('.ui-icon-closethick').trigger('click');", True)
                _GenFun.RunScript(Me, "ShowError('Info','Deleted successfully');", False)
            Else
                _GenFun.RunScript(Me, "ShowError('Error','Error on deletion');", True)
            End If

        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' ClearAll runs first so hdnTmnSlNo is blank and the save that follows inserts.
    ''' </summary>
    Protected Sub btnAdd_Click(sender As Object, e As ImageClickEventArgs) Handles btnAdd.Click
        ClearAll()
        FillClinic()
        divBackground.Visible = True
        divEntry.Visible = True
        DivNoContent.Visible = False
        ddlClinic.Focus()
    End Sub

    ''' <summary>
    ''' Page method called from the client with the keys Type, ClinicId, SelId and sFilter. Being
    ''' shared, it reads the session through HttpContext.Current. It returns an HTML list whose
    ''' items call InsertDoctor or InsertRooms with the display name and code. A Type other than
    ''' "Doctor" or "Room" yields an empty string.
    ''' </summary>
    <System.Web.Services.WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim _dt As New DataTable
        Dim strHTML As New System.Text.StringBuilder

        strHTML.Append("")
        Try
            ' A missing session clinic returns a one-item red "Session expired" list instead of
            ' querying.
            If IsNothing(System.Web.HttpContext.Current.Session("HoCode")) = True Then
                strHTML.AppendLine("<Ul>")
                strHTML.AppendLine("<li><a><span style='color:red'>Session expired</span></a></li>")
                strHTML.AppendLine("</Ul>")
                Return strHTML.ToString()
            End If
            Select Case paramData("Type")
                Case "Doctor"
                    Dim _TVDisplaySystemBLL As New TVDisplaySystemBLL
                    ' The filter is upper-cased before it goes to the search, which takes it as a
                    ' parameter. For example, "o'neil" becomes "O'NEIL". Highlighting still uses
                    ' the raw filter.
                    _dt = _TVDisplaySystemBLL.GetDoctorsListByType(paramData("ClinicId"), paramData("SelId").Trim(), paramData("sFilter").ToUpper())
                    If _dt.Rows.Count > 0 Then
                        strHTML.AppendLine("<Ul>")
                        For Each dr As DataRow In _dt.Rows
                            strHTML.AppendLine("<li><a href=""javascript:void(0)"" onclick=""javascript:InsertDoctor('" & ScriptArgument(dr("DOC_NAME")) & "','" & ScriptArgument(dr("DO_CODE")) & "');"">" & HighlightMatch(dr("DOC_NAME").ToString, paramData("sFilter")) & "</a></li>")
                        Next
                        strHTML.AppendLine("</Ul>")
                    Else
                        strHTML.AppendLine("<Ul>")
                        strHTML.AppendLine("<li><a><span style='color:red'>No Doctor Found</span></a></li>")
                        strHTML.AppendLine("</Ul>")
                    End If
                Case "Room"
                    Dim _TVDisplaySystemBLL As New TVDisplaySystemBLL
                    _dt = _TVDisplaySystemBLL.GetTVConsultingRoomsforSearch(paramData("ClinicId"), paramData("sFilter").ToUpper(), paramData("SelId").Trim(), "DO")
                    ' Only rows of type 'DRC' are listed. The count is checked first because
                    ' CopyToDataTable throws when given no rows.
                    If _dt.Select("TRC_TYPE='DRC'").Count > 0 Then
                        Dim _dtRoom As DataTable = _dt.Select("TRC_TYPE='DRC'").CopyToDataTable()
                        If _dtRoom.Rows.Count > 0 Then
                            strHTML.AppendLine("<Ul>")
                            For Each dr As DataRow In _dtRoom.Rows
                                strHTML.AppendLine("<li><a href=""javascript:void(0)"" onclick=""javascript:InsertRooms('" & ScriptArgument(dr("TRC_DISPLAYNAME")) & "','" & ScriptArgument(dr("TRN_SLNO")) & "');"">" & HighlightMatch(dr("TRC_DISPLAYNAME").ToString, paramData("sFilter")) & "</a></li>")
                            Next
                            strHTML.AppendLine("</Ul>")
                        Else
                            strHTML.AppendLine("<Ul>")
                            strHTML.AppendLine("<li><a><span style='color:red'>No Room Found</span></a></li>")
                            strHTML.AppendLine("</Ul>")
                        End If
                    Else
                        strHTML.AppendLine("<Ul>")
                        strHTML.AppendLine("<li><a><span style='color:red'>No Room Found</span></a></li>")
                        strHTML.AppendLine("</Ul>")
                    End If
            End Select
            Return strHTML.ToString

        Catch ex As Exception
            Dim _GenFun As New GenFunction
            _GenFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The caller gets the text "0" instead of list markup when anything above throws.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Both strings are HTML-encoded before matching, so the match and the output work on the
    ''' encoded text. The match ignores case, but each hit is replaced with the filter's own casing.
    ''' Example: text "Dr Anand" with filter "an" matches "An" and "an" and gives "Dr
    ''' &lt;span&gt;an&lt;/span&gt;&lt;span&gt;an&lt;/span&gt;d", with the red style on both spans.
    ''' </summary>
    Private Shared Function HighlightMatch(ByVal text As String, ByVal filter As String) As String
        Dim encodedText As String = HttpUtility.HtmlEncode(text)
        Dim encodedFilter As String = HttpUtility.HtmlEncode(filter)
        ' An empty filter returns the encoded text unchanged, because an empty pattern would match
        ' at every position.
        If String.IsNullOrEmpty(encodedFilter) Then
            Return encodedText
        End If
        Return Regex.Replace(encodedText, Regex.Escape(encodedFilter), Function(m As Match) "<span style='color:red'>" & encodedFilter & "</span>", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' First escapes quotes and backslashes for the single-quoted JavaScript literal, then encodes
    ''' for the double-quoted onclick attribute. The order matters because the browser decodes the
    ''' attribute before the script is parsed. Convert.ToString turns DBNull into an empty string.
    ''' </summary>
    Private Shared Function ScriptArgument(ByVal value As Object) As String
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(Convert.ToString(value)))
    End Function
End Class
