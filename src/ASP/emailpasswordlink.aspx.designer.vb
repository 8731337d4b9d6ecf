Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class passwords_shared_emailpasswordlink_aspx
        Inherits Global.passwords_shared_emailpasswordlink
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/passwords/shared/emailpasswordlink.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/passwords/shared/emailpasswordlink.aspx"
                dependencies(1) = "~/passwords/shared/emailpasswordlink.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "~/App_Themes/stylesheet-8000.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/jquery-3.4.1.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/cs_library-8806.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/clipboard.min.js""></script>" & vbCrLf &
                "    ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllitHead() As Literal
            Dim ctrl As New Literal()
            litHead = ctrl
            ctrl.ID = "litHead"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "<script type=""text/javascript"">" & vbCrLf &
                "           " & vbCrLf &
                "    function pageLoad() {" & vbCrLf &
                vbCrLf &
                "        var clipboard = new Clipboard('.multiple', {" & vbCrLf &
                "            text: function (trigger) {" & vbCrLf &
                "                displayPopupMessage('Password Permalink copied to Clipboard');" & vbCrLf &
                "                var theClipValue = document.getElementById(""Permalink"").value;" & vbCrLf &
                "                trigger.setAttribute('clipValue', theClipValue);" & vbCrLf &
                "                return trigger.getAttribute('clipValue');" & vbCrLf &
                "            }" & vbCrLf &
                "        });" & vbCrLf &
                vbCrLf &
                "        $('div.multiple').mousedown(function () {" & vbCrLf &
                "            $(this).css(""background-image"", 'url(/images/clipboard_pressed.png)');" & vbCrLf &
                "        });" & vbCrLf &
                vbCrLf &
                "        $('div.multiple').mouseup(function () {" & vbCrLf &
                "            $(this).css(""background-image"", 'url(/images/clipboard.png)');" & vbCrLf &
                "        });" & vbCrLf &
                vbCrLf &
                "        ResizeWindow();" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function checkPageValid(sender, args) {" & vbCrLf &
                "        var validated = Page_ClientValidate('Val');" & vbCrLf &
                "        if (validated) {" & vbCrLf &
                "            displayPopupMessage('Sending email. Please wait....');" & vbCrLf &
                "            return true;" & vbCrLf &
                "        }" & vbCrLf &
                "        else {" & vbCrLf &
                "            alert('Email Address is a required field');" & vbCrLf &
                "            return false;" & vbCrLf &
                "        }" & vbCrLf &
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
                vbCrLf &
                "        var oWindow = GetRadWindow();" & vbCrLf &
                "        oWindow.close(""Confirmed"");" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function OnClientDropDownOpening(sender, eventArgs) {" & vbCrLf &
                "        if (sender.get_items().get_count() == 0)" & vbCrLf &
                "            eventArgs.set_cancel(true);" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "</script>" & vbCrLf)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim ctrl As New Telerik.Web.UI.RadCodeBlock()
            RadCodeBlock1 = ctrl
            ctrl.ID = "RadCodeBlock1"
            Dim scriptLiteral As LiteralControl = Me.__BuildControl__control6()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(scriptLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Head1 = ctrl
            ctrl.ID = "Head1"
            Dim styleLink As HtmlLink = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(styleLink)
            Dim scriptsLiteral As LiteralControl = Me.__BuildControl__control4()
            parser.AddParsedSubObject(scriptsLiteral)
            Dim title As HtmlTitle = Me.__BuildControl__control5()
            parser.AddParsedSubObject(title)
            Dim headLiteral As Literal = Me.__BuildControllitHead()
            parser.AddParsedSubObject(headLiteral)
            Dim codeBlock As Telerik.Web.UI.RadCodeBlock = Me.__BuildControlRadCodeBlock1()
            parser.AddParsedSubObject(codeBlock)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "    ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim ctrl As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = ctrl
            ctrl.ID = "RadScriptManager1"
            ctrl.AsyncPostBackTimeout = 3600
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"" style=""overflow: auto !important;"">" & vbCrLf & "        ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "        <div id=""innerPageContainer"" class=""innerPageContainer"">" & vbCrLf &
                "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
                "         <div class=""title"">")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As Image
            Dim ctrl As New Image()
            Image2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Image2"
            ctrl.ImageUrl = "~/images/black-email-templates-16.png"
            ctrl.ImageAlign = ImageAlign.Baseline
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As LiteralControl
            Dim ctrl As New LiteralControl("&nbsp;Copy or Email Password Permalink</div>" & vbCrLf &
                "    <div class=""line"" style=""width: 310px;""></div>  " & vbCrLf &
                "      <table cellpadding=""0"" cellspacing=""0"" style=""height: 100%;"">" & vbCrLf &
                "             <tr>" & vbCrLf &
                "                <td>To email another user the Password Link details below, please select the user from the drop-down list below.<br /><br />      " & vbCrLf &
                "                </td>" & vbCrLf &
                "            </tr>" & vbCrLf &
                "            <tr>" & vbCrLf &
                "                <td>" & vbCrLf &
                "                <table>" & vbCrLf &
                "                <tr><td>" & vbCrLf &
                "                <table cellpadding=""0"" cellspacing=""0"" style=""height: 100%;"">" & vbCrLf &
                "                         <tr>" & vbCrLf &
                "                            <td style=""height: 25px; width: 160px;"">")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As Label
            Dim ctrl As New Label()
            Label1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label1"
            ctrl.Text = "Select Email Address"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As LiteralControl
            Dim ctrl As New LiteralControl("<span class=""requiredField"">*</span>" & vbCrLf &
                "                            </td>" & vbCrLf &
                "                            <td>" & vbCrLf &
                "                                <!-- With all the email addresses in the database being the same, navigating off this control with the Tab key will cause the first entry to be selected, not the one you want." & vbCrLf &
                "                                     Not an issue in real life as all the email addresses will be unique -->" & vbCrLf &
                "                                ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlUserCombobox() As Telerik.Web.UI.RadComboBox
            Dim ctrl As New Telerik.Web.UI.RadComboBox()
            UserCombobox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "UserCombobox"
            ctrl.Filter = Telerik.Web.UI.RadComboBoxFilter.Contains
            ctrl.AllowCustomText = True
            ctrl.MarkFirstMatch = False
            ctrl.Width = New Unit(350.0R, UnitType.Pixel)
            ctrl.Height = New Unit(150.0R, UnitType.Pixel)
            ctrl.Skin = "Metro"
            ctrl.DataSourceID = "SqlDataSource1"
            ctrl.DataTextField = "UserDetails"
            ctrl.DataValueField = "EmailAddress"
            ctrl.EmptyMessage = "Search for people..."
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "                                 ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource1 = ctrl
            ctrl.ID = "SqlDataSource1"
            ctrl.ProviderName = "System.Data.SqlClient"
            ctrl.SelectCommand = "SELECT COALESCE(FirstName, '') + ' ' + COALESCE(Surname, '') + '(' + COALESCE(EmailAddress, '') + ')' AS UserDetails, EmailAddress FROM [UserAccounts] WHERE (EmailAddress <> '') AND (Enabled = 1) ORDER BY FirstName, Surname"
            ctrl.ConnectionString = System.Convert.ToString(System.Web.Compilation.ConnectionStringsExpressionBuilder.GetConnectionString("PasswordstateConnectionString"), System.Globalization.CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "                            </td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td style=""height: 25px; width: 160px;"">")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel3() As Label
            Dim ctrl As New Label()
            Label3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label3"
            ctrl.Text = "Subject"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "                            </td>" & vbCrLf &
                "                            <td style=""height: 25px;"">")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlEmailSubject() As TextBox
            Dim ctrl As New TextBox()
            EmailSubject = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "EmailSubject"
            ctrl.Width = New Unit(345.0R, UnitType.Pixel)
            ctrl.MaxLength = 100
            ctrl.Text = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "                            </td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td style=""height: 25px; width: 160px;"">")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel2() As Label
            Dim ctrl As New Label()
            Label2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label2"
            ctrl.Text = "Permalink"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "                            </td>" & vbCrLf &
                "                            <td style=""height: 25px;"">" & vbCrLf &
                "                                <table cellpadding=""0"" cellspacing=""0"" style=""height: 100%;"">" & vbCrLf &
                "                                    <tr>" & vbCrLf &
                "                                        <td>")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPermalink() As TextBox
            Dim ctrl As New TextBox()
            Permalink = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Permalink"
            ctrl.Width = New Unit(345.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As LiteralControl
            Dim ctrl As New LiteralControl("</td>" & vbCrLf &
                "                                        <td>" & vbCrLf &
                "                                            <div style=""margin-left: 20px;"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControld_clip_button() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            d_clip_button = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "multiple")
            ctrl.ID = "d_clip_button"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                    </div>" & vbCrLf &
                "                                        </td>" & vbCrLf &
                "                                    </tr>" & vbCrLf &
                "                                  </table>" & vbCrLf &
                "                            </td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                    </table>" & vbCrLf &
                "                </td>" & vbCrLf &
                "                    <td>" & vbCrLf &
                "                        &nbsp;</td>" & vbCrLf &
                "                    <td>" & vbCrLf &
                "                        &nbsp;</td>" & vbCrLf &
                "                </tr>" & vbCrLf &
                "                <tr><td valign=""top"">" & vbCrLf &
                "                   ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As Telerik.Web.UI.EditorCssFile
            Dim ctrl As New Telerik.Web.UI.EditorCssFile()
            ctrl.Value = "~/App_Themes/EditorContentArea.css"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As Telerik.Web.UI.EditorCssFileCollection)
            Dim cssFile As Telerik.Web.UI.EditorCssFile = Me.__BuildControl__control21()
            __ctrl.Add(cssFile)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadEditor1() As Telerik.Web.UI.RadEditor
            Dim ctrl As New Telerik.Web.UI.RadEditor()
            RadEditor1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RadEditor1"
            ctrl.Skin = "Metro"
            ctrl.Width = New Unit(655.0R, UnitType.Pixel)
            ctrl.Height = New Unit(260.0R, UnitType.Pixel)
            ctrl.AutoResizeHeight = False
            ctrl.NewLineMode = Telerik.Web.UI.EditorNewLineModes.Br
            ctrl.ToolbarMode = Telerik.Web.UI.EditorToolbarMode.ShowOnFocus
            ctrl.ToolsFile = "~/App_Data/RadEditorToolbarBasic.xml"
            ctrl.StripFormattingOptions = Telerik.Web.UI.EditorStripFormattingOptions.AllExceptNewLines
            ctrl.EditModes = Telerik.Web.UI.EditModes.Design Or Telerik.Web.UI.EditModes.Preview
            ctrl.ContentFilters = CType(98947, Telerik.Web.UI.EditorFilters)
            Me.__BuildControl__control20(ctrl.CssFiles)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "                </td><td valign=""top"">&nbsp;</td><td valign=""top""></td></tr>" & vbCrLf &
                "                </table>" & vbCrLf &
                "                </td>" & vbCrLf &
                "            </tr>" & vbCrLf &
                "        </table>" & vbCrLf &
                "        ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRequiredFieldValidator1() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            RequiredFieldValidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RequiredFieldValidator1"
            ctrl.ControlToValidate = "UserCombobox"
            ctrl.Display = ValidatorDisplay.None
            ctrl.ErrorMessage = "Email Address is a required field"
            ctrl.ValidationGroup = "Val"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "        ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlValidationSummary1() As ValidationSummary
            Dim ctrl As New ValidationSummary()
            ValidationSummary1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ValidationSummary1"
            ctrl.Height = New Unit(67.0R, UnitType.Pixel)
            ctrl.ShowMessageBox = True
            ctrl.ShowSummary = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf &
                "        </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "          " & vbCrLf &
                "         <div id=""popupFooter"" class=""popupFooter"">" & vbCrLf &
                "            ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSendEmailButton() As LinkButton
            Dim ctrl As New LinkButton()
            SendEmailButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SendEmailButton"
            ctrl.CssClass = "stLink2"
            ctrl.Text = "Send Email"
            ctrl.OnClientClick = "checkPageValid();"
            ctrl.ValidationGroup = "Val"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "            ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCloseButton() As LinkButton
            Dim ctrl As New LinkButton()
            CloseButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CloseButton"
            ctrl.CssClass = "stLink2"
            ctrl.Text = "Close"
            ctrl.CausesValidation = False
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 32px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "        </div> " & vbCrLf & "        ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
            Dim ctrl As New Telerik.Web.UI.RadAjaxPanel()
            MainPanel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "MainPanel"
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.Height = New Unit(100.0R, UnitType.Percentage)
            ctrl.CssClass = "mainPanel"
            Dim containerLiteral As LiteralControl = Me.__BuildControl__control10()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(containerLiteral)
            Dim titleImage As Image = Me.__BuildControlImage2()
            parser.AddParsedSubObject(titleImage)
            Dim tableStartLiteral As LiteralControl = Me.__BuildControl__control11()
            parser.AddParsedSubObject(tableStartLiteral)
            Dim emailLabel As Label = Me.__BuildControlLabel1()
            parser.AddParsedSubObject(emailLabel)
            Dim emailCellLiteral As LiteralControl = Me.__BuildControl__control12()
            parser.AddParsedSubObject(emailCellLiteral)
            Dim userCombo As Telerik.Web.UI.RadComboBox = Me.__BuildControlUserCombobox()
            parser.AddParsedSubObject(userCombo)
            Dim comboSpacer As LiteralControl = Me.__BuildControl__control13()
            parser.AddParsedSubObject(comboSpacer)
            Dim usersSource As SqlDataSource = Me.__BuildControlSqlDataSource1()
            parser.AddParsedSubObject(usersSource)
            Dim subjectRowLiteral As LiteralControl = Me.__BuildControl__control14()
            parser.AddParsedSubObject(subjectRowLiteral)
            Dim subjectLabel As Label = Me.__BuildControlLabel3()
            parser.AddParsedSubObject(subjectLabel)
            Dim subjectCellLiteral As LiteralControl = Me.__BuildControl__control15()
            parser.AddParsedSubObject(subjectCellLiteral)
            Dim subjectBox As TextBox = Me.__BuildControlEmailSubject()
            parser.AddParsedSubObject(subjectBox)
            Dim permalinkRowLiteral As LiteralControl = Me.__BuildControl__control16()
            parser.AddParsedSubObject(permalinkRowLiteral)
            Dim permalinkLabel As Label = Me.__BuildControlLabel2()
            parser.AddParsedSubObject(permalinkLabel)
            Dim permalinkCellLiteral As LiteralControl = Me.__BuildControl__control17()
            parser.AddParsedSubObject(permalinkCellLiteral)
            Dim permalinkBox As TextBox = Me.__BuildControlPermalink()
            parser.AddParsedSubObject(permalinkBox)
            Dim clipCellLiteral As LiteralControl = Me.__BuildControl__control18()
            parser.AddParsedSubObject(clipCellLiteral)
            Dim clipButton As HtmlGenericControl = Me.__BuildControld_clip_button()
            parser.AddParsedSubObject(clipButton)
            Dim editorRowLiteral As LiteralControl = Me.__BuildControl__control19()
            parser.AddParsedSubObject(editorRowLiteral)
            Dim editor As Telerik.Web.UI.RadEditor = Me.__BuildControlRadEditor1()
            parser.AddParsedSubObject(editor)
            Dim tableEndLiteral As LiteralControl = Me.__BuildControl__control22()
            parser.AddParsedSubObject(tableEndLiteral)
            Dim requiredValidator As RequiredFieldValidator = Me.__BuildControlRequiredFieldValidator1()
            parser.AddParsedSubObject(requiredValidator)
            Dim validatorSpacer As LiteralControl = Me.__BuildControl__control23()
            parser.AddParsedSubObject(validatorSpacer)
            Dim summary As ValidationSummary = Me.__BuildControlValidationSummary1()
            parser.AddParsedSubObject(summary)
            Dim footerLiteral As LiteralControl = Me.__BuildControl__control24()
            parser.AddParsedSubObject(footerLiteral)
            Dim sendButton As LinkButton = Me.__BuildControlSendEmailButton()
            parser.AddParsedSubObject(sendButton)
            Dim buttonSpacer As LiteralControl = Me.__BuildControl__control25()
            parser.AddParsedSubObject(buttonSpacer)
            Dim closeLinkButton As LinkButton = Me.__BuildControlCloseButton()
            parser.AddParsedSubObject(closeLinkButton)
            Dim footerEndLiteral As LiteralControl = Me.__BuildControl__control26()
            parser.AddParsedSubObject(footerEndLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "         " & vbCrLf & "        </div>" & vbCrLf & "    ")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            form1 = ctrl
            ctrl.ID = "form1"
            Dim startLiteral As LiteralControl = Me.__BuildControl__control8()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(startLiteral)
            Dim scriptManager As Telerik.Web.UI.RadScriptManager = Me.__BuildControlRadScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            Dim outerLiteral As LiteralControl = Me.__BuildControl__control9()
            parser.AddParsedSubObject(outerLiteral)
            Dim panel As Telerik.Web.UI.RadAjaxPanel = Me.__BuildControlMainPanel()
            parser.AddParsedSubObject(panel)
            Dim endLiteral As LiteralControl = Me.__BuildControl__control27()
            parser.AddParsedSubObject(endLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As passwords_shared_emailpasswordlink_aspx)
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
            Me.InitializeCulture()
            Dim startLiteral As LiteralControl = Me.__BuildControl__control2()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(startLiteral)
            Dim head As HtmlHead = Me.__BuildControlHead1()
            parser.AddParsedSubObject(head)
            Dim bodyLiteral As LiteralControl = Me.__BuildControl__control7()
            parser.AddParsedSubObject(bodyLiteral)
            Dim form As HtmlForm = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            Dim endLiteral As LiteralControl = Me.__BuildControl__control28()
            parser.AddParsedSubObject(endLiteral)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -177906472
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
