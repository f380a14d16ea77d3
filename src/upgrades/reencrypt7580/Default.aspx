<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="upgrades_reencrypt7580_Default" ViewStateEncryptionMode="Always" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
	<link rel="shortcut icon" type="image/x-icon" href="~/images/favicon.ico" />
	<link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
	<link href="~/App_Themes/Menu.Metro.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-1.9.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8000.min.js"></script>
    <title>Passwordstate</title>
	<asp:literal ID="litHead" runat="server"></asp:literal>

	<telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
		<style type="text/css">
			
		</style>
	</telerik:RadCodeBlock>
</head>
<body class="PageBackground">
<form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600">
		<AjaxSettings>
			<telerik:AjaxSetting AjaxControlID="BeginUpgradeButton">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="BeginUpgradeButton" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="UpgradeButton">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table1Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table2Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table3Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table4Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table5Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table6Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table7Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table8Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table9Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table10Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table11Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table12Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table13Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table14Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table15Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table16Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table17Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table18Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table19Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table20Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table21Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table22Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table23Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table24Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table25Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table26Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			<telerik:AjaxSetting AjaxControlID="Table27Button">
				<UpdatedControls>
					<telerik:AjaxUpdatedControl ControlID="StatusLabel" />
					<telerik:AjaxUpdatedControl ControlID="RadGrid1" />
				</UpdatedControls>
			</telerik:AjaxSetting>
			
		</AjaxSettings>
		<ClientEvents>
			
		</ClientEvents>
	</telerik:RadAjaxManager>
 
	<div class="page-heading">
		<img id="PasswordstateLogo" runat="server" src="/images/logos/passwordstate_logo.png" alt="Passwordstate Home Page" style="float: left; border-style: none; margin-left: -3px; padding-right: 10px;" />
	</div>

	<div class="contentDiv">
		<div class="contentHeadingDiv contentAreaBackgroundBorderColor">
			<div class="headingTextDiv contentAreaBorderColor headingTextFont">
				<span>Re-encrypt Your Data</span>
			</div>
		</div>
		<div style="padding:0px 18px 50px 18px;" class="contentArea">
			<!-- Start of page heading data, introduction and buttons -->
			<div class="panel">
				<div class="hd">
					<asp:Image runat="server" ID="Image2" ImageUrl="~/images/black-upgrade-16.png" ImageAlign="Baseline" />
					Re-encrypt your Data:
				</div>
				<div class="ct" style="padding-top: 8px; min-height: 200px;">
									
                    <span style="color: Red;">Not running this step and re-encrypting your data will make your passwords unavailable in Passwordstate.</span><br />
                    <br />

					<telerik:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowSorting="false" ShowStatusBar="true" Skin="Metro" 
						AutoGenerateColumns="false" AllowFilteringByColumn="false" AllowColumnResize="False" PageSize="15" 
						EnableLinqExpressions="false" Width="823px">  
		
						<MasterTableView DataKeyNames="StatusID" ClientDataKeyNames="StatusID" PagerStyle-Mode="NextPrev">
							<Columns>
							
								<telerik:GridTemplateColumn  UniqueName="TableName" DataField="TableName"  SortExpression="TableName" HeaderText="Table Name" 
									CurrentFilterFunction="Contains" DataType="System.String" AutoPostBackOnFilter="true">
									<ItemTemplate><%# HttpUtility.HtmlEncode(Eval("TableName").ToString())%></ItemTemplate>
								</telerik:GridTemplateColumn>

								<telerik:GridTemplateColumn  UniqueName="RecordCount" DataField="RecordCount"  SortExpression="RecordCount" HeaderText="Record Count" 
									CurrentFilterFunction="Contains" DataType="System.String" AutoPostBackOnFilter="true">
									<ItemTemplate><%# HttpUtility.HtmlEncode(Eval("RecordCount").ToString())%></ItemTemplate>
								</telerik:GridTemplateColumn>

								<telerik:GridTemplateColumn  UniqueName="Status" DataField="Status"  SortExpression="Status" HeaderText="Status" 
									HeaderStyle-HorizontalAlign="Center" ItemStyle-HorizontalAlign="Center" DataType="System.Int16" 
									Reorderable="False" HeaderStyle-Width="100" AllowFiltering ="false">
									<ItemTemplate>
										<asp:Image ID="StatusImage" runat="server" BorderWidth="0" Style="vertical-align: middle;"
											ImageUrl='<%# ReturnStatusImage(Eval("Status")) %>' />
                            </ItemTemplate>
								</telerik:GridTemplateColumn>
								
							</Columns>
						</MasterTableView>

						<GroupingSettings CaseSensitive="false" />
						<ClientSettings AllowColumnsReorder="True" ReorderColumnsOnClient="False" ColumnsReorderMethod="Reorder" EnableRowHoverStyle="true">
							<Selecting AllowRowSelect="False" />
							<Resizing AllowResizeToFit="True" AllowColumnResize="True" AllowRowResize="False" ResizeGridOnColumnResize="False" ClipCellContentOnResize="false" EnableRealTimeResize="false" />
						</ClientSettings>
            
						<FilterMenu Skin="Metro" EnableTheming="True">
							<CollapseAnimation Duration="200" Type="OutQuint" />
						</FilterMenu>

					</telerik:RadGrid>

                    <table cellpadding="0" cellspacing="0" border="0" style="width: 823px; padding-top: 8px;">
                        <tr>
                            <td>
                                <asp:Label ID="StatusLabel" runat="server" Text="Status:&nbsp;" style="float: left;"></asp:Label>
                            </td>
                            <td align="right">
                                <asp:LinkButton runat="server" ID="BeginUpgradeButton" OnClientClick="StartUpgrade(); return false;" CssClass="stLink2" >Re-Encrypt Data</asp:LinkButton>
                            </td>
                        </tr>
                    </table>
                    
                    <br /><br /><br />
                </div>
            </div>
        </div>
    </div>
    <asp:LinkButton runat="server" ID="UpgradeButton" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table1Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table2Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table3Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table4Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table5Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table6Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table7Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table8Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table9Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table10Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table11Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table12Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table13Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table14Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table15Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table16Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table17Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table18Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table19Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table20Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table21Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table22Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table23Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table24Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table25Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table26Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="Table27Button" style="display: none;"></asp:LinkButton>
    <asp:LinkButton runat="server" ID="FinishButton" style="display: none;"></asp:LinkButton>
    
</form>            
</body>
</html>
