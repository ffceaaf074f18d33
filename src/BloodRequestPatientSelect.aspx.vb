' Lets a user search patients by any mix of ID, mobile, name, gender, birth date, email and
' nationality, lists the matches in a paged grid, and hands the chosen patient on to browser
' script that depends on the CallFrom query value. Filled search boxes become AND-joined Criteria
' entries. An empty search stops early. Otherwise the typed patient ID is checked for death and
' blocking before the grid is bound. For the BB and NS callers, GetIPNumber fills hidden fields
' (patient, IP number, visit number, IP/OP flag, doctor code), which the row command then passes
' to script. Every message and script reaches the browser as a client script block.
Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Text.RegularExpressions
Partial Class BloodBank_BloodRequestPatientSelect
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Any request whose session has no UserCode is sent to the error page; Len of a missing
    ''' session value is 0, so that redirects too.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Len(Session("UserCode")) <= 0 Then
            Response.Redirect("ErrorForm.aspx?Message=Session Expired.")
        End If
        ' The history area is hidden again on every request, postbacks included.
        Me.AppHistoryDiv.Visible = False
        If Not IsPostBack Then
        End If

    End Sub

    ''' <summary>
    ''' Clearing the message first stops text from an earlier search from staying on screen beside
    ''' the new result.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(sender As Object, e As EventArgs) Handles btnSearch.ServerClick
        ShowMessage("")
        SearchPatient()
    End Sub
    ''' <summary>
    ''' The grid is refilled from a fresh query rather than from stored rows. SearchPatient never
    ''' resets PageIndex, so the new index set here is the one shown after DataBind.
    ''' </summary>
    Protected Sub grdPatients_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles grdPatients.PageIndexChanging
        grdPatients.PageIndex = e.NewPageIndex
        SearchPatient()
    End Sub
    ''' <summary>
    ''' CommandArgument carries the row's patient number. Each value put into script is
    ''' JavaScript-encoded, so a quote in the data cannot end the single-quoted literal early.
    ''' </summary>
    Protected Sub grdPatients_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grdPatients.RowCommand

        If (e.CommandName = "SelectItem") Then

            If Request.QueryString("CallFrom") = "BB" Then
                ' GetIPNumber reads the patient number from hdnPtno, so it must be stored there
                ' before the call.
                hdnPtno.Value = e.CommandArgument.ToString().Trim()
                GetIPNumber()
                ' Arguments go in the order patient, IP number, visit number, IP/OP flag, doctor
                ' code; any GetIPNumber could not find stays an empty string.
                RunScript("LoadTransfusionForm('" & HttpUtility.JavaScriptStringEncode(hdnPtno.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnIpno.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnVisitno.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnIpOp.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnDocode.Value) & "')", True)
            ElseIf Request.QueryString("CallFrom") = "NS" Then
                hdnPtno.Value = e.CommandArgument.ToString().Trim()
                GetIPNumber()
                RunScript("LoadTransfusionFormNS('" & HttpUtility.JavaScriptStringEncode(hdnPtno.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnIpno.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnVisitno.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnIpOp.Value) & "','" & HttpUtility.JavaScriptStringEncode(hdnDocode.Value) & "')", True)
            ElseIf Request.QueryString("CallFrom") = "DL" Then
                ' The dialysis and default callers receive only the patient number, with no
                ' admission or visit lookup.
                RunScript("SwitchtoRequestFromDialysis('" & HttpUtility.JavaScriptStringEncode(e.CommandArgument.ToString().Trim()) & "')", True)
            Else
                RunScript("SwitchtoRequestEntryPage('" & HttpUtility.JavaScriptStringEncode(e.CommandArgument.ToString().Trim()) & "')", True)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds the filter from the search boxes, stops on no filter, an expired patient or a hard
    ''' block, and otherwise binds the grid to the query result.
    ''' </summary>
    Private Sub SearchPatient(Optional pageIndex As Integer = 0)
        Dim objPatBLL As New PatientBLL
        Dim objBloodBankBll As New BloodBankBLL
        Dim objCriteria As New Criteria
        Dim dtPatient As New DataTable
        Dim dtBlocked As New DataTable
        Dim objCom As New GenFunction

        Try
            objCriteria.Clear()

            ' The converted number replaces the server value, is pushed to the browser box by
            ' script so the user sees it, and is matched by equality.
            If (txtSearchPatientID.Value.Trim.Length > 0) Then
                Dim objPatientBLL As New PatientBLL
                txtSearchPatientID.Value = objPatientBLL.PatientNumberConvert(txtSearchPatientID.Value.Trim)
                RunScript("$('#txtSearchPatientID').val('" & HttpUtility.JavaScriptStringEncode(txtSearchPatientID.Value) & "')")
                objCriteria.Add("PtNo", "=", txtSearchPatientID.Value.Trim, "AND")
            End If
            If (txtSearchMobile.Value.Trim.Length > 0) Then
                objCriteria.Add("PtMobile", "LIKE", txtSearchMobile.Value.Trim, "AND")
            End If

            If (txtSearchFullName.Value.Trim.Length > 0) Then
                objCriteria.Add("PtFullName", "LIKE", txtSearchFullName.Value.Trim, "AND")
            End If

            ' Upper-casing gives "m" and "M" the same filter value.
            If (txtSearchGender.Value.Trim.Length > 0) Then
                objCriteria.Add("PtGender", "=", txtSearchGender.Value.Trim.ToUpper, "AND")
            End If

            ' Parsed as day/month/year, so "05/03/1990" means 5 March 1990. On failure only a
            ' message is shown and the search goes on without a birth-date filter; if that was the
            ' only box filled, the count check below reports that no criteria were given.
            If (txtSearchDOB.Value.Trim.Length > 0) Then
                Dim dtDOB As Date
                If (objCom.ConvertToDate(txtSearchDOB.Value, dtDOB, "dd/MM/yyyy")) Then
                    objCriteria.Add("PtDOB", "=", dtDOB, "AND")
                Else
                    ShowMessage("Invalid Date Format", True)
                End If

            End If
            If (txtSearchEmail.Value.Trim.Length > 0) Then
                objCriteria.Add("PtEmail", "LIKE", txtSearchEmail.Value.Trim, "AND")
            End If

            If (txtSearchNationality.Value.Trim.Length > 0) Then
                objCriteria.Add("PtNationality", "LIKE", txtSearchNationality.Value.Trim, "AND")
            End If
            Dim IsExpired As Boolean = False
            ' No database call is made without at least one filter; the list area is still shown
            ' so the message and box sit in place.
            If objCriteria.Count() = 0 Then
                Me.SearchListDiv.Visible = True
                Me.SearchListDiv.Style("Display") = "block"
                ShowMessage("Give atleast one criteria", True)
                txtSearchPatientID.Focus()
                Return
            Else
                ' Both the expired check and the block check take the patient ID box, not the
                ' other filters, so a name-only search passes them an empty string.
                IsExpired = objPatBLL.CheckIfPatientDead(txtSearchPatientID.Value.Trim())

                dtBlocked = objBloodBankBll.checkBlockedPatient(txtSearchPatientID.Value.Trim())
                ' Only the first returned row is read. PTC_STOP "Y" shows "Blocked " plus its
                ' message and ends the search; any other value shows the message and lets the
                ' search go on.
                If Not IsNothing(dtBlocked) And dtBlocked.Rows.Count > 0 Then
                    Dim blockId As String
                    Dim Msg As String
                    blockId = dtBlocked.Rows(0).Item("PTC_STOP").ToString
                    Msg = dtBlocked.Rows(0).Item("Msg").ToString
                    If blockId = "Y" Then
                        ShowMessage("Blocked " + Msg, True)
                        Return
                    Else
                        ShowMessage(Msg, True)
                    End If

                End If


            End If

            ' An expired patient gets a message that stays on screen, and the grid is not rebound.
            If (IsExpired) Then
                ShowMessage("The patient has Expired", False)
            Else

                dtPatient = objPatBLL.RetrieveAsDt(objCriteria, "", "")

                ' hidHeight sets the page size when above 1; for example "15" gives 15 rows per
                ' page, while "" or "1" (Val gives 0 or 1) keeps the current size.
                If Val(hidHeight.Value) > 1 Then
                    grdPatients.PageSize = Val(hidHeight.Value)
                End If
                grdPatients.DataSource = dtPatient
                grdPatients.DataBind()
                ' The grid is still bound when the result is empty, and the message is left
                ' showing.
                If (dtPatient.Rows.Count = 0) Then
                    ShowMessage("No patient found in given criteria", False)
                End If
                Me.SearchListDiv.Visible = True
                Me.SearchListDiv.Style("Display") = "block"
            End If

        Catch ex As Exception
            ' Failures are logged with the method name and raw URL, and the user sees only a
            ' general message.
            dtPatient.Dispose()
            objCom.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ShowMessage("Error while searching patient", False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same filters as SearchPatient but has no blocked-patient check and uses different
    ''' wording when no filter is given.
    ''' </summary>
    Private Sub SearchPatientPaging(Optional pageIndex As Integer = 1, Optional pageRowsNum As Integer = 25)
        Dim objPatBLL As New PatientBLL
        Dim objCriteria As New Criteria
        Dim dtPatient As New DataTable
        Dim objCom As New GenFunction

        Dim IsExpired As Boolean = False

        Try
            objCriteria.Clear()

            If (txtSearchPatientID.Value.Trim.Length > 0) Then
                Dim objPatientBLL As New PatientBLL
                txtSearchPatientID.Value = objPatientBLL.PatientNumberConvert(txtSearchPatientID.Value.Trim)
                RunScript("$('#txtSearchPatientID').val('" & HttpUtility.JavaScriptStringEncode(txtSearchPatientID.Value) & "')")
                objCriteria.Add("PtNo", "=", txtSearchPatientID.Value.Trim, "AND")
            End If
            If (txtSearchMobile.Value.Trim.Length > 0) Then
                objCriteria.Add("PtMobile", "LIKE", txtSearchMobile.Value.Trim, "AND")
            End If

            If (txtSearchFullName.Value.Trim.Length > 0) Then
                objCriteria.Add("PtFullName", "LIKE", txtSearchFullName.Value.Trim, "AND")
            End If

            If (txtSearchGender.Value.Trim.Length > 0) Then
                objCriteria.Add("PtGender", "=", txtSearchGender.Value.Trim.ToUpper, "AND")
            End If

            If (txtSearchDOB.Value.Trim.Length > 0) Then
                Dim dtDOB As Date
                If (objCom.ConvertToDate(txtSearchDOB.Value, dtDOB, "dd/MM/yyyy")) Then
                    objCriteria.Add("PtDOB", "=", dtDOB, "AND")
                Else
                    ShowMessage("Invalid Date Format", True)
                End If

            End If
            If (txtSearchEmail.Value.Trim.Length > 0) Then
                objCriteria.Add("PtEmail", "LIKE", txtSearchEmail.Value.Trim, "AND")
            End If

            If (txtSearchNationality.Value.Trim.Length > 0) Then
                objCriteria.Add("PtNationality", "LIKE", txtSearchNationality.Value.Trim, "AND")
            End If

            If objCriteria.Count() = 0 Then
                Me.SearchListDiv.Visible = True
                Me.SearchListDiv.Style("Display") = "block"
                ShowMessage("Please enter atleast one criteria", True)
                txtSearchPatientID.Focus()
                Return

            End If

            ' Reached only with at least one filter, since the empty case returned above.
            IsExpired = objPatBLL.CheckIfPatientDead(txtSearchPatientID.Value.Trim())

            If (IsExpired) Then
                ShowMessage("The patient has Expired", False)
            Else

                dtPatient = objPatBLL.RetrieveAsDt(objCriteria, "", "")

                If Val(hidHeight.Value) > 1 Then
                    grdPatients.PageSize = Val(hidHeight.Value)
                End If
                grdPatients.DataSource = dtPatient
                grdPatients.DataBind()
                If (dtPatient.Rows.Count = 0) Then
                    ShowMessage("No patient found in given criteria", False)
                End If
                Me.SearchListDiv.Visible = True
                Me.SearchListDiv.Style("Display") = "block"
            End If

        Catch ex As Exception
            dtPatient.Dispose()
            objCom.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ShowMessage("Error while searching patient", False)
        End Try
    End Sub

    ''' <summary>
    ''' With addScriptTag the script is wrapped in a jQuery document-ready handler so it runs once
    ''' the page elements exist; the final True argument adds the script tags. The key is a seconds
    ''' timestamp plus Rnd's next fraction in [0,1), so several scripts registered in one request
    ''' get distinct keys and none is dropped as a repeat.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' An empty message hides the box. Text is HTML-encoded first, so markup in it shows as plain
    ''' text through .html(), and then JavaScript-encoded to fit the quoted literal. Auto-hidden
    ''' messages fade after 6000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim sScript As String
        If (sMessage = "") Then
            sScript = "$('#divMessage').html('').hide();"
        Else
            sScript = "$('#divMessage').html('" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(sMessage)) & "');$('#divMessage').show();"
            If (bAutoHide) Then
                sScript = sScript & "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Now.ToString("yyyyMMddHHmmss") & Rnd(500), sScript, True)

    End Sub

    ''' <summary>
    ''' Empties all seven search boxes and hides the list both server-side, where Visible False
    ''' stops it rendering, and by style; the message box is left alone.
    ''' </summary>
    Protected Sub btnClear_ServerClick(sender As Object, e As EventArgs) Handles btnClear.ServerClick
        Me.txtSearchDOB.Value = ""
        Me.txtSearchEmail.Value = ""
        Me.txtSearchFullName.Value = ""
        Me.txtSearchGender.Value = ""
        Me.txtSearchMobile.Value = ""
        Me.txtSearchNationality.Value = ""
        Me.txtSearchPatientID.Value = ""
        Me.SearchListDiv.Visible = False
        Me.SearchListDiv.Style("Display") = "none"

    End Sub
    Public Function IsEmail(ByVal email As String) As Boolean
        Static emailExpression As Regex = New Regex("^[_a-z0-9-]+(.[a-z0-9-]+)*@[a-z0-9-]+(.[a-z0-9-]+)*(.[a-z]{2,4})$")
        Return emailExpression.IsMatch(email)

    End Function

    Protected Function SetRowColor(ByVal sRowType As String) As Drawing.Color
        ' IIf returns Object, so CType is needed. "R" gives LightYellow and any other value gives
        ' White.
        Return CType(IIf(sRowType = "R", Drawing.Color.LightYellow, Drawing.Color.White), Drawing.Color)
    End Function

    ''' <summary>
    ''' Column 5 holds a row flag: rows marked "R" get their first four cells shaded, and column 5
    ''' is hidden in every row. The header is touched only when rows exist, so no header cell is
    ''' reached on an empty grid.
    ''' </summary>
    Public Sub BindGridColor()
        Dim objCom As GenFunction
        Try
            For i As Integer = 0 To Me.AppHistoryGrid.Rows.Count - 1
                If Me.AppHistoryGrid.Rows(i).Cells(5).Text.Trim = "R" Then
                    Me.AppHistoryGrid.Rows(i).Cells(0).BackColor = Drawing.Color.LightGoldenrodYellow
                    Me.AppHistoryGrid.Rows(i).Cells(1).BackColor = Drawing.Color.LightGoldenrodYellow
                    Me.AppHistoryGrid.Rows(i).Cells(2).BackColor = Drawing.Color.LightGoldenrodYellow
                    Me.AppHistoryGrid.Rows(i).Cells(3).BackColor = Drawing.Color.LightGoldenrodYellow
                End If
                Me.AppHistoryGrid.Rows(i).Cells(5).Visible = False
            Next
            If Me.AppHistoryGrid.Rows.Count > 0 Then
                Me.AppHistoryGrid.HeaderRow.Cells(5).Visible = False
            End If
        Catch ex As Exception
            ' The logger is created only when an exception is caught.
            objCom = New GenFunction
            objCom.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Fills the hidden fields for the patient in hdnPtno. A current admission number takes
    ''' precedence (IP); otherwise the first visit row is used (OP). The doctor code comes from the
    ''' matching admission or visit, and all fields stay empty when neither is found.
    ''' </summary>
    Private Sub GetIPNumber()
        Dim objPatBLL As New PatientBLL
        Dim dtAdmission As New DataTable
        Dim dtDoctor As New DataTable
        Dim dtVisit As New DataTable
        ' The fields are emptied first, so no number of an earlier selected patient is handed on.
        hdnIpno.Value = ""
        hdnVisitno.Value = ""
        hdnIpOp.Value = ""
        hdnDocode.Value = ""
        dtAdmission = objPatBLL.GetIPNumber(hdnPtno.Value.Trim)

        ' A missing admission row and an admission row with a blank Ipno are treated alike and
        ' fall through to the visit lookup.
        If (dtAdmission.Rows.Count <= 0 OrElse dtAdmission.Rows(0).Item("Ipno").ToString.Trim.Length <= 0) Then

            dtVisit = objPatBLL.GetVisitNumber(hdnPtno.Value.Trim)
            If dtVisit.Rows.Count > 0 Then
                If Not IsDBNull(dtVisit.Rows(0).Item("VSC_SLNO")) Then
                    hdnVisitno.Value = dtVisit.Rows(0).Item("VSC_SLNO")
                    hdnIpOp.Value = "OP"

                    ' The doctor lookup runs only once a visit number has been stored, since it is
                    ' keyed on that number.
                    dtDoctor = objPatBLL.GetDocodeOP(hdnVisitno.Value)
                    If dtDoctor.Rows.Count > 0 Then
                        If Not IsDBNull(dtDoctor.Rows(0).Item("DO_CODE")) Then
                            hdnDocode.Value = dtDoctor.Rows(0).Item("DO_CODE")
                        End If
                    End If
                End If
            End If


        ElseIf (dtAdmission.Rows.Count >= 1) Then

            If Not IsDBNull(dtAdmission.Rows(0).Item("Ipno")) Then
                hdnIpno.Value = dtAdmission.Rows(0).Item("Ipno")
                hdnIpOp.Value = "IP"
                dtDoctor = objPatBLL.GetDocodeIP(hdnIpno.Value)
                If dtDoctor.Rows.Count > 0 Then
                    If Not IsDBNull(dtDoctor.Rows(0).Item("DO_CODE")) Then
                        hdnDocode.Value = dtDoctor.Rows(0).Item("DO_CODE")
                    End If
                End If
            End If

        End If
    End Sub

End Class
