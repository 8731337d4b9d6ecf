<%@ Page Language="VB" AutoEventWireup="false" CodeFile="emailpasswordlink.aspx.vb" Inherits="passwords_shared_emailpasswordlink" ValidateRequest="false" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">

    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-3.4.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8806.min.js"></script>
<script type="text/javascript" src="/App_JScript/clipboard.min.js"></script>
    
    <title></title>
	<asp:Literal runat="server" id="litHead" />

    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript">
           
    function pageLoad() {

        var clipboard = new Clipboard('.multiple', {
            text: function (trigger) {
                displayPopupMessage('Password Permalink copied to Clipboard');
                var theClipValue = document.getElementById("Permalink").value;
                trigger.setAttribute('clipValue', theClipValue);
                return trigger.getAttribute('clipValue');
            }
        });

        $('div.multiple').mousedown(function () {
            $(this).css("background-image", 'url(/images/clipboard_pressed.png)');
        });

        $('div.multiple').mouseup(function () {
            $(this).css("background-image", 'url(/images/clipboard.png)');
        });

        ResizeWindow();
    }

    function checkPageValid(sender, args) {
        var validated = Page_ClientValidate('Val');
        if (validated) {
            displayPopupMessage('Sending email. Please wait....');
            return true;
        }
        else {
            alert('Email Address is a required field');
            return false;
        }
    }

    //Automatically resize the window based on the different browser types
    function ResizeWindow() {
        //Get the Rad Window
        var oWindow = GetRadWindow();
        var BrowserHeight = $(window.top).height();
	    var x = $('#innerPageContainer').outerHeight();
	    var requiredHeight = x + 75; //Add extra height for the footer

	    if (requiredHeight > BrowserHeight) {
	        //Since the RadWindow is higher than the browser window, we need to allow overflow to occur
	        changecss('html', 'overflow', 'auto')
	        changecss('body', 'overflow', 'auto')
	        changecss('form', 'overflow', 'auto')
	        $('#innerPageContainer').height(requiredHeight); //Give the innerpage a little more height so we can see the entire page when scrolling occurs
	        oWindow.set_height(BrowserHeight - 20);
	    }
	    else {
	        oWindow.set_height(requiredHeight);
	    }

	    oWindow.center();
    }

    //This code is used to provide a reference to the radwindow "wrapper"
    function GetRadWindow() {
        var oWindow = null;
        if (window.radWindow) oWindow = window.radWindow; //Will work in Moz in all cases, including clasic dialog
        else if (window.frameElement.radWindow) oWindow = window.frameElement.radWindow; //IE (and Moz as well)
        return oWindow;
    }

    function Close_Window() {

        var oWindow = GetRadWindow();
        oWindow.close("Confirmed");
    }

    function OnClientDropDownOpening(sender, eventArgs) {
        if (sender.get_items().get_count() == 0)
            eventArgs.set_cancel(true);
    }

</script>
    </telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" AsyncPostBackTimeout="3600" runat="server"></telerik:RadScriptManager>
    <div id="outerPageContainer" class="outerPageContainer" style="overflow: auto !important;">
        <telerik:RadAjaxPanel Width="100%" Height="100%" CssClass="mainPanel" ID="MainPanel" runat="server">
        <div id="innerPageContainer" class="innerPageContainer">
            <div id="paddingContainer" class="paddingContainer">
         <div class="title"><asp:Image runat="server" ID="Image2" ImageUrl="~/images/black-email-templates-16.png" ImageAlign="Baseline" />&nbsp;Copy or Email Password Permalink</div>
    <div class="line" style="width: 310px;"></div>  
      <table cellpadding="0" cellspacing="0" style="height: 100%;">
             <tr>
                <td>To email another user the Password Link details below, please select the user from the drop-down list below.<br /><br />      
                </td>
            </tr>
            <tr>
                <td>
                <table>
                <tr><td>
                <table cellpadding="0" cellspacing="0" style="height: 100%;">
                         <tr>
                            <td style="height: 25px; width: 160px;"><asp:Label runat="server" ID="Label1" Text="Select Email Address" Font-Bold="true" /><span class="requiredField">*</span>
                            </td>
                            <td>
                                <!-- With all the email addresses in the database being the same, navigating off this control with the Tab key will cause the first entry to be selected, not the one you want.
                                     Not an issue in real life as all the email addresses will be unique -->
                                <telerik:RadComboBox ID="UserCombobox" runat="server" Skin="Metro" AllowCustomText="true" Filter="Contains" MarkFirstMatch="False" Height="150px" Width="350px" DataSourceID="SqlDataSource1" DataTextField="UserDetails" DataValueField="EmailAddress" EmptyMessage="Search for people..." >
                                </telerik:RadComboBox>
                                 <asp:SqlDataSource ID="SqlDataSource1" ProviderName="System.Data.SqlClient" runat="server" SelectCommand="SELECT COALESCE(FirstName, '') + ' ' + COALESCE(Surname, '') + '(' + COALESCE(EmailAddress, '') + ')' AS UserDetails, EmailAddress FROM [UserAccounts] WHERE (EmailAddress <> '') AND (Enabled = 1) ORDER BY FirstName, Surname" ConnectionString="<%$ ConnectionStrings:PasswordstateConnectionString %>">

                                 </asp:SqlDataSource>
                            </td>
                        </tr>
                        <tr>
                            <td style="height: 25px; width: 160px;"><asp:Label runat="server" ID="Label3" Text="Subject" Font-Bold="true" /><span class="requiredField">*</span>
                            </td>
                            <td style="height: 25px;"><asp:TextBox runat="server" ID="EmailSubject" Width="345px" MaxLength="100" Text=""/>
                            </td>
                        </tr>
                        <tr>
                            <td style="height: 25px; width: 160px;"><asp:Label runat="server" ID="Label2" Text="Permalink" Font-Bold="true" /><span class="requiredField">*</span>
                            </td>
                            <td style="height: 25px;">
                                <table cellpadding="0" cellspacing="0" style="height: 100%;">
                                    <tr>
                                        <td><asp:TextBox runat="server" ID="Permalink" Width="345px" /></td>
                                        <td>
                                            <div style="margin-left: 20px;">
								                <div id="d_clip_button" class="multiple" runat="server"></div>
						                    </div>
                                        </td>
                                    </tr>
                                  </table>
                            </td>
                        </tr>
                    </table>
                </td>
                    <td>
                        &nbsp;</td>
                    <td>
                        &nbsp;</td>
                </tr>
                <tr><td valign="top">
                   <telerik:RadEditor ID="RadEditor1" runat="server" Skin="Metro" Width="655px" Height="260px" AutoResizeHeight="False" NewLineMode="Br" ToolbarMode="ShowOnFocus" ToolsFile="~/App_Data/RadEditorToolbarBasic.xml" StripFormattingOptions="AllExceptNewLines" EditModes="Design, Preview" ContentFilters="DefaultFilters, ConvertToXhtml, DefaultTidy">
                        <CssFiles>
                            <telerik:EditorCssFile Value="~/App_Themes/EditorContentArea.css"  />
                        </CssFiles>
                    </telerik:RadEditor>
                </td><td valign="top">&nbsp;</td><td valign="top"></td></tr>
                </table>
                </td>
            </tr>
        </table>
        <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="UserCombobox" Display="None" ErrorMessage="Email Address is a required field" ValidationGroup="Val"></asp:RequiredFieldValidator>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" Height="67px" ShowMessageBox="True" ShowSummary="False" />
        </div>
            </div>
          
         <div id="popupFooter" class="popupFooter">
            <asp:LinkButton CssClass="stLink2" ID="SendEmailButton" runat="server" Text="Send Email" OnClientClick="checkPageValid();" ValidationGroup="Val" />
            <asp:LinkButton CssClass="stLink2" ID="CloseButton" runat="server" Text="Close" CausesValidation="False" style="margin-right: 32px;" />
        </div> 
        </telerik:RadAjaxPanel>
         
        </div>
    </form>
</body>
</html>
