Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class pp_viewattachments_aspx
    Inherits Global.PP_ViewAttachments
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''cmbHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidbmslno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidbmno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidbmddt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidptname control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''rptPatients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btnbind control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btnpreview control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/PP/ViewAttachments.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies As String() = New String(1) {}
            dependencies(0) = "~/PP/ViewAttachments.aspx"
            dependencies(1) = "~/PP/ViewAttachments.aspx.vb"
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
    Private Function __BuildControl__control3() As HtmlMeta
        Dim meta As New HtmlMeta()
        CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
        meta.Content = "text/html; charset=utf-8"
        Return meta
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim title As New HtmlTitle()
        Dim parser As IParserAccessor = title
        parser.AddParsedSubObject(New LiteralControl("|| Patient Portal ||"))
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "css/inner_css.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "css/responsive.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "CSS/buttons.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlMeta
        Dim meta As New HtmlMeta()
        meta.Name = "viewport"
        meta.Content = "width=device-width, initial-scale=1"
        Return meta
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "CSS/jquery-ui-1.10.0.custom.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim contentTypeMeta As HtmlMeta = __BuildControl__control3()
        Dim title As HtmlTitle
        Dim innerCss, responsiveCss, buttonsCss As HtmlLink
        Dim viewportMeta As HtmlMeta
        Dim jqueryUiCss As HtmlLink
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(contentTypeMeta)
        title = __BuildControl__control4()
        parser.AddParsedSubObject(title)
        innerCss = __BuildControl__control5()
        parser.AddParsedSubObject(innerCss)
        responsiveCss = __BuildControl__control6()
        parser.AddParsedSubObject(responsiveCss)
        buttonsCss = __BuildControl__control7()
        parser.AddParsedSubObject(buttonsCss)
        viewportMeta = __BuildControl__control8()
        parser.AddParsedSubObject(viewportMeta)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery-1.9.0.js""></script>" & vbCrLf & "    <script src=""js/jquery-ui-1.10.0.custom.js"" type=""text/javascript""></script>" & vbCrLf & "    "))
        jqueryUiCss = __BuildControl__control9()
        parser.AddParsedSubObject(jqueryUiCss)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 3227, True))
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As Global.System.Web.UI.ScriptManager
        Dim manager As New Global.System.Web.UI.ScriptManager()
        ScriptManager1 = manager
        manager.ID = "ScriptManager1"
        Return manager
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlcmbHospital() As DropDownList
        Dim list As New DropDownList()
        cmbHospital = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "cmbHospital"
        CType(list, IAttributeAccessor).SetAttribute("class", "input_option")
        list.AutoPostBack = True
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivHospital() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        divHospital = div
        div.TemplateControl = Me
        CType(div, IAttributeAccessor).SetAttribute("class", "option_box")
        div.ID = "divHospital"
        Dim list As DropDownList
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <p>" & vbCrLf & "                        Hospital</p>" & vbCrLf & "                    "))
        list = __BuildControlcmbHospital()
        parser.AddParsedSubObject(list)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidbmslno() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidbmslno = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidbmslno"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidbmno() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidbmno = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidbmno"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidbmddt() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidbmddt = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidbmddt"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidptname() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidptname = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidptname"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3227, 781, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(3, 2)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                        <tr>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
        literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
        literal.SetStaticString(2, vbCrLf & "                                ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control13
        Return literal
    End Function

    Public Sub __DataBind__control13(sender As Object, e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        Dim dataItem As Object = container.DataItem
        literal.SetDataBoundString(1, Convert.ToString(dataItem("PT_NO"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidptno"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control14
        Return hidden
    End Function

    Public Sub __DataBinding__control14(sender As Object, e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(hidden.BindingContainer, RepeaterItem)
        Dim dataItem As Object = container.DataItem
        hidden.Value = Convert.ToString(dataItem("PT_NO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
        literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                          " & vbCrLf & "                            <td>" & vbCrLf & "                                ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control15
        Return literal
    End Function

    Public Sub __DataBind__control15(sender As Object, e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        Dim dataItem As Object = container.DataItem
        literal.SetDataBoundString(0, Convert.ToString(dataItem("PatientName"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div.TemplateControl = Me
        div.ID = "divViewTreatment"
        CType(div, IAttributeAccessor).SetAttribute("class", "ActionButton")
        CType(div, IAttributeAccessor).SetAttribute("title", "View Treatment Summary")
        CType(div, IAttributeAccessor).SetAttribute("onclick", "ViewAttachment(this);")
        CType(div, IAttributeAccessor).SetAttribute("style", "text-transform:capitalize")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <img src=""img/attach.png"" height=""18"" alt=""""/>" & vbCrLf & "                                    Attachments" & vbCrLf & "                                "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(__ctrl As Control)
        Dim indexLiteral As DataBoundLiteralControl = __BuildControl__control13()
        Dim patientNoHidden As HtmlInputHidden
        Dim nameLiteral As DataBoundLiteralControl
        Dim attachmentDiv As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(indexLiteral)
        patientNoHidden = __BuildControl__control14()
        parser.AddParsedSubObject(patientNoHidden)
        nameLiteral = __BuildControl__control15()
        parser.AddParsedSubObject(nameLiteral)
        attachmentDiv = __BuildControl__control16()
        parser.AddParsedSubObject(attachmentDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            " & vbCrLf & "                        </tr>" & vbCrLf & "                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control17(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </table>" & vbCrLf & "                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlrptPatients() As Repeater
        Dim repeater As New Repeater()
        rptPatients = repeater
        repeater.TemplateControl = Me
        repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
        repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
        repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control17))
        repeater.ID = "rptPatients"
        Return repeater
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnbind() As HtmlInputButton
        Dim button As New HtmlInputButton()
        btnbind = button
        button.TemplateControl = Me
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        button.ID = "btnbind"
        button.Value = "binddata"
        CType(button, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnpreview() As HtmlInputButton
        Dim button As New HtmlInputButton()
        btnpreview = button
        button.TemplateControl = Me
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        button.ID = "btnpreview"
        button.Value = "Preview"
        CType(button, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(__ctrl As Control)
        Dim hospitalDiv As HtmlGenericControl
        Dim bmSlNoHidden, bmNoHidden, bmDdtHidden, ptNameHidden As HtmlInputHidden
        Dim patientsRepeater As Repeater
        Dim bindButton, previewButton As HtmlInputButton
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""content_box"">" & vbCrLf & "                <h2>" & vbCrLf & "                    View Attachments</h2>" & vbCrLf & "                "))
        hospitalDiv = __BuildControldivHospital()
        parser.AddParsedSubObject(hospitalDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4008, 277, True))
        bmSlNoHidden = __BuildControlhidbmslno()
        parser.AddParsedSubObject(bmSlNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        bmNoHidden = __BuildControlhidbmno()
        parser.AddParsedSubObject(bmNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        bmDdtHidden = __BuildControlhidbmddt()
        parser.AddParsedSubObject(bmDdtHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ptNameHidden = __BuildControlhidptname()
        parser.AddParsedSubObject(ptNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   <div id=""ListDatatable"">" & vbCrLf & "                "))
        patientsRepeater = __BuildControlrptPatients()
        parser.AddParsedSubObject(patientsRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       </div>" & vbCrLf & "                <br />" & vbCrLf & "                <div class=""clear"" style=""border-bottom: 1px solid rgb(199, 190, 190);"">" & vbCrLf & "                </div>" & vbCrLf & "                "))
        bindButton = __BuildControlbtnbind()
        parser.AddParsedSubObject(bindButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        previewButton = __BuildControlbtnpreview()
        parser.AddParsedSubObject(previewButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As Global.System.Web.UI.UpdatePanel
        Dim panel As New Global.System.Web.UI.UpdatePanel()
        UpdatePanel1 = panel
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
        panel.ID = "UpdatePanel1"
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim form As New HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim manager As Global.System.Web.UI.ScriptManager
        Dim panel As Global.System.Web.UI.UpdatePanel
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        manager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(manager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        panel = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(__ctrl As pp_viewattachments_aspx)
        Me.InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1962091842
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
