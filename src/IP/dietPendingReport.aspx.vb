Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' The printable canteen bill of the admission in the query string's IpNo.
''' </summary>
Partial Public Class IP_dietPendingReport
    Inherits System.Web.UI.Page
    Private _IPAdmissionBLL As New IPAdmissionBLL
    Private _GenFunction As New GenFunction

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs first, so a request whose session holds no hospital code goes to the sign-in before
        ' any bill is read.
        _GenFunction.CheckSession()
        ' Appending "" turns a missing IpNo into an empty string, which matches no bills and shows
        ' the no-data label.
        Dim IpNo As String = Request.QueryString("IpNo") & ""
        lblIpNo.Text = IpNo
        Dim dt As DataTable = _IPAdmissionBLL.ipCanteenBillDetails(IpNo)
        If dt.Rows.Count > 0 Then
            rptCanteenBill.DataSource = dt
            rptCanteenBill.DataBind()
        Else
            lblNoData.Visible = True
        End If
    End Sub
End Class
