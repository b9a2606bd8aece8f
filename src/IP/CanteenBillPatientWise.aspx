<%@ Page Language="VB" AutoEventWireup="false"
    Inherits="IP_CanteenBillPatientWise" CodeBehind="CanteenBillPatientWise.aspx.vb" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>IP - Easy to Use Web EMR for your clinical requirements.</title>
    <link rel="shortcut icon" href="../Img/favicon.ico" />
    <link href="../css/FDStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <style type="text/css">
        .divLoadStatus
        {
            width: 250px;
            height: 21px;
            text-align = center;
            padding: 2px 0px;
            background-color: #CCCCFF;
            color: black;
            position: fixed;
            left: 50%;
            top: 50%;
            border: 1 solid black;
            z-index: 1001;
        }
    </style>
    <link href="../CSS/LaundryStyle.css" rel="stylesheet" type="text/css" />
    <script src="../FB/Jquery/jQuery-v.1.10.2.js" type="text/javascript"></script>
    <script type="text/javascript" src="../Jquery/jquery-1.5.1.js"></script>
    <script type="text/javascript" src="../Scripts/GridNav.js"></script>

    <script src="../jqueryui/js/jquery-ui-1.10.3.custom.js" type="text/javascript"></script>
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />

    <script type="text/javascript" language="javascript">
        var xmlHttp
        function GetXmlHttpObject() {
            var xmlHttp = null;
            try {
                // Firefox, Opera 8.0+, Safari
                xmlHttp = new XMLHttpRequest();
            }
            catch (e) {
                //Internet Explorer
                try {
                    xmlHttp = new ActiveXObject("Msxml2.XMLHTTP");
                }
                catch (e) {
                    xmlHttp = new ActiveXObject("Microsoft.XMLHTTP");
                }
            }
            return xmlHttp;
        }

        $(document).ready(function () {

            $('#txtPatient').keydown(function (e) {
                if (e.keyCode == 13 && $(this).val() != "") {
                    $('#<%=btLoad.ClientID%>').trigger("click");
                }
            });
            $('body').on('click', '#btnLoad', '', function (e) {
                $('#<%=btLoad.ClientID%>').trigger("click");


            });


        });

    </script>
</head>
<body>
    <form id="form1" runat="server">
    <div>
        <asp:ScriptManager ID="ScriptManger1" runat="server">
        </asp:ScriptManager>
        <div>
            <asp:UpdateProgress ID="UpdateProgess1" runat="server">
                <ProgressTemplate>
                    <div class="divLoadStatus">
                        Processing.. Please Wait...</div>
                </ProgressTemplate>
            </asp:UpdateProgress>
            <asp:UpdatePanel ID="UpdatePanel1" runat="server" UpdateMode="Conditional">
                <ContentTemplate>
                    <div id="dvMain" style="width: 96.5%;" class="LGBorder LGShadow">
                    <input type="hidden" id="hdIpno" runat="server" />
                        <div id="divLabName" style="background-color: #397caf; width: 100%">
                            <div style="width: 20%; float: left; margin-left: -0.3%;">
                                <input type="text" id="txtPatient" runat="server" maxlength="10" style="width: 80px;" />
                                <input type="button" id="btnLoad" runat="server" class="NewButton" style="" value="Load Data" />
                                <label style="margin-left: 1%;">
                                    Patient Name:</label>
                                <input type="text" runat="server" value="" id="txtPatName" style="margin: none; background: none;
                                    font-size: 15px; font-weight: bold; color: rgb(255, 238, 148);" />
                                <label style="margin-left: 1%;">
                                    Gender:</label>
                                <input type="text" runat="server" value="" id="txtGender" style="width: 50px; margin: none;
                                    background: none; font-size: 15px; font-weight: bold; color: rgb(255, 238, 148);" />
                                <label style="margin-left: 1%;">
                                    Age:</label>
                                <input type="text" runat="server" value="" id="txtAge" style="width: 190px; margin: none;
                                    background: none; font-size: 15px; font-weight: bold; color: rgb(255, 238, 148)" />
                                <label style="margin-left: 1%;">
                                    Bed:</label>
                                <input type="text" runat="server" value="" id="txtBed" style="width: 120px; margin: none;
                                    background: none; font-size: 15px; font-weight: bold; color: rgb(255, 238, 148)" />

                                <asp:Button ID="btLoad" class="NewButton" runat="server" Text="LoadData" type="button"
                                    Style="text-align: center; margin-left: 60%;width: 80px;display:none;" />
                            </div>
                        </div>

                        <asp:Repeater ID="rptCanteenBill" runat="server">
                            <HeaderTemplate>
                                <table style="width: 100%;">
                            </HeaderTemplate>
                            <ItemTemplate>
                                <body>
                                    <tr class="ClassReqRow">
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
                                </body>
                            </ItemTemplate>
                            <FooterTemplate>
                                </table>
                            </FooterTemplate>
                        </asp:Repeater>
                        <div style="text-align: center; width: 98%; background-color: #397caf; color: White;
                            font-size: 18px; font-weight: bold; padding-top: 4px" class="style40">
                        
                            <asp:Button ID="btnPrint" class="NewButton" runat="server" Text="Print [Alt+P]" type="button"
                                Style="font-weight: bold; text-align: center;
                            margin-left: 1%; width: 80px;" AccessKey="P" ToolTip="Print" />
                            <asp:Button ID="btnClose" class="NewButton" runat="server" Text="Close[Alt+O]" type="button"
                                Style="font-weight: bold; text-align: center;
                            margin-left: 1%; width: 80px;" AccessKey="O" ToolTip="Close" />
                            <input id="btnadvsav" type="button" value="button" style="display: none;" runat="server" />
                        </div>
                    </div>
                </ContentTemplate>
                <Triggers>
                    <asp:AsyncPostBackTrigger ControlID="btLoad" EventName="click" />
                </Triggers>
            </asp:UpdatePanel>
        </div>
    </div>
    </form>
</body>
</html>
