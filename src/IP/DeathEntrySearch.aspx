<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="DeathEntrySearch.aspx.vb" Inherits="IP_DeathEntrySearch" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0">
    <title>Birth Entry Search</title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/FDStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
    <script src="../JS/jquery.min.js" type="text/javascript"></script>
    <script src="../JS/jquery-ui.js" type="text/javascript"></script>
    <script src="../JS/EMRCommonMethods.min.js" type="text/javascript"></script>

    <script src="../JS/jquery.twbsPagination.js" type="text/javascript"></script>
    <script type="text/javascript">
        $(document).ready(function () {
         
            if ('<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "MD" || '<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "CA") {
              
                setPageNation();
                $('.dataTables_scrollHead').css("height", "27px");
              
            }

            else if ('<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "DrClaim") {
                $("#DivRightCloseButton").css("display", "block");
                $('#btnDialogClose').click(function () {
                    $("#CallingPageDiv", window.parent.document).dialog('close');
 
                });

            }
            $("#btnSearch").live("click", function () {
                var PatientNo = $("#txtPatientidSearch").val();

                var FromDate = $("#txtFromdate").val();
                var ToDate = $("#txtTodate").val();
              

                $('#dvRepeater').empty();
                $('#rptDeathEntrySearch').empty();
                SearchPatientDetails(PatientNo);

            });

            $(document).on("click", "#lnkPtno,#lnkPtname", function (data) {

                var drslno = $(this).closest('tr').find('#hdDrSlNo').val();
                var IpOp = $(this).closest('tr').find('#hdIPOP').val();
                var IpNo = $(this).closest('tr').find('#hdIPVal').val();
                var PtNo = $(this).closest('tr').find('#hdPtNo').val();

                if ('<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "MD") {
                    window.parent.$("#CallingPageDiv").attr('src', "../IP/DeathEntry.aspx?Module=MD");
                }
                else if ('<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "MD") {
                        window.parent.$("#CallingPageDiv").attr('src', "../IP/Deathentry.aspx?DrSlno=" + drslno + "&IPOP=" + IpOp + "&IPNO=" + IpNo + "&Pt_No=" + PtNo + "&Module=MD");
                    }
                    else if ('<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "CA") {
                        window.parent.$("#CallingPageDiv").attr('src', "../IP/Deathentry.aspx?DrSlno=" + drslno + "&IPOP=" + IpOp + "&IPNO=" + IpNo + "&Pt_No=" + PtNo + "&Module=CA");
                    }
                    else if ('<%=HttpUtility.JavaScriptStringEncode(Request("From"))%>' == "DrClaim") {
                    window.parent.$("#CallingPageDiv").attr('src', "../DashBoard/DoctorClaimPending.aspx");
                }
                        window.parent.$("#CallingPageDiv").dialog('close');
                });
      
                $('#btnClear').click(function () {
                    $('#txtPatientidSearch').val('');
                    $('#txtFromdate').val('');
                    $('#txtTodate').val('');
                });
            
           
        });
    </script>
    <style type="text/css">
        .fxheader th
        {
             
            height: 30px;
              font-size: 11px;
            
            
        }
        .TitleDisplay
        {
            float: left;
            width: 100%;
            height: 25px;
            color: #c74802;
            background-color: rgb(241,241,241);
            line-height: 25px;
            padding-left: 10px;
            font-size: 17px;
            text-transform: uppercase;
            float: left;
        }
        @media (max-width: 1024px)
        {
            
        .fxheader th
        {
             
            height: 25px;
              font-size: 8px; 
            
            
        }
         #btnDialogClose
        {
            margin-left: -1px;
            height: 12px;
            display: inline;
            height: 15px;
            width: 19px;
            padding: 5px;
            margin-left: -1px;
        }
    </style>
</head>
<body>
    <form id="form1" runat="server">
    <div>
     <div id="divErrorMessage">
    </div>
        <div id="titile" class="TitleDisplay" runat="server">
            Death Entry Search</div>
        <div id="DivRightCloseButton" style="position: fixed; top: 0px; right: 4px;
            width: 15px; height: 20px; border-bottom-color: white; border-bottom-width: 1px;
            background-color: rgb(211, 71, 27);" runat="server">
            <img src="../Img/whiteclose.png" id="btnDialogClose" style="margin-left: -3px;" title="Close">
        </div>
        <asp:ScriptManager ID="DeathEntrySM" runat="server">
        </asp:ScriptManager>
        <asp:UpdatePanel ID="updatePanelDeathEntrySrch" runat="server">
            <ContentTemplate>
                <div id="dvRepeater" style="width: 100%;  overflow:hidden; box-sizing:border-box; margin-top: 37px; height: auto;" runat="server">
                    <table width="100%">
                        <tr>
                            <td style="width:18%;">
                                <div style=" padding-left:5px">
                                    Select Patient No
                                    <input type="text" id="txtPatientidSearch" runat="server" />
                                </div>
                            </td>
                            <td>
                                From Date
                                <input type="text" id="txtFromdate" runat="server" />
                            </td>
                            <td>
                                To Date
                                <input type="text" id="txtTodate" runat="server" />
                                </td>
                                <td style="width:10%;">
                                  <input type="button" id="btnSearch" class="NewButton" accesskey="R" value="Search [Alt+R]" style="width:100px;" runat="server" />
                                </td>
                                <td style="width:10%;">
                                  <input type="button" id="btnClear" class="NewButton" accesskey="C" value=" Clear [Alt+C]" style="width:100px;" runat="server" />
                            </td>
                        </tr>
                    </table>
                    <table class="fxheader" cellspacing="0" rules="all" style="width: 100%;" border="1">
                        <tbody>
                            <tr id="tr1">
                                <th class="header" align="center" style="height: 25px; vertical-align: middle;"
                                    scope="col">
                                    Action
                                </th>
                                <th class="header" align="center" style="height: 25px; vertical-align: middle;"
                                    scope="col">
                                    Patient No.
                                </th>
                                 <th class="header" align="center" style="height: 25px; vertical-align: middle;"
                                    scope="col">
                                    Patient Name
                                </th>
                               
                                <th class="header" align="center" style="height: 25px; vertical-align: middle;"
                                    scope="col">
                                    Date
                                </th>
                               
                            </tr>
                            <asp:Repeater ID="rptDeathEntrySearch" runat="server">
                                <HeaderTemplate>
                               
                                </HeaderTemplate>
                                <ItemTemplate>
                                <tr>
                                    <td>
                                        <%#Container.DataItem("DR_NO")%>
                                    </td>
                                    <td>
                                        <a id="lnkPtno" href="javascript:void(0);">
                                        <%#Container.DataItem("PT_NO")%>
                                        </a>
                                        <input type="hidden" id="hdPtNo" value='<%#Container.DataItem("PT_NO")%>' />
                                        <input type="hidden" id="hdDrSlNo" value='<%#Container.DataItem("DR_SLNO")%>' />
                                        <input type="hidden" id="hdIPOP" value='<%#Container.DataItem("IPOP")%>' />
                                        <input type="hidden" id="hdIPVal" value='<%#Container.DataItem("IP_NO")%>' />
                                        <input type="hidden" id="hdOPVal" value='<%#Container.DataItem("VSC_SLNO")%>' />
                                    </td>
                                    <td style="text-overflow:ellipsis;max-width:100px;overflow:hidden;white-space:nowrap;" title='<%#Container.DataItem("sac_alias")%>.<%#Container.DataItem("PTC_PTNAME")%>'>
                                        <a id="lnkPtname" href="javascript:void(0);">
                                        <%#Container.DataItem("sac_alias")%>.<%#Container.DataItem("PTC_PTNAME")%>
                                        </a>
                                      
                                      
                                    </td>
                                    <td>
                                        <asp:Label ID="lblDrddate" runat="server" Text='<%#Container.DataItem("DRD_DEATH")%>' />
                                    </td>
                                    <td>
                                        <%#Container.DataItem("USC_NAME")%>
                                    </td>
                                </tr>
                            </ItemTemplate>
                                <FooterTemplate>
                                  <asp:Label ID="trempty" runat="server" Text=" no item  to show." Visible="False" />




                                </tbody>
                                </table>
                            </FooterTemplate>
                            </asp:Repeater>
                    </div>
                </ContentTemplate>
            </asp:UpdatePanel>
    </div>
    </form>
</body>
</html>
