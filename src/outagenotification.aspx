<%@ Page Language="VB" AutoEventWireup="false" CodeFile="outagenotification.aspx.vb" Inherits="admin_backups_outagenotification" ViewStateEncryptionMode="Always" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
<link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-3.3.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8397.min.js"></script>
    <title></title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript">

    function pageLoad() {
        ResizeWindow();
    }
        
    function OnClientLoad(editor, args) {
        var editorObject = editor;
        //set the focus in the editor
        setTimeout(function () {
            if ($('#ReasonDiv').is(':visible'))
                $("#Reason").focus();
            else
                editorObject.setFocus();
        }, 10);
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

    function EmailSent() {
        displayPopupMessage('Sending email. Please wait....');

        setTimeout(function () {
            var oWindow = GetRadWindow();
            oWindow.close("Confirmed");
        }, 3000);
    }
</script>
</telerik:RadCodeBlock></head>
<body>
    <form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
    <telerik:RadAjaxManager ID="RadAjaxManager1" AsyncPostBackTimeout="3600" runat="server">
        <AjaxSettings>
            <telerik:AjaxSetting AjaxControlID="SendButton">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="SendButton" UpdatePanelRenderMode="Inline" />
                </UpdatedControls>
            </telerik:AjaxSetting>
        </AjaxSettings>
    </telerik:RadAjaxManager>
    <div id="outerPageContainer" class="outerPageContainer" style="overflow: auto !important;">
        <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" Height="100%" CssClass="mainPanel">
        <div id="innerPageContainer" class="innerPageContainer">
            <div id="paddingContainer" class="paddingContainer">
         <div class="title"><asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-upgrade-16.png" ImageAlign="Baseline" />&nbsp;Send Outage Notification</div>
    <div class="line" style="width: 310px;"></div>  
      <table cellpadding="0" cellspacing="0" style="width: 760px; height: 100%;">
             <tr>
                <td>Please modify the contents of the Email Template below, and then click the Send button - an email will be sent to all registered users in Passwordstate.<br /><br />      
                </td>
            </tr>
            <tr>
                <td>
                    <telerik:RadEditor ID="RadEditor1" runat="server" Skin="Metro" Width="100%" Height="280px" NewLineMode="Br" ToolsFile="~/App_Data/RadEditorToolbarBasic.xml" ToolbarMode="PageTop" OnClientLoad="OnClientLoad" StripFormattingOnPaste="AllExceptNewLines" EditModes="Design, Preview" ContentFilters="DefaultFilters, PdfExportFilter, PrintFilter" style="margin-top: 5px;"><CssFiles><telerik:EditorCssFile Value="~/App_Themes/EditorContentArea.css" /></CssFiles></telerik:RadEditor>
                </td>
            </tr>
        </table>

        </div>
            </div>
          
         <div id="popupFooter" class="popupFooter">
            <asp:LinkButton ID="SendButton" runat="server" CssClass="stLink2" Text="Send" />
            <asp:LinkButton ID="CloseButton" runat="server" CssClass="stLink2" 
                Text="Close" OnClientClick="Close_Window();" CausesValidation="false" style="margin-right: 32px;" />
        </div> 
        </telerik:RadAjaxPanel>
         
        </div>
    </form>
</body>
</html>
