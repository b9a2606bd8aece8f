<%@ Page Language="VB" AutoEventWireup="false"
    Inherits="IP_dietPendingReport" CodeBehind="dietPendingReport.aspx.vb" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>IP - Canteen Bill</title>
</head>
<body onload="window.print();">
    <form id="form1" runat="server">
    <div>
        <label>IP No:</label>
        <asp:Label ID="lblIpNo" runat="server" Style="font-weight: bold;" />
        <asp:Label ID="lblNoData" runat="server" Text="No data found" Visible="false" />
        <asp:Repeater ID="rptCanteenBill" runat="server">
            <HeaderTemplate>
                <table style="width: 100%;">
                    <tr>
                        <th>Date</th>
                        <th>Bill No</th>
                        <th>Item</th>
                        <th>Qty</th>
                        <th>Rate</th>
                        <th>Amount</th>
                    </tr>
            </HeaderTemplate>
            <ItemTemplate>
                    <tr>
                        <td style="width: 10%;">
                            <%# Container.DataItem("CMD_DATE")%>
                        </td>
                        <td style="width: 10%;">
                            <%# Container.DataItem("CM_NO")%>
                        </td>
                        <td style="width: 30%;">
                            <%# Container.DataItem("FIC_DESC")%>
                        </td>
                        <td style="width: 10%;text-align:right;">
                            <%# Container.DataItem("CDN_QTY")%>
                        </td>
                        <td style="width: 10%;text-align:right;">
                            <%# Container.DataItem("CDN_RATE")%>
                        </td>
                        <td style="width: 10%;text-align:right;">
                            <%# Convert.ToDecimal(Container.DataItem("CDN_RATE")) * Convert.ToDecimal(Container.DataItem("CDN_QTY"))%>
                        </td>
                    </tr>
            </ItemTemplate>
            <FooterTemplate>
                </table>
            </FooterTemplate>
        </asp:Repeater>
    </div>
    </form>
</body>
</html>
