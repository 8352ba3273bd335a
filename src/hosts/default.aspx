<%@ Page Language="VB" AutoEventWireup="false" EnableEventValidation="true" CodeBehind="default.aspx.vb" Inherits="hosts_default" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server" id="Head1">
<link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
<link href="~/App_Themes/Menu.Metro.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-3.3.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8397.min.js"></script>
<script type="text/javascript" src="/App_JScript/clipboard.min.js"></script>
<title></title>
<asp:Literal runat="server" ID="litHead"></asp:Literal>
<telerik:RadCodeBlock runat="server">
        <link rel="stylesheet" href="<%=Telerik.Web.SkinRegistrar.GetWebResourceUrl(Page, GetType(Telerik.Web.UI.RadGrid), "Telerik.Web.UI.Skins.Metro.Common.radActionsSprite.png")%>" />
</telerik:RadCodeBlock>
<style type="text/css">
  
    #message{
        text-align: center; margin:0px; margin-top: 165px;
   
    }

    /* Show the Raddock elements*/
    .rdDisabled .rdTop .rdLeft,
    .rdDisabled .rdTop .rdCenter,
    .rdDisabled .rdTop .rdRight
    {
        background: #2d3e50 !important;
    }

     /* Hide the Raddock elements*/
    .rdDisabled .rdMiddle .rdLeft,
    .rdDisabled .rdMiddle .rdRight,
    .rdDisabled .rdBottom .rdLeft,
    .rdDisabled .rdBottom .rdCenter,
    .rdDisabled .rdBottom .rdRight,
    .rdDisabled .rdTop .rdLeft,
    .rdDisabled .rdTop .rdCenter,
    .rdDisabled .rdTop .rdRight
    {
        background-image: none !important;
        background: transparent !important;
    }

    .rdContent,.raddock, .raddockzone, .rdSideBorders
    {
        overflow:visible !important;
    }   
</style>
<telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript">
    
    function pageLoad(sender, args) {

        //We only need to execute the code below on initial page load, not on async postback
        if (!args.get_isPartialLoad()) {

            //Hide the loading panel
            if (typeof top.frames['shell_frame'].HideLoadingPanel == 'function')
                top.frames['shell_frame'].HideLoadingPanel();               
        }
    }
         
    function onGridMenuClicked(sender, eventArgs) {
        var item = eventArgs.get_item();

        // ¿ is used so we can extract multiple values
        // Arg(0) = CredentialID
        // Arg(1) = HostName
        // Arg(2) = Description
        // Arg(3) = PasswordID

        var commandArgs = item.get_value().split("¿");
        
        if (item.get_text() == 'Delete') {
            var alertMessage = "Are you sure you want to delete the Remote Session Credential - the Linked Password will not be deleted?";
            var proceed = confirm(alertMessage);
            if (!proceed) {
                eventArgs.set_cancel(true);
                sender.findItemByValue("RootMenu").close();
            }
        }        
    }
        
    function GridActionsIndexChanging(sender, eventArgs) {
        var numberRecords = eventArgs.get_item().get_value()

        if (numberRecords == '0') {
            var alertMessage = "Are you sure you want to display All Records - this could cause slow page loading times depending on how many records there are to display?";
            var proceed = confirm(alertMessage);
            if (!proceed)
                eventArgs.set_cancel(true);
        }
    }
    </script>
</telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager runat="server" ID="RadScriptManager1" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager runat="server" ID="RadAjaxManager1" AsyncPostBackTimeout="3600">
            <AjaxSettings>
                <telerik:AjaxSetting AjaxControlID="RadGrid1">                        
                    <UpdatedControls>
                         <telerik:AjaxUpdatedControl ControlID="RadGrid1" />
                    </UpdatedControls>                      
                </telerik:AjaxSetting>
            </AjaxSettings>
        </telerik:RadAjaxManager>

            <div runat="server" id="outerPageContainer" class="outerPageContainer" style="width: 100%; height: 100%;">
                <telerik:RadAjaxPanel runat="server" ID="MainPanel" CssClass="mainPanel" Width="100%" Height="100%">
                    <div id="innerPageContainer" class="innerPageContainer" style="overflow: visible;">
                        <div id="paddingContainer" class="paddingContainer">

                            <div class="homePageTitle" style="padding-right: 15px;">Hosts Home</div>
                            <div class="line" style="width: 100%; margin-top: -5px;"></div>
                                      
                            <div id="GatewayAlert" runat="server">
                                <div class="roundbox">              
                                    <div class="boxcontenttext">
                                        <table style="border: 0px; padding: 6px 10px 6px 10px;">
                                            <tr>
                                                <td style="vertical-align: top;"><asp:Image runat="server" ID="AlertImage" ImageUrl="~/images/red-info-16.png" ImageAlign="AbsBottom" /></td>
                                                <td style="vertical-align: top;width: 5px;">&nbsp;-&nbsp;</td>
                                                <td style="vertical-align: top; color: #000000;">It appears the instructions have not been followed to configure the Gateway for the Browser Based version of the Remote Session Launcher.</td>
                                            </tr>
                                            <tr>
                                                <td style="vertical-align: top;"></td>
                                                <td style="vertical-align: top;width: 5px;">&nbsp;-&nbsp;</td>
                                                <td style="vertical-align: top; color: #000000;">Please follow the instructions under the Help Menu -> User Manual -> KB Articles -> Configure Browser Based Remote Session Launcher Gateway, for what's required.</td>
                                            </tr>
                                        </table>
                                    </div>
                                </div>      
                            </div>
                            <telerik:RadDockLayout runat="server" ID="RadDockLayout1" Skin="Metro" RenderingMode="Native">
                                <table style="width: 100%;">
                                    <tr>
                                        <td runat="server" id="RadDockColumn1" style="vertical-align: top;">
                                            <telerik:RadDockZone ID="Zone1" runat="server" Orientation="Vertical" EnableAnimation="true" BorderStyle="None" style="z-index: 30 !important;">
                                                <telerik:RadDock runat="server" ID="HostsStatssDock" DockMode="Docked" Title="Search Passwords" Width="100%" CssClass="rdDisabled" DockHandle="None" DefaultCommands="None" AllowedZones="Zone1,Zone2" style="border: 0px;">
                                                    <ContentTemplate>
                                                        <div id="HostStats_Div" runat="server" style="word-break: break-all;">
                                                
                                                            <fieldset style="width: 100%; min-height: 180px; padding: 0;">
                                                                <legend class="title" style="margin-left: 10px;">Host Statistics</legend>

                                                                <div style="padding: 5px 10px 5px 10px;">
                                                                                                                                       
                                                                    <table style="border: 0; padding: 0px;">
                                                                        <tr>
                                                                            <td style="vertical-align: top; width: 50%;">
                                                                                <table style="border: 0; padding: 0px;">
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label13" Text="Total Hosts" ForeColor="Black"></asp:Label>
                                                                                            : </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="TotalHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label27" Text="Unmanaged Hosts" ForeColor="Black"></asp:Label>
                                                                                            : </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="UnmanagedHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label18" Text="Windows Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="WindowsHosts"></asp:Label>
                                                                                    </tr>

                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label17" Text="Linux Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="LinuxHosts"></asp:Label>
                                                                                    </tr>
                                                                                    
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label23" Text="Password Resets" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="PasswordResets"></asp:Label>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label16" Text="Firewall Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="FirewallHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>                                                                                    
                                                                                </table>
                                                                            </td>
                                                                            <td style="height: 25px; width: 20px;">&nbsp;</td>
                                                                            <td style="vertical-align: top; width: 50%;">
                                                                                <table style="border: 0; padding: 0px;">
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label22" Text="Out-Of-Band Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="OutOfBandHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label21" Text="Router Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="RouterHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label19" Text="Switch Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="SwitchHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label20" Text="Unix Hosts" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="UnixHosts"></asp:Label>
                                                                                        </td>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label25" Text="Folder Documents" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="FolderDocuments"></asp:Label>
                                                                                    </tr>
                                                                                    <tr>
                                                                                        <td style="height: 20px; width: 120px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="Label24" Text="Host Documents" ForeColor="Black"></asp:Label>
                                                                                            : 
                                                                                        </td>
                                                                                        <td style="height: 20px; vertical-align: top;">
                                                                                            <asp:Label runat="server" ID="HostDocuments"></asp:Label>
                                                                                    </tr>                                                                                    
                                                                                </table>
                                                                            </td>
                                                                        </tr>
                                                                    </table>
                                                                 </div>
                                                            </fieldset>

                                                            <div style="margin-top: 8px;">
                                                                 <asp:LinkButton runat="server" ID="AddHostButton" CssClass="stLink" CausesValidation="false">Add Host</asp:LinkButton>&nbsp;|&nbsp;
                                                                <asp:LinkButton runat="server" ID="ViewHostsButton" CssClass="stLink" CausesValidation="false">View All Host Records</asp:LinkButton>&nbsp;|&nbsp;
                                                                <asp:LinkButton runat="server" ID="DiscoveryJobsButton" CssClass="stLink" CausesValidation="false">View Host Discovery Jobs</asp:LinkButton>
                                                            </div>
                                                        </div>
                                                    </ContentTemplate>
                                                </telerik:RadDock></telerik:RadDockZone>
                                
                                        </td>

                                        <td runat="server" id="RadDockColumn2" style="vertical-align: top;">
                                            <telerik:RadDockZone ID="Zone2" runat="server" Orientation="Vertical" EnableAnimation="true" BorderStyle="None" style="vertical-align: top; z-index: 30 !important;">
                                                <telerik:RadDock runat="server" ID="RemoteSessionCredentialsDock" DockMode="Docked" Title="" Width="100%" CssClass="rdDisabled" DockHandle="None" DefaultCommands="None" AllowedZones="Zone1,Zone2" style="border: 0px;">
                                                    <ContentTemplate>
                                                        <div id="RemoteSessionCredentials_Div" runat="server" style="word-break: break-all;">

                                                                    <div class="homePageTitle" style="padding-top: 10px;">
                                                                        <div class="HomePageHeader" style="height: 22px !important; padding-top: 5px;">
                                                                        <asp:Image runat="server" ID="Image2" ImageUrl="~/images/black-credentials-16.png" ImageAlign="Baseline" style="padding-left: 3px;"/>&nbsp;Remote Session Credentials
                                                                        </div>
                                                                    </div>
                                                                     <telerik:RadGrid runat="server" ID="RadGrid1" AllowPaging="true" AllowSorting="true" Skin="Metro" AutoGenerateColumns="false" AllowColumnResize="True" PageSize="10" ShowStatusBar="true" EnableLinqExpressions="false" AllowMultiRowSelection="true">
                            
                                                                        <MasterTableView DataKeyNames="CredentialID,HostName,ImageFileName,Description,PasswordID,RemoteConnectionType" ClientDataKeyNames="CredentialID,HostName,ImageFileName,Description,PasswordID,RemoteConnectionType" AllowFilteringByColumn="true">

                                                                            <PagerStyle Mode="Advanced" />
                                           
                                                                            <Columns>
                                                                                <telerik:GridTemplateColumn HeaderText="CredentialID" UniqueName="CredentialID" Visible="False" DataField="CredentialID" SortExpression="CredentialID" DataType="System.Int32">
                                                                                    <ItemTemplate>
                                                                                            <%# Eval("CredentialID")%>
                                                                                        </ItemTemplate>    
                                                                                </telerik:GridTemplateColumn>                                                                       
                                                        
                                                                                <telerik:GridTemplateColumn UniqueName="ActionsColumn" HeaderText="Actions" AllowFiltering="false" HeaderStyle-HorizontalAlign="Center" ItemStyle-HorizontalAlign="Left" HeaderStyle-Width="60px" ItemStyle-Width="60px">
                                                                                    <ItemTemplate>
                                                                                            <telerik:RadMenu runat="server" ID="RadMenu1" Style="padding-left: 15px; z-index: 10;" Skin="Metro" OnClientItemClicking="onGridMenuClicked" BorderColor="Transparent" BackColor="Transparent" ForeColor="Transparent" ClickToOpen="true" OnItemClick="RadMenu1_ItemClick">
                                                                                            <ExpandAnimation Duration="1" />
                                                                                            <CollapseAnimation Duration="1" />
                                                                                            <Items>
                                                                                                <telerik:RadMenuItem Value="RootMenu" PostBack="false" ImageUrl="~/images/action3.png" HoveredImageUrl="~/images/action3_hover.png" ExpandedImageUrl="~/images/action3_expanded.png" Style="height: 18px; margin-top: -2px; cursor: pointer;">
                                                                                                    <GroupSettings OffsetX="1" OffsetY="2" />
                                                                                                    <Items>
                                                                                                        <telerik:RadMenuItem Text="Delete" FocusedCssClass ="BaseColor" ImageUrl="~/images/black-delete-16.png" Style="cursor: pointer;"/>
                                                                                                        <telerik:RadMenuItem Text="View Permissions" FocusedCssClass ="BaseColor" ImageUrl="~/images/black-user-accounts-16.png" Style="cursor: pointer;"/>
                                                                                                    </Items>
                                                                                                </telerik:RadMenuItem>
                                                                                            </Items>                                            
                                                                                        </telerik:RadMenu>
                                                                                        </ItemTemplate>
                                                                                </telerik:GridTemplateColumn>

                                                                                <telerik:GridTemplateColumn UniqueName="Description" HeaderText="Description" DataField="Description" SortExpression="Description" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left">                    
                                                                                    <ItemTemplate>
                                                                                            <asp:LinkButton runat="server" ID="LinkButton1" CssClass="GridHyperlink" CommandArgument='<%# String.Format("{0}¿{1}", Eval("CredentialID"), Eval("PasswordID")) %>' CommandName="EditCredential"><%#HttpUtility.HtmlEncode(Eval("Description"))%></asp:LinkButton>
                                                                                        </ItemTemplate>
                                                                                </telerik:GridTemplateColumn>

                                                                                <telerik:GridTemplateColumn UniqueName="HostName" HeaderText="Host Name Match" DataField="HostName" SortExpression="HostName" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left">                    
                                                                                    <ItemTemplate>
                                                                                            <asp:Image runat="server" ID="HostImage" BorderWidth="0" ImageUrl="~/images/black-hosts-16.png" Style="vertical-align: middle; width: 14px; height: 14px;" />
                                                                                            <%#HttpUtility.HtmlEncode(Eval("HostName"))%>
                                                                                        </ItemTemplate>
                                                                                </telerik:GridTemplateColumn>

                                                                                 <telerik:GridTemplateColumn HeaderText="Site Location" UniqueName="SiteLocation" DataField="SiteLocation" DataType="System.String" AllowFiltering="true" SortExpression="SiteLocation">
                                                                                    <ItemTemplate><%#HttpUtility.HtmlEncode(Eval("SiteLocation"))%></ItemTemplate>
                                                                                </telerik:GridTemplateColumn>

                                                                                <telerik:GridTemplateColumn HeaderText="Connection Type" UniqueName="RemoteConnectionType" DataField="RemoteConnectionType" DataType="System.String" AllowFiltering="true" SortExpression="RemoteConnectionType">
                                                                                    <ItemTemplate><%#HttpUtility.HtmlEncode(Eval("RemoteConnectionType"))%></ItemTemplate>
                                                                                </telerik:GridTemplateColumn>

                                                                                <telerik:GridTemplateColumn UniqueName="UserName" HeaderText="Linked To Password" DataField="UserName" DataType="System.String" AllowFiltering="true" SortExpression="UserName">                    
                                                                                    <ItemTemplate>
                                                                                            <asp:Image runat="server" ID="PasswordListImage" BorderWidth="0" Style="vertical-align: middle; margin-top: -2px;" ToolTip='<%#HttpUtility.HtmlEncode(Eval("TreePath"))%>' />
                                                                                            <asp:Label runat="server" ID="LinkedPassword"><%#HttpUtility.HtmlEncode(Eval("Title"))%></asp:Label>

                                                                                        </ItemTemplate>
                                                                                </telerik:GridTemplateColumn>
                                                    
                                                                            </Columns>
                                                                                
                                                                        </MasterTableView>

                                                                        <GroupingSettings CaseSensitive="false" />
    
                                                                        <ClientSettings AllowColumnsReorder="True" EnableRowHoverStyle="true">
                                                            
                                                                            <Resizing AllowResizeToFit="true" AllowColumnResize="True" AllowRowResize="False" ResizeGridOnColumnResize="False" ClipCellContentOnResize="False" EnableRealTimeResize="False" />
                                                                        </ClientSettings>

                                                                        <FilterMenu Skin="Metro" EnableTheming="True">
                                                                            <CollapseAnimation Duration="200" Type="OutQuint" />
                                                                        </FilterMenu>

                                                                    </telerik:RadGrid>                                                                       
                                                             <div style="margin-top: 8px;">
                                                                    <asp:LinkButton runat="server" ID="AddButton" CssClass="stLink" CausesValidation="false">Add Credential</asp:LinkButton>&nbsp;|&nbsp;
                                                                    <span runat="server" id="ConfigureClientRSLDiv">
                                                                    <asp:LinkButton runat="server" ID="ConfigureBrowserButton" CssClass="stLink" CausesValidation="false">Install and Configure Client Based Remote Session Launcher</asp:LinkButton>&nbsp;|&nbsp;
                                                                    </span>
                                                                    <div runat="server" id="GridActions" style="display: inline;">
                                                                        <telerik:RadComboBox runat="server" ID="GridActionsComboBox" Skin="Metro" AutoPostBack="true" OnClientSelectedIndexChanging="GridActionsIndexChanging" Width="160px">
                                                                            <Items>
                                                                                <telerik:RadComboBoxItem Text="Grid Layout Actions..." Font-Italic="True"/>
                                                                                <telerik:RadComboBoxItem Text="Save Grid Layout" Value="Save" ImageUrl="/images/black-save-16.png"/>
                                                                                <telerik:RadComboBoxItem Text="Reset to 10 Records" Value="10" ImageUrl="/images/black-bars-10-16.png"/>
                                                                                <telerik:RadComboBoxItem Text="Reset to 20 Records" Value="20" ImageUrl="/images/black-bars-20-16.png"/>
                                                                                <telerik:RadComboBoxItem Text="Reset to 30 Records" Value="30" ImageUrl="/images/black-bars-30-16.png"/>
                                                                                <telerik:RadComboBoxItem Text="Reset to 40 Records" Value="40" ImageUrl="/images/black-bars-40-16.png"/>
                                                                                <telerik:RadComboBoxItem Text="Reset to 50 Records" Value="50" ImageUrl="/images/black-bars-50-16.png"/>
                                                                                <telerik:RadComboBoxItem Text="Reset to All Records" Value="0" ImageUrl="/images/black-bars-all-16.png"/>
                                                                            </Items>
                                                                        </telerik:RadComboBox>
                                                                    </div>
                                                            </div>
                                                        </div>
                                                    </ContentTemplate>
                                                </telerik:RadDock></telerik:RadDockZone>
                                        </td>
                                    </tr>
                                </table>
                            </telerik:RadDockLayout>
 
                        </div>
                    </div>
                </telerik:RadAjaxPanel>
            </div>
    </form>
</body>
</html>
