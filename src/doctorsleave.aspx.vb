' Serves a front-desk page that searches doctors' leave records by doctor, department and a date
' range. Results appear in a paged grid and can be downloaded as an Excel file. The search button
' checks the boxes and resets to the first page. DoctorLeaveSearch then turns the selections into
' an SQL condition string, passes it to DoctorBLL.GetDoctorsLeave and binds the returned table.
' Paging and export call that same method again, so every request re-runs the query from the
' current control values. Page_Load fills both drop-downs only on the first request, and handlers
' queue client scripts through GenFunction.RunScript to show or hide parts of the page.
Imports System.Data
Imports System.IO
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' The page's controls are the protected WithEvents fields below, and the Handles clauses wire
''' button, grid and load events to its methods.
''' </summary>
Public Class FrontDesk_Doctors_Leave
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManger1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' Posted back from the browser, and read by DoctorLeaveSearch as the number of grid rows per
    ''' page.
    ''' </summary>
    Protected WithEvents hidHeight As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents cmbDoctor As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents txtLeaveFrom As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtLeaveTo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents cmbDepartment As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents btnDocLeaveSearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClear As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents PatientSearch As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents grdDoctorsLeaveSearch As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btnExportExcel As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divdemmy As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents frmDoctorSearch As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Helper that all handlers use for client scripts, date parsing and logging; a new one is made
    ''' with each page instance.
    ''' </summary>
    Dim _genFunction As New GenFunction

    ''' <summary>
    ''' Resets the page to its start state. It hides the result area, unbinds the grid, puts both
    ''' lists back on the empty --Select-- entry at index 0 and clears the dates, then asks the
    ''' client to run calender() again.
    ''' </summary>
    Protected Sub btnexit_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.ServerClick
        _genFunction.RunScript(Me, "$('#SearchListGridDiv').hide();", True)
        grdDoctorsLeaveSearch.DataSource = Nothing
        grdDoctorsLeaveSearch.DataBind()
        cmbDoctor.SelectedIndex = 0
        cmbDepartment.SelectedIndex = 0
        txtLeaveFrom.Value = ""
        txtLeaveTo.Value = ""
        _genFunction.RunScript(Me, "calender() ", False)
    End Sub

    ''' <summary>
    ''' At least one of the four boxes must be filled. A doctor or department left on --Select--
    ''' counts as empty because that entry's value is the empty string.
    ''' </summary>
    Protected Sub btnDocLeaveSearch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDocLeaveSearch.Click
        Dim FromDateValue As New DateTime
        Dim ToDateValue As New DateTime
        If cmbDoctor.Value.Trim.Length = 0 And txtLeaveFrom.Value.Trim.Length = 0 And txtLeaveTo.Value.Trim.Length = 0 And cmbDepartment.Value.Trim.Length = 0 Then
            _genFunction.RunScript(Me, "ShowError('Warning','Please enter atleast one criteria');", False)
            _genFunction.RunScript(Me, "  $('#SearchListGridDiv').hide();$('#divdemmy').hide();", False)
            cmbDoctor.Focus()
            Exit Sub
        End If
        ' The order check runs only when both dates are filled. The result of ConvertToDate is not
        ' checked here, because DoctorLeaveSearch repeats the format check. A From date later than
        ' the To date stops the search.
        If txtLeaveFrom.Value.Trim.Length > 0 And txtLeaveTo.Value.Trim.Length > 0 Then
            _genFunction.ConvertToDate(txtLeaveFrom.Value, FromDateValue, "dd/MM/yyyy")
            _genFunction.ConvertToDate(txtLeaveTo.Value, ToDateValue, "dd/MM/yyyy")
            If Date.Compare(FromDateValue, ToDateValue) > 0 Then
                _genFunction.RunScript(Me, "ShowError('Warning','Please enter valid from and to date');", False)
                _genFunction.RunScript(Me, "  $('#SearchListGridDiv').hide();$('#divdemmy').hide();", False)
                txtLeaveFrom.Focus()
                Exit Sub
            End If
        End If
        ' A new search starts on page one, so a page number left from an earlier, longer result is
        ' not applied to the new rows.
        grdDoctorsLeaveSearch.PageIndex = 0
        _genFunction.RunScript(Me, "$('#ui-datepicker-div').hide();", True)
        DoctorLeaveSearch()
    End Sub

    ''' <summary>
    ''' Shows sMessage in divMessage, or empties and hides it when sMessage is empty; with bAutoHide
    ''' the message fades out after 6000 ms. The key joins a second-precision timestamp with Rnd so
    ''' two messages in one request get different keys, since ScriptManager skips a block whose key
    ''' it already holds.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)

        Dim sScript As String
        If sMessage = "" Then
            sScript = "$('#divMessage').html('').hide();"
        Else
            sScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide Then sScript = sScript & "$('#divMessage').delay(6000).fadeOut('slow');"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(500), sScript, True)

    End Sub

    ''' <summary>
    ''' Builds the filter, runs the query and binds or clears the grid. It is called from the search
    ''' button, from paging and from the export, and reads the boxes each time, so the grid reflects
    ''' the current control values together with the grid's PageIndex and PageSize.
    ''' </summary>
    Private Sub DoctorLeaveSearch()
        Dim DoctorBll As New DoctorBLL
        Dim CriteriaStr As String = ""
        Dim DoctorLeaveDt As New DataTable
        Dim NumberOfRows As Integer
        Dim LeaveFromDate As Date
        Dim LeaveToDate As Date
        Dim CurrentDate As Date = Date.Today
        ' Default window when both dates are empty: seven days before today to fifteen days after,
        ' both ends included, which is 23 calendar days.
        Dim LeaveFromDateMinusSeven As Date = DateAdd(DateInterval.Day, -7, CurrentDate)
        Dim LeaveToDatePlus15 As Date = DateAdd(DateInterval.Day, 15, CurrentDate)
        Dim DateValue As Boolean
        ' A date box that is filled but holds no dd/MM/yyyy date stops the search.
        DateValue = _genFunction.ConvertToDate(txtLeaveFrom.Value, LeaveFromDate, "dd/MM/yyyy") Or txtLeaveFrom.Value.Trim.Length = 0
        DateValue = DateValue And (_genFunction.ConvertToDate(txtLeaveTo.Value, LeaveToDate, "dd/MM/yyyy") Or txtLeaveTo.Value.Trim.Length = 0)
        If Not DateValue Then
            _genFunction.RunScript(Me, "ShowError('Warning','Please enter valid from and to date');", False)
            _genFunction.RunScript(Me, "  $('#SearchListGridDiv').hide();$('#divdemmy').hide();", False)
            txtLeaveFrom.Focus()
            Exit Sub
        End If
        Try
            ' Each fragment starts with AND and holds a quoted literal. Single quotes in a code
            ' are doubled, so a code such as X'Y is written as 'X''Y' and the literal stays
            ' closed.
            If cmbDoctor.Value.Trim.Length > 0 Then
                CriteriaStr = CriteriaStr & " AND A.DO_CODE = '" + cmbDoctor.Value.Trim.Replace("'", "''") + "'  "
            End If
            If cmbDepartment.Value.Trim.Length > 0 Then
                CriteriaStr = CriteriaStr & " AND C.DP_CODE = '" + cmbDepartment.Value.Trim.Replace("'", "''") + "'  "
            End If
            ' trunc drops the time part of DO_DATE, so a leave recorded at any hour of the last
            ' day still falls inside BETWEEN. Dates are formatted with the invariant culture to
            ' match the dd/MM/yyyy mask given to TO_DATE.
            If txtLeaveFrom.Value.Trim.Length = 0 And txtLeaveTo.Value.Trim.Length = 0 Then
                CriteriaStr = CriteriaStr & "and   trunc(A.DO_DATE)  BETWEEN TO_DATE ('" & LeaveFromDateMinusSeven.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',  'dd/MM/yyyy')  And TO_DATE ('" & LeaveToDatePlus15.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',  'dd/MM/yyyy')  "
            End If
            If txtLeaveFrom.Value.Trim.Length > 0 And txtLeaveTo.Value.Trim.Length > 0 Then
                CriteriaStr = CriteriaStr & "and trunc(A.DO_DATE) BETWEEN TO_DATE ('" & LeaveFromDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',  'dd/MM/yyyy')  And TO_DATE ('" & LeaveToDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',  'dd/MM/yyyy')  "
            End If
            ' With only a From date, the range ends today. A From date ten days ago covers those
            ' ten days plus today, while a From date later than today gives an empty range that
            ' matches nothing.
            If txtLeaveFrom.Value.Trim.Length > 0 And txtLeaveTo.Value.Trim.Length = 0 Then
                CriteriaStr = CriteriaStr & "and trunc(A.DO_DATE) BETWEEN TO_DATE ('" & LeaveFromDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',  'dd/MM/yyyy')  And TO_DATE ('" & CurrentDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',  'dd/MM/yyyy')  "
            End If
            ' A To date without a From date is rejected; this is checked after the other fragments
            ' are built but before any query runs.
            If txtLeaveFrom.Value.Trim.Length = 0 And txtLeaveTo.Value.Trim.Length > 0 Then
                txtLeaveFrom.Focus()
                _genFunction.RunScript(Me, "ShowError('Warning','Please select a valid from date ');", False)
                _genFunction.RunScript(Me, "  $('#SearchListGridDiv').hide();$('#divdemmy').hide();", False)
                txtLeaveFrom.Focus()
                Exit Sub
            End If
            ' Trimming removes the leading space, so the string begins with its first AND; the
            ' checks below cut a trailing AND or OR keyword.
            CriteriaStr = CriteriaStr.Trim()
            If Right(CriteriaStr.ToUpper, 4) = " AND" Then
                CriteriaStr = CriteriaStr.Substring(0, CriteriaStr.Length - 4)
            ElseIf Right(CriteriaStr.ToUpper, 3) = " OR" Then
                CriteriaStr = CriteriaStr.Substring(0, CriteriaStr.Length - 3)
            End If


            DoctorLeaveDt = DoctorBll.GetDoctorsLeave(CriteriaStr)

            ' Nothing and an empty table get the same handling: a cleared grid, a hidden result
            ' area, and a warning that names the default window when no dates were given.
            If IsNothing(DoctorLeaveDt) Then
                grdDoctorsLeaveSearch.DataSource = Nothing
                grdDoctorsLeaveSearch.DataBind()
                _genFunction.RunScript(Me, "$('#PatientSearch').show();$('#divdemmy').hide();", True)

                If txtLeaveFrom.Value.Trim.Length = 0 And txtLeaveTo.Value.Trim.Length = 0 Then
                    _genFunction.RunScript(Me, "ShowError('Warning','No doctor leaves found in last 7 days and upcoming 15 days period');", False)
                Else
                    _genFunction.RunScript(Me, "ShowError('Warning','No doctor leaves found in given criteria');", False)
                End If

                _genFunction.RunScript(Me, "$('#SearchListGridDiv').hide();", True)
                cmbDoctor.Focus()
                Exit Sub
            End If
            If DoctorLeaveDt.Rows.Count = 0 Then
                grdDoctorsLeaveSearch.DataSource = Nothing
                grdDoctorsLeaveSearch.DataBind()
                _genFunction.RunScript(Me, "$('#PatientSearch').show();$('#divdemmy').hide();", True)

                If txtLeaveFrom.Value.Trim.Length = 0 And txtLeaveTo.Value.Trim.Length = 0 Then
                    _genFunction.RunScript(Me, "ShowError('Warning','No doctor leaves found in last 7 days and upcoming 15 days period');", False)
                Else
                    _genFunction.RunScript(Me, "ShowError('Warning','No doctor leaves found in given criteria');", False)
                End If
                _genFunction.RunScript(Me, "$('#SearchListGridDiv').hide();", True)
                cmbDoctor.Focus()
            Else
                ' Val turns the posted height into a number, so a non-numeric value gives 0. A
                ' result of 0 or 1 leaves the grid's own PageSize, while "12" gives 12 rows per
                ' page.
                NumberOfRows = CInt(Val(hidHeight.Value))
                If NumberOfRows > 1 Then
                    grdDoctorsLeaveSearch.PageSize = NumberOfRows
                End If
                ' The whole table is bound, and the GridView shows the page chosen by PageIndex.
                _genFunction.RunScript(Me, "$('#SearchListGridDiv').show();$('#divdemmy').show();", True)
                grdDoctorsLeaveSearch.DataSource = DoctorLeaveDt
                grdDoctorsLeaveSearch.DataBind()
            End If
        Catch ex As Exception
            ' Any failure while building the filter, querying or binding is logged with the method
            ' name and request URL, then shown as a warning.
            DoctorLeaveDt.Dispose()
            _genFunction.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl.ToString, ex, "", "")
            _genFunction.RunScript(Me, "ShowError('Warning','Failed to search doctor leaves');", False)
        End Try
    End Sub

    ''' <summary>
    ''' Drop-downs are filled only on the first request; postbacks keep their items and selections
    ''' through view state. The header scripts and calender() run on every request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            cmbDoctor.Focus()

            Dim _SettingsBll As New SettingsBLL
            Dim DepartmentDt As DataTable
            Dim DepartmentLi As New ListItem("--Select--", "")
            Dim DoctorBll As New DoctorBLL
            Dim DoctorsDt As DataTable

            DepartmentDt = _SettingsBll.GetDepartment
            cmbDepartment.DataSource = DepartmentDt
            cmbDepartment.DataTextField = "DepartmentName"
            cmbDepartment.DataValueField = "DEPARTMENTCODE"
            cmbDepartment.DataBind()
            ' The --Select-- entry with an empty value goes in at index 0 of both lists. That is
            ' why Clear and Exit reset them with SelectedIndex = 0, and why choosing it adds no
            ' filter.
            cmbDepartment.Items.Insert(0, DepartmentLi)

            DoctorsDt = DoctorBll.GetDatatable("", "", "", "")
            cmbDoctor.DataSource = DoctorsDt
            cmbDoctor.DataTextField = "DocName"
            cmbDoctor.DataValueField = "DoCode"
            cmbDoctor.DataBind()
            cmbDoctor.Items.Insert(0, DepartmentLi)
        End If

        ' The Module query value picks which header shows and the top margin of the search panel.
        ' Any value other than OP, or none at all, gives the empty-head layout.
        If Request("Module") = "OP" Then
            _genFunction.RunScript(Me, "$('#NormalHead').show();", True)
            _genFunction.RunScript(Me, "$('#EmptyPageHead').hide();", True)
            _genFunction.RunScript(Me, "$('#PatientSearch').css('margin-top','36px');", True)

        Else
            _genFunction.RunScript(Me, "$('#NormalHead').hide();", True)
            _genFunction.RunScript(Me, "$('#EmptyPageHead').show();", True)
            _genFunction.RunScript(Me, "$('#PatientSearch').css('margin-top','-6px');", True)
        End If
        _genFunction.RunScript(Me, "calender();", True)
    End Sub

    ''' <summary>
    ''' The grid does not keep its data across postbacks, so moving to another page sets the new
    ''' index and runs the whole search again.
    ''' </summary>
    Protected Sub grdDoctorsLeaveSearch_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdDoctorsLeaveSearch.PageIndexChanging
        grdDoctorsLeaveSearch.PageIndex = e.NewPageIndex
        DoctorLeaveSearch()
    End Sub

    ''' <summary>
    ''' Sends the full result as an attachment. Paging is turned off and the search re-runs with the
    ''' current boxes so all rows are bound. The grid's HTML is then written as the body under an
    ''' Excel content type and an .xls file name.
    ''' </summary>
    Protected Sub btnExportExcel_ServerClick(sender As Object, e As System.EventArgs) Handles btnExportExcel.ServerClick
        Try
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=DoctorLeaveSearchResult.xls")
            Response.Charset = ""
            Response.ContentType = "application/vnd.ms-excel"
            Dim sw As New StringWriter()
            Dim hw As New HtmlTextWriter(sw)
            grdDoctorsLeaveSearch.AllowPaging = False
            DoctorLeaveSearch()
            grdDoctorsLeaveSearch.RenderControl(hw)
            Response.Output.Write(sw.ToString())
            Response.Flush()
            Response.End()
        Catch ex As Threading.ThreadAbortException
            ' The abort with which Response.End ends the request is no failure: it is passed on
            ' unlogged.
            Throw
        Catch ex As Exception
            _genFunction.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl.ToString, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Works like Exit, but also hides divdemmy, returns focus to the doctor list and fades out
    ''' DivPatInfo instead of re-running calender().
    ''' </summary>
    Protected Sub btnClear_ServerClick(sender As Object, e As System.EventArgs) Handles btnClear.ServerClick
        _genFunction.RunScript(Me, "$('#SearchListGridDiv').hide();$('#divdemmy').hide();", True)
        grdDoctorsLeaveSearch.DataSource = Nothing
        grdDoctorsLeaveSearch.DataBind()
        cmbDoctor.SelectedIndex = 0
        txtLeaveFrom.Value = ""
        txtLeaveTo.Value = ""
        cmbDepartment.SelectedIndex = 0
        cmbDoctor.Focus()
        _genFunction.RunScript(Me, " $('#DivPatInfo').fadeOut(1000);", False)

    End Sub

    ''' <summary>
    ''' Left empty so that RenderControl in the export can render the grid outside the server form;
    ''' the base Page method throws in that case.
    ''' </summary>
    Public Overrides Sub VerifyRenderingInServerForm(control As Control)
    End Sub


End Class
