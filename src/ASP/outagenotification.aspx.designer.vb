Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_backups_outagenotification_aspx
        Inherits Global.admin_backups_outagenotification
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/admin/backups/outagenotification.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/backups/outagenotification.aspx"
                dependencies(1) = "~/admin/backups/outagenotification.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildDocumentStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildScriptIncludes() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/jquery-3.3.1.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/cs_library-8397.min.js""></script>" & vbCrLf &
                "    ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControllitHead() As Literal
            Dim literal As New Literal()
            Me.litHead = literal
            literal.ID = "litHead"
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildClientScript() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf &
                "<script type=""text/javascript"">" & vbCrLf &
                vbCrLf &
                "    function pageLoad() {" & vbCrLf &
                "        ResizeWindow();" & vbCrLf &
                "    }" & vbCrLf &
                "        " & vbCrLf &
                "    function OnClientLoad(editor, args) {" & vbCrLf &
                "        var editorObject = editor;" & vbCrLf &
                "        //set the focus in the editor" & vbCrLf &
                "        setTimeout(function () {" & vbCrLf &
                "            if ($('#ReasonDiv').is(':visible'))" & vbCrLf &
                "                $(""#Reason"").focus();" & vbCrLf &
                "            else" & vbCrLf &
                "                editorObject.setFocus();" & vbCrLf &
                "        }, 10);" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    //Automatically resize the window based on the different browser types" & vbCrLf &
                "    function ResizeWindow() {" & vbCrLf &
                "        //Get the Rad Window" & vbCrLf &
                "        var oWindow = GetRadWindow();" & vbCrLf &
                "        var BrowserHeight = $(window.top).height();" & vbCrLf &
                vbTab & "    var x = $('#innerPageContainer').outerHeight();" & vbCrLf &
                vbTab & "    var requiredHeight = x + 75; //Add extra height for the footer" & vbCrLf &
                vbCrLf &
                vbTab & "    if (requiredHeight > BrowserHeight) {" & vbCrLf &
                vbTab & "        //Since the RadWindow is higher than the browser window, we need to allow overflow to occur" & vbCrLf &
                vbTab & "        changecss('html', 'overflow', 'auto')" & vbCrLf &
                vbTab & "        changecss('body', 'overflow', 'auto')" & vbCrLf &
                vbTab & "        changecss('form', 'overflow', 'auto')" & vbCrLf &
                vbTab & "        $('#innerPageContainer').height(requiredHeight); //Give the innerpage a little more height so we can see the entire page when scrolling occurs" & vbCrLf &
                vbTab & "        oWindow.set_height(BrowserHeight - 20);" & vbCrLf &
                vbTab & "    }" & vbCrLf &
                vbTab & "    else {" & vbCrLf &
                vbTab & "        oWindow.set_height(requiredHeight);" & vbCrLf &
                vbTab & "    }" & vbCrLf &
                vbCrLf &
                vbTab & "    oWindow.center();" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    //This code is used to provide a reference to the radwindow ""wrapper""" & vbCrLf &
                "    function GetRadWindow() {" & vbCrLf &
                "        var oWindow = null;" & vbCrLf &
                "        if (window.radWindow) oWindow = window.radWindow; //Will work in Moz in all cases, including clasic dialog" & vbCrLf &
                "        else if (window.frameElement.radWindow) oWindow = window.frameElement.radWindow; //IE (and Moz as well)" & vbCrLf &
                "        return oWindow;" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function Close_Window() {" & vbCrLf &
                "        var oWindow = GetRadWindow();" & vbCrLf &
                "        oWindow.close(""Confirmed"");" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function EmailSent() {" & vbCrLf &
                "        displayPopupMessage('Sending email. Please wait....');" & vbCrLf &
                vbCrLf &
                "        setTimeout(function () {" & vbCrLf &
                "            var oWindow = GetRadWindow();" & vbCrLf &
                "            oWindow.close(""Confirmed"");" & vbCrLf &
                "        }, 3000);" & vbCrLf &
                "    }" & vbCrLf &
                "</script>" & vbCrLf)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
            Me.RadCodeBlock1 = codeBlock
            codeBlock.ID = "RadCodeBlock1"
            Dim script As LiteralControl = Me.BuildClientScript()
            Dim parser As IParserAccessor = codeBlock
            parser.AddParsedSubObject(script)
            Return codeBlock
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Me.Head1 = head
            head.ID = "Head1"
            Dim link As HtmlLink = Me.BuildStylesheetLink()
            Dim scripts As LiteralControl
            Dim title As HtmlTitle
            Dim headLiteral As Literal
            Dim codeBlock As Telerik.Web.UI.RadCodeBlock
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(link)
            scripts = Me.BuildScriptIncludes()
            parser.AddParsedSubObject(scripts)
            title = Me.BuildTitle()
            parser.AddParsedSubObject(title)
            headLiteral = Me.BuildControllitHead()
            parser.AddParsedSubObject(headLiteral)
            codeBlock = Me.BuildControlRadCodeBlock1()
            parser.AddParsedSubObject(codeBlock)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBodyStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFormStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim scriptManager As New Telerik.Web.UI.RadScriptManager()
            Me.RadScriptManager1 = scriptManager
            scriptManager.ID = "RadScriptManager1"
            scriptManager.AsyncPostBackTimeout = 3600
            Return scriptManager
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildAfterScriptManager() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildSendButtonUpdatedControl() As Telerik.Web.UI.AjaxUpdatedControl
            Dim updatedControl As New Telerik.Web.UI.AjaxUpdatedControl()
            updatedControl.ControlID = "SendButton"
            updatedControl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
            Return updatedControl
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildUpdatedControls(ByVal updatedControls As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            Dim updatedControl As Telerik.Web.UI.AjaxUpdatedControl = Me.BuildSendButtonUpdatedControl()
            updatedControls.Add(updatedControl)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildSendButtonAjaxSetting() As Telerik.Web.UI.AjaxSetting
            Dim setting As New Telerik.Web.UI.AjaxSetting()
            setting.AjaxControlID = "SendButton"
            Me.BuildUpdatedControls(setting.UpdatedControls)
            Return setting
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildAjaxSettings(ByVal settings As Telerik.Web.UI.AjaxSettingsCollection)
            Dim setting As Telerik.Web.UI.AjaxSetting = Me.BuildSendButtonAjaxSetting()
            settings.Add(setting)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
            Dim ajaxManager As New Telerik.Web.UI.RadAjaxManager()
            Me.RadAjaxManager1 = ajaxManager
            ajaxManager.ApplyStyleSheetSkin(Me)
            ajaxManager.ID = "RadAjaxManager1"
            CType(ajaxManager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            Me.BuildAjaxSettings(ajaxManager.AjaxSettings)
            Return ajaxManager
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildOuterContainerStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"" style=""overflow: auto !important;"">" & vbCrLf & "        ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildInnerContainerStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf &
                "        <div id=""innerPageContainer"" class=""innerPageContainer"">" & vbCrLf &
                "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
                "         <div class=""title"">")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlImage2() As Image
            Dim img As New Image()
            Me.Image2 = img
            img.ApplyStyleSheetSkin(Me)
            img.ID = "Image2"
            img.ImageUrl = "~/images/black-upgrade-16.png"
            img.ImageAlign = ImageAlign.Baseline
            Return img
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTitleAndInstructions() As LiteralControl
            Dim literal As New LiteralControl("&nbsp;Send Outage Notification</div>" & vbCrLf &
                "    <div class=""line"" style=""width: 310px;""></div>  " & vbCrLf &
                "      <table cellpadding=""0"" cellspacing=""0"" style=""width: 760px; height: 100%;"">" & vbCrLf &
                "             <tr>" & vbCrLf &
                "                <td>Please modify the contents of the Email Template below, and then click the Send button - an email will be sent to all registered users in Passwordstate.<br /><br />      " & vbCrLf &
                "                </td>" & vbCrLf &
                "            </tr>" & vbCrLf &
                "            <tr>" & vbCrLf &
                "                <td>" & vbCrLf &
                "                    ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildEditorCssFile() As Telerik.Web.UI.EditorCssFile
            Dim cssFile As New Telerik.Web.UI.EditorCssFile()
            cssFile.Value = "~/App_Themes/EditorContentArea.css"
            Return cssFile
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildEditorCssFiles(ByVal cssFiles As Telerik.Web.UI.EditorCssFileCollection)
            Dim cssFile As Telerik.Web.UI.EditorCssFile = Me.BuildEditorCssFile()
            cssFiles.Add(cssFile)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlRadEditor1() As Telerik.Web.UI.RadEditor
            Dim editor As New Telerik.Web.UI.RadEditor()
            Me.RadEditor1 = editor
            editor.ApplyStyleSheetSkin(Me)
            editor.ID = "RadEditor1"
            editor.Skin = "Metro"
            editor.Width = New Unit(100.0, UnitType.Percentage)
            editor.Height = New Unit(280.0, UnitType.Pixel)
            editor.NewLineMode = Telerik.Web.UI.EditorNewLineModes.Br
            editor.ToolsFile = "~/App_Data/RadEditorToolbarBasic.xml"
            editor.ToolbarMode = Telerik.Web.UI.EditorToolbarMode.PageTop
            editor.OnClientLoad = "OnClientLoad"
            editor.StripFormattingOnPaste = Telerik.Web.UI.EditorStripFormattingOptions.AllExceptNewLines
            editor.EditModes = Telerik.Web.UI.EditModes.Design Or Telerik.Web.UI.EditModes.Preview
            editor.ContentFilters = Telerik.Web.UI.EditorFilters.DefaultFilters Or Telerik.Web.UI.EditorFilters.PdfExportFilter Or Telerik.Web.UI.EditorFilters.PrintFilter
            CType(editor, IAttributeAccessor).SetAttribute("style", "margin-top: 5px;")
            Me.BuildEditorCssFiles(editor.CssFiles)
            Return editor
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTableEndAndFooterStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf &
                "                </td>" & vbCrLf &
                "            </tr>" & vbCrLf &
                "        </table>" & vbCrLf &
                vbCrLf &
                "        </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "          " & vbCrLf &
                "         <div id=""popupFooter"" class=""popupFooter"">" & vbCrLf &
                "            ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlSendButton() As LinkButton
            Dim button As New LinkButton()
            Me.SendButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "SendButton"
            button.CssClass = "stLink2"
            button.Text = "Send"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBetweenButtons() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "            ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCloseButton() As LinkButton
            Dim button As New LinkButton()
            Me.CloseButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "CloseButton"
            button.CssClass = "stLink2"
            button.Text = "Close"
            button.OnClientClick = "Close_Window();"
            button.CausesValidation = False
            CType(button, IAttributeAccessor).SetAttribute("style", "margin-right: 32px;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFooterEnd() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "        </div> " & vbCrLf & "        ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
            Dim panel As New Telerik.Web.UI.RadAjaxPanel()
            Me.MainPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "MainPanel"
            Dim innerStart As LiteralControl
            Dim titleImage As Image
            Dim instructions As LiteralControl
            Dim editor As Telerik.Web.UI.RadEditor
            Dim footerStart As LiteralControl
            Dim sendLink As LinkButton
            Dim betweenButtons As LiteralControl
            Dim closeLink As LinkButton
            Dim footerEnd As LiteralControl
            Dim parser As IParserAccessor
            panel.Width = New Unit(100.0, UnitType.Percentage)
            panel.Height = New Unit(100.0, UnitType.Percentage)
            panel.CssClass = "mainPanel"
            innerStart = Me.BuildInnerContainerStart()
            parser = panel
            parser.AddParsedSubObject(innerStart)
            titleImage = Me.BuildControlImage2()
            parser.AddParsedSubObject(titleImage)
            instructions = Me.BuildTitleAndInstructions()
            parser.AddParsedSubObject(instructions)
            editor = Me.BuildControlRadEditor1()
            parser.AddParsedSubObject(editor)
            footerStart = Me.BuildTableEndAndFooterStart()
            parser.AddParsedSubObject(footerStart)
            sendLink = Me.BuildControlSendButton()
            parser.AddParsedSubObject(sendLink)
            betweenButtons = Me.BuildBetweenButtons()
            parser.AddParsedSubObject(betweenButtons)
            closeLink = Me.BuildControlCloseButton()
            parser.AddParsedSubObject(closeLink)
            footerEnd = Me.BuildFooterEnd()
            parser.AddParsedSubObject(footerEnd)
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildOuterContainerEnd() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "         " & vbCrLf & "        </div>" & vbCrLf & "    ")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim formStart As LiteralControl = Me.BuildFormStart()
            Dim scriptManager As Telerik.Web.UI.RadScriptManager
            Dim afterScriptManager As LiteralControl
            Dim ajaxManager As Telerik.Web.UI.RadAjaxManager
            Dim outerStart As LiteralControl
            Dim panel As Telerik.Web.UI.RadAjaxPanel
            Dim outerEnd As LiteralControl
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(formStart)
            scriptManager = Me.BuildControlRadScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            afterScriptManager = Me.BuildAfterScriptManager()
            parser.AddParsedSubObject(afterScriptManager)
            ajaxManager = Me.BuildControlRadAjaxManager1()
            parser.AddParsedSubObject(ajaxManager)
            outerStart = Me.BuildOuterContainerStart()
            parser.AddParsedSubObject(outerStart)
            panel = Me.BuildControlMainPanel()
            parser.AddParsedSubObject(panel)
            outerEnd = Me.BuildOuterContainerEnd()
            parser.AddParsedSubObject(outerEnd)
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildDocumentEnd() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal page As admin_backups_outagenotification_aspx)
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            Me.InitializeCulture()
            Dim documentStart As LiteralControl = Me.BuildDocumentStart()
            Dim head As HtmlHead
            Dim bodyStart As LiteralControl
            Dim form As HtmlForm
            Dim documentEnd As LiteralControl
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(documentStart)
            head = Me.BuildControlHead1()
            parser.AddParsedSubObject(head)
            bodyStart = Me.BuildBodyStart()
            parser.AddParsedSubObject(bodyStart)
            form = Me.BuildControlform1()
            parser.AddParsedSubObject(form)
            documentEnd = Me.BuildDocumentEnd()
            parser.AddParsedSubObject(documentEnd)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 374440329
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
