' Shows the canteen bill for a patient's current inpatient admission. Clicking Load normalises the
' typed patient number, checks that the patient exists, looks up the admission valid now, fills in
' the patient details and binds the bill rows to the repeater through BindData. The admission
' number is kept in the hidden field hdIpno so that Print can pass it to the report page. Each
' failed lookup shows a message and stops early, leaving the fields cleared.
Imports Cylaza.Mediware.CAS.Domain

Partial Public Class IP_CanteenBillPatientWise
    Inherits System.Web.UI.Page
    Private _dt As New DataTable
    Private _IPAdmissionBLL As New IPAdmissionBLL
    Private _GenFunction As New GenFunction
    Dim type As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _GenFunction.CheckSession()
        ' Registered on every request, so client paging is applied again after each postback.
        _GenFunction.RunScript(Me, "setPageNation()", False)
        If Not IsPostBack Then
            _GenFunction.RunScript(Me, "setPageNation()", False)
        End If
    End Sub

    Sub BindData(ByVal IpNO As String)
        _dt = _IPAdmissionBLL.ipCanteenBillDetails(IpNO)
        ' When there are no rows, binding an empty table removes rows left from an earlier load,
        ' and the patient box is emptied for the next entry.
        If _dt.Rows.Count > 0 Then
            rptCanteenBill.DataSource = _dt
            rptCanteenBill.DataBind()
        Else
            _GenFunction.RunScript(Me, "ShowError('Info','No data found');", False)
            rptCanteenBill.DataSource = New DataTable
            rptCanteenBill.DataBind()
            _GenFunction.RunScript(Me, " $('#dvMain').height($(window).height() - ($(window).height() / 5));", True)
            txtPatient.Value = ""
            txtPatient.Focus()
        End If
    End Sub

    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            ' Wrapping the script makes it run only once the DOM is ready.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key joins a timestamp and a random value. Blocks registered under the same type and
        ' key would be added only once, so the extra value keeps them apart.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    Protected Sub btLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLoad.Click
        Dim Ptno As String = txtPatient.Value
        ' The number is normalised before any lookup and written back, so the box shows the form
        ' that was searched.
        Ptno = New PatientBLL().PatientNumberConvert(Ptno.Trim)
        txtPatient.Value = Ptno
        ' Nothing from the previously loaded patient is kept to be shown or printed.
        hdIpno.Value = ""
        txtPatName.Value = ""
        txtGender.Value = ""
        txtAge.Value = ""
        txtBed.Value = ""
        rptCanteenBill.DataSource = New DataTable
        rptCanteenBill.DataBind()
        Dim Ptname As String = _IPAdmissionBLL.GetPatientName(Ptno)
        ' An empty name means the patient is unknown, so the admission lookup is skipped.
        If Ptname = "" Then
            _GenFunction.RunScript(Me, "ShowError('Warning','No such patient number');", False)
            txtPatient.Value = ""
            txtPatient.Focus()
            Exit Sub
        End If
        ' Passes the current time as an invariant-culture dd/MM/yyyy 12-hour string. An empty
        ' result leaves hdIpno empty.
        Dim Ipno As String = _IPAdmissionBLL.GetValidIpNo(Ptno, DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture))
        If Ipno <> "" Then
            hdIpno.Value = Ipno
        Else
            _GenFunction.RunScript(Me, "ShowError('Info','No data found');", False)
            Exit Sub
        End If
        ' If no row comes back, the detail fields stay blank but the bill is still bound.
        Dim dt As DataTable = _IPAdmissionBLL.GetPatientInfo(Ptno, Session("hocode").ToString())
        If dt.Rows.Count > 0 Then
            txtPatName.Value = dt.Rows(0)("ptc_ptname").ToString
            txtGender.Value = GetGender(dt.Rows(0)("ptc_sex"))
            ' For example, this produces "34 Yrs,2 Months,5 Days".
            txtAge.Value = dt.Rows(0)("ptn_yearage").ToString + " Yrs," + dt.Rows(0)("ptn_monthage").ToString + " Months," + dt.Rows(0)("ptn_dayage").ToString + " Days"
            txtBed.Value = dt.Rows(0)("BDC_NO").ToString
        End If
        BindData(Ipno)
        _GenFunction.RunScript(Me, "setPageNation()", True)
        _GenFunction.RunScript(Me, " $('#dvMain').height($(window).height() - ($(window).height() / 5));", True)
    End Sub

    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Uses the admission from the last Load, which is empty if that load failed.
        Response.Redirect("dietPendingReport.aspx?IpNo=" & hdIpno.Value)
    End Sub

    Protected Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        _GenFunction.RunScript(Me, "window.close();", False)
    End Sub

    Private Function GetGender(ByVal GenderCode As String) As String
        Select Case GenderCode
            Case "M"
                Return "Male"
            Case "F"
                Return "Female"
            Case "T"
                Return "Transgender"
            Case "O"
                Return "Other"
            ' Any unlisted code gives "Other", the same as "O".
            Case Else
                Return "Other"
        End Select
    End Function
End Class
