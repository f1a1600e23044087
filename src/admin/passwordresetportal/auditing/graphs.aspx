<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="graphs.aspx.vb" Inherits="admin_passwordresetportal_auditing_graphs" ViewStateEncryptionMode="Always" %>


<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <link rel="stylesheet" href="../../../App_Themes/stylesheet-8000.css" type="text/css" />
    <link rel="stylesheet" href="../../../App_Themes/DataViz/2016.3.914/kendo.dataviz.min.css" type="text/css"/>

<script type="text/javascript" src="/App_JScript/jquery-1.9.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8397.min.js"></script>
  <script type="text/javascript" src="/App_JScript/DataViz/2016.3.914/kendo.dataviz.min.js"></script>
    
    <title></title>
    <asp:Literal runat="server" ID="litHead" />

        <telerik:RadCodeBlock runat="server" ID="RadCodeBlock1">
        <script type="text/javascript">

            var UserID = '<%=Session("UserID").Replace("\", "¿")%>';
            var WebCharts = '<%=Session("WebCharts")%>';

            function InitialisePage() {
                InitializeRequest();
                InitializeResponse();

                activityTypeComboBox = $find("<%=ActivityTypeComboBox.ClientID %>");
                duration = $find("<%=Duration.ClientID %>");
            }

            function InitializeRequest() {
                var prm = Sys.WebForms.PageRequestManager.getInstance();
                prm.add_initializeRequest(InitializeRequestHandler);
            }

            function SetActivityTypeEmptyMessage() {
                var combo = $find("<%= ActivityTypeComboBox.ClientID %>");
                currentPlatformID = combo.get_allItems()[0].get_value();

                switch (currentPlatformID) {
                    case "0":
                        combo.set_emptyMessage("No Activity Found");
                        break;

                    case "1":
                        combo.set_emptyMessage("No Activity Found");
                        break;

                    case "2":
                        combo.set_emptyMessage("Not Available in WIndows Service");
                        break;

                    case "All Platforms":
                        combo.set_emptyMessage("- Select Activity Type -");
                        break;
                }

                return false;
            }

            function InitializeResponse() {
                var prm = Sys.WebForms.PageRequestManager.getInstance();
                prm.add_endRequest(InitializeResponseHandler);
            }

            function InitializeResponseHandler(sender, args) {
                createChart();
                SetActivityTypeEmptyMessage();
            }
    </script>
    </telerik:RadCodeBlock>

</head>
    <body>
        <form id="form1" runat="server">
            <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600">
            </telerik:RadScriptManager>
            <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600">
                <AjaxSettings >
                    <telerik:AjaxSetting AjaxControlID="RefreshButton">
                        <UpdatedControls>
                            <telerik:AjaxUpdatedControl ControlID="RefreshButton" UpdatePanelRenderMode="Inline" />
                        </UpdatedControls>
                    </telerik:AjaxSetting>
                </AjaxSettings>
            </telerik:RadAjaxManager>
            <div id="outerPageContainer" class="outerPageContainer">
                <telerik:RadAjaxPanel runat="server" ID="MainPanel" Width="100%" Height="100%" CssClass="mainPanel">
                    <div id="innerPageContainer" class="innerPageContainer" style="overflow: visible;">
                        <div id="paddingContainer" class="paddingContainer">
                        <div class="title">
                            <asp:Image runat="server" ID="Image2" imageURL="~/images/black-reporting-16.png" imagealign="Baseline"/>&nbsp;&nbsp;Auditing Graphs
                        </div>
                        <div class="line" style="width: 180px;"></div>
                        Please select the appropriate filters below, and then click on the 'Refresh' button.<br /><br /><br />
                        <div>

                            <fieldset style="height: 90px; width: 900px;">
                                <legend>Graph Filters</legend>
                                <div style="padding-top: 15px; padding-left: 5px;">
                                    <table>
                                        <tr>
                                            <td style="padding-top: 2px; vertical-align: top;">

                                                <strong>Platform:</strong>
                                                <asp:RadioButtonList runat="server" ID="Platform" RepeatDirection="Horizontal" AutoPostBack="false" onclick="UpdateAuditActivityList();">
                                                    <asp:ListItem Value="All Platforms" Selected="True" Text="All"></asp:ListItem>
                                                    <asp:ListItem Value="0" Text="Administration"></asp:ListItem>
                                                    <asp:ListItem Value="1" Text="Portal"></asp:ListItem>
                                                    <asp:ListItem Value="2" Text="Windows Service"></asp:ListItem>
                                                </asp:RadioButtonList>
                                            </td>
                                            <td style="width: 10px; vertical-align: top;">&nbsp;</td>
                                            <td style="vertical-align: top;">
                                                <strong>Audit Activity:</strong><br />
                                                <!-- Platform values are 0 for Web, 1 for Mobile, 2 for API and 3 for Windows Service -->
                                                <telerik:RadComboBox ID="ActivityTypeComboBox" runat="server" Skin="Metro" Width="210px" DropDownWidth="340px" AutoPostBack="false" MaxHeight="300px" CausesValidation="false" EmptyMessage="- Select Activity Type -" Filter="Contains" AllowCustomText="false" MarkFirstMatch="false">
                                                    <Items>
                                                        <telerik:RadComboBoxItem Text="All Activities" Value="All Activities" Selected="true" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Account Unlocked - Manually by Admin" Value="Account Unlocked - Manually by Admin" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Account Unlocked - Password Reset Portal" Value="Account Unlocked - Password Reset Portal" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Email Sent" Value="Email Sent" Platform="2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Enrollment Authentication Failed" Value="Enrollment Authentication Failed" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Enrollment Authentication Successful" Value="Enrollment Authentication Successful" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Enrollment Error" Value="Enrollment Error" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Enrollment Successful" Value="Enrollment Successful" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Identification Failed" Value="Identification Failed" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Identification Successful" Value="Identification Successful" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Password Reset Failed - Password Reset Portal" Value="Password Reset Failed - Password Reset Portal" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Password Reset Successful - Manually by Admin" Value="Password Reset Successful - Manually by Admin" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Password Reset Successful - Password Reset Portal" Value="Password Reset Successful - Password Reset Portal" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Privileged Account Credentials Added" Value="Privileged Account Credentials Added" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Privileged Account Credentials Deleted" Value="Privileged Account Credentials Deleted" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Privileged Account Credentials Updated" Value="Privileged Account Credentials Updated" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Privileged Account Credentials Viewed" Value="Privileged Account Credentials Viewed" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Security Group Added" Value="Security Group Added" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Security Group Deleted" Value="Security Group Deleted" Platform="0" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Account Added" Value="User Account Added" Platform="0,2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Account Added to Security Group" Value="User Account Added to Security Group" Platform="0,2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Account Bad Login Attempt" Value="User Account Bad Login Attempt" Platform="2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Account Lockout" Value="User Account Lockout" Platform="0,2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Account Updated" Value="User Account Updated" Platform="0,2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Account Deleted" Value="User Account Deleted" Platform="0,2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="User Removed From Security Group" Value="User Removed From Security Group" Platform="0,2" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Verification Error" Value="Verification Error" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Verification Failed" Value="Verification Failed" Platform="1" PLActivity="0" />
                                                        <telerik:RadComboBoxItem Text="Verification Successful" Value="Verification Successful" Platform="1" PLActivity="0" />
                                                    </Items>

                                                </telerik:RadComboBox>
                                            </td>
                                            <td style="width: 10px; vertical-align: top;">&nbsp;</td>
                                            <td style="vertical-align: top;">
                                                <strong>Duration:</strong><br />
                                                <telerik:RadComboBox ID="Duration" runat="server" Skin="Metro" Width="80px" AutoPostBack="false" MaxHeight="300px" CausesValidation="false" Filter="Contains" AllowCustomText="false" MarkFirstMatch="false">
                                                    <Items>
                                                        <telerik:RadComboBoxItem Text="6 Months" Value="6" />
                                                        <telerik:RadComboBoxItem Text="1 Year" Value="12" Selected="true" />
                                                        <telerik:RadComboBoxItem Text="1.5 Years" Value="18" />
                                                        <telerik:RadComboBoxItem Text="2 Years" Value="24" />
                                                        <telerik:RadComboBoxItem Text="2.5 Years" Value="30" />
                                                        <telerik:RadComboBoxItem Text="3 Years" Value="36" />
                                                    </Items>
                                                </telerik:RadComboBox>
                                            </td>
                                            <td style="width: 10px; vertical-align: top;">&nbsp;</td>
                                            <td style="vertical-align: top;">
                                                <br />
                                                <asp:LinkButton runat="server" ID="RefreshButton" CssClass="stLink2" CausesValidation="false" onclientclick="redrawChart();">Refresh</asp:LinkButton>
                                            </td>
                                        </tr>
                                    </table>
                                    <br />
                                </div>
                            </fieldset>
                        </div>
                        <br /><br />
                        <div class="chart-wrapper">
                            <div id="chart" style="height: 400px;"></div>
                        </div>
                    </div>
                        </div>
                </telerik:RadAjaxPanel>
            </div>

<telerik:RadCodeBlock runat="server" ID="RadCodeBlock4">
<script type="text/javascript">

    function createChart() {

        var graphStyle = document.getElementById("graphStyle").value;

        $("#chart").kendoChart({
            theme: $(document).data("kendoSkin") || graphStyle,
            dataSource: auditDataSource,
            series: [{
                type: "area",
                field: "Value",
                name: "#=group.value#"
            }],
            legend: {
                position: "bottom"
            },
            valueAxis: {
                labels: {
                    format: "{0}",
                    skip: 2,
                    step: 2
                }
            },
            categoryAxis: {
                field: "LastDateMonth",
                labels: {
                    template: "#=dataItem.MonthValue# #=dataItem.YearValue#"
                }
            },
            tooltip: {
                visible: true,
                template: "#=dataItem.Value# Audit Events (#=dataItem.QueryType#)"
            }
        });
    }

    </script>
    </telerik:RadCodeBlock>

             <!-- Hidden fields -->
            <asp:TextBox runat="server" ID="graphStyle" style="display: none;"></asp:TextBox>
        </form>
    </body>
</html>
