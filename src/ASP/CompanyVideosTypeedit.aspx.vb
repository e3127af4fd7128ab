Option Strict Off
Option Explicit On

Namespace ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()>  _
Public Class CompanyVideosTypeedit
    Inherits Global.CompanyVideosTypeedit

    ''' <summary>
    ''' Shared by every instance of this page class in the application domain; it turns true only
    ''' after the string resource and the dependency list have been loaded, so later constructions
    ''' skip that block.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the page's string resource, read once by ReadStringResource. FrameworkInitialize hands
    ''' it to the base class at offset 0, and every WriteUTF8ResourceString call in __RenderContent
    ''' reads an (offset, length) range from it.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped form of the six-entry file list built in the constructor; FrameworkInitialize
    ''' registers it on each instance, not just the first.
    ''' </summary>
    Private Shared __fileDependencies As Object

#Region "Web Form Designer Generated Code"

    'This call is required by the Web Form Designer.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        ' The page identifies itself as living under ~/admin, the same folder as the menu control
        ' and master page listed as its dependencies below.
        Me.AppRelativeVirtualPath = "~/admin/CompanyVideosTypeedit.aspx"
        If (CompanyVideosTypeedit.__initialized = false) Then
            ' The resource must be loaded here because FrameworkInitialize, which runs later
            ' during ProcessRequest, passes it to SetStringResourcePointer.
            CompanyVideosTypeedit.__stringResource = Me.ReadStringResource()
            ' VB array bounds are inclusive, so fileList(5) has six slots, indexes 0 to 5, and all
            ' six are filled below.
            Dim fileList(5) As String
            fileList(0) = "~/admin/CompanyVideosTypeedit.aspx"
            fileList(1) = "~/admin/ewmenu.ascx"
            fileList(2) = "~/admin/ewmenu.ascx.vb"
            fileList(3) = "~/admin/masterpage.master"
            fileList(4) = "~/admin/masterpage.master.vb"
            fileList(5) = "~/admin/CompanyVideosTypeedit.aspx.vb"
            ' A change to any of these files (page markup, menu control, master page or their code
            ' files) makes the page out of date.
            CompanyVideosTypeedit.__fileDependencies = Me.GetWrappedFileDependencies(fileList)
            CompanyVideosTypeedit.__initialized = true
        End If
        ' ScriptTimeout is in seconds, so 30000000 is about 347 days (30000000 / 86400 ≈ 347.2).
        ' This line sits outside the If, so it runs on every construction.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Template builder for the "Content" region. Rather than adding child controls, it installs
    ''' __RenderContent as the render delegate, so the region's output is written directly by that
    ''' method.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControlContent(ByVal __ctrl As Global.System.Web.UI.Control)
        __ctrl.SetRenderMethodDelegate(AddressOf Me.__RenderContent)
    End Sub

    ''' <summary>
    ''' Writes the edit form for one CompanyVideosType record in a fixed order: client validation
    ''' script, heading and back link, one row per visible field, hidden key, submit button, then
    ''' footer script. Static text comes from resource ranges, with dynamic values written between
    ''' them, so each chunk must end exactly where the next Write continues.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As Global.System.Web.UI.HtmlTextWriter, ByVal parameterContainer As Global.System.Web.UI.Control)
        ' This resource range ends inside an open JavaScript string; the TypeName caption written
        ' next completes it, and the next literal starts with the closing quote.
        Me.WriteUTF8ResourceString(__w, 4039, 869, true)
        ' The caption is passed through ew_JsEncode2 because it lands inside a JavaScript string
        ' literal. In the table row below, the same caption is written without this encoding.
        __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyVideosType.TypeName.FldCaption))
        ' Closes the TypeName message, then emits a required-value check on the element named "x"
        ' + infix + "_Sort". That matches the x_Sort input rendered below; if the element is
        ' absent, the `elm &&` guard skips the check.
        __w.Write(""");"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"elm = fobj.elements[""x"" + infix + ""_Sort""];"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"if (elm && !ew_HasValue(elm))"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
        __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyVideosType.Sort.FldCaption))
        ' This second check on the same element runs only after the required check, so an empty
        ' value reports the required-field message rather than the integer error. Its message text
        ' is Sort.FldErrMsg, written next.
        __w.Write(""");"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"elm = fobj.elements[""x"" + infix + ""_Sort""];"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"if (elm && elm.type != ""hidden"" && !ew_CheckInteger(elm.value)) // skip hidden field"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"return ew_OnError(this, elm, """)
        __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyVideosType.Sort.FldErrMsg))
        Me.WriteUTF8ResourceString(__w, 4908, 1118, true)
        ' Switches on the client validation built above for the CompanyVideosType_edit script
        ' object.
        __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"CompanyVideosType_edit.ValidateRequired = true; // uses JavaScript validation"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
        Me.WriteUTF8ResourceString(__w, 6026, 469, true)
        ' The heading is the Edit phrase, a non-breaking space, the TblTypeTABLE phrase and the
        ' table caption, written in that order with no other separators.
        __w.Write(Language.Phrase("Edit"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        __w.Write(CType(CompanyVideosType,Global.AspNetMaker9_Travel_System_Centralized.cTable).TableCaption)
        __w.Write("</p>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<p class=""aspnetmaker""><a href=""")
        ' ReturnUrl becomes the href of the Go Back link.
        __w.Write(CompanyVideosType.ReturnUrl)
        __w.Write(""">")
        __w.Write(Language.Phrase("GoBack"))
        __w.Write("</a></p>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
        ' These two calls happen after the back link and before the form-table resource range that
        ' follows.
        CompanyVideosType_edit.ShowPageHeader
        CompanyVideosType_edit.ShowMessage
        Me.WriteUTF8ResourceString(__w, 6495, 464, true)
        ' Each field row is emitted only when that field is Visible. A TypeName or Sort row that
        ' is not rendered leaves no element for the client checks, which then skip it through
        ' their `elm &&` guard.
        If (CompanyVideosType.TypeName.Visible) Then 
            __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr id=""r_TypeName""")
            __w.Write(CType(CompanyVideosType,Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td class=""ewTableHeader"">")
            __w.Write(CompanyVideosType.TypeName.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td")
            __w.Write(CompanyVideosType.TypeName.CellAttributes)
            ' Text input x_TypeName with maxlength 500. The value attribute is EditValue followed
            ' by a closing quote, and EditAttributes is then appended inside the same tag.
            __w.Write("><span id=""el_TypeName"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<input type=""text"" name=""x_TypeName"" id=""x_TypeName"" size=""80"" maxlength=""500"" value=""")
            __w.Write(CompanyVideosType.TypeName.EditValue)
            __w.Write("""")
            __w.Write(CompanyVideosType.TypeName.EditAttributes)
            __w.Write(" />"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</span>")
            __w.Write(CompanyVideosType.TypeName.CustomMsg)
            __w.Write("</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
        End If
        ' Same row layout as TypeName, but size 30 and no maxlength; its name x_Sort is what the
        ' client script looks up.
        If (CompanyVideosType.Sort.Visible) Then 
            __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr id=""r_Sort""")
            __w.Write(CType(CompanyVideosType,Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td class=""ewTableHeader"">")
            __w.Write(CompanyVideosType.Sort.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td")
            __w.Write(CompanyVideosType.Sort.CellAttributes)
            __w.Write("><span id=""el_Sort"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<input type=""text"" name=""x_Sort"" id=""x_Sort"" size=""30"" value=""")
            __w.Write(CompanyVideosType.Sort.EditValue)
            __w.Write("""")
            __w.Write(CompanyVideosType.Sort.EditAttributes)
            __w.Write(" />"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</span>")
            __w.Write(CompanyVideosType.Sort.CustomMsg)
            __w.Write("</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
        End If
        ' Show is rendered as a checkbox, and unlike TypeName and Sort its caption has no
        ' required-field indicator.
        If (CompanyVideosType.Show.Visible) Then 
            __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr id=""r_Show""")
            __w.Write(CType(CompanyVideosType,Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td class=""ewTableHeader"">")
            __w.Write(CompanyVideosType.Show.FldCaption)
            __w.Write("</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td")
            __w.Write(CompanyVideosType.Show.CellAttributes)
            __w.Write("><span id=""el_Show"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
            ' ew_SameStr compares CurrentValue with "1": a match puts checked="checked" into
            ' selwrk, anything else leaves it blank. For example, a stored 1 renders the box
            ' ticked. A browser submits value 1 only when the box is ticked and sends nothing
            ' otherwise.
            If (Global.AspNetMaker9_Travel_System_Centralized.ew_SameStr(CompanyVideosType.Show.CurrentValue, "1")) Then selwrk = " checked=""checked""" Else selwrk = ""
            __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<input type=""checkbox"" name=""x_Show"" id=""x_Show"" value=""1""")
            __w.Write(selwrk)
            __w.Write(CompanyVideosType.Show.EditAttributes)
            __w.Write(" />"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</span>")
            __w.Write(CompanyVideosType.Show.CustomMsg)
            __w.Write("</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
        End If
        ' Closes the field table and its wrappers. The record key goes into the hidden x_TypeID
        ' input whatever the fields' Visible settings, HTML-encoded because it sits inside an
        ' attribute.
        __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</table>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</div>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</td></tr></table>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<input type=""hidden"" name=""x_TypeID"" id=""x_TypeID"" value=""")
        __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyVideosType.TypeID.CurrentValue))
        __w.Write(""" />"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<p />"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
        ' The submit caption is the EditBtn phrase, passed through ew_BtnCaption.
        __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("EditBtn")))
        __w.Write(""" />"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</form>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
        ' The footer comes after the closing form tag, so anything it adds lies outside the form.
        CompanyVideosType_edit.ShowPageFooter
        ' The closing script block carries only comments, leaving a place for table-specific
        ' startup code.
        __w.Write(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<script language=""JavaScript"" type=""text/javascript"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<!--"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"// Write your table-specific startup script here"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"// document.write(""page loaded"");"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"//-->"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</script>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControlTree(ByVal __ctrl As CompanyVideosTypeedit)
        ' Code page 65001 is UTF-8, matching the UTF-8 resource writes used during rendering.
        __ctrl.CodePage = 65001
        ' This path is relative to the page's folder, ~/admin. The template added under the name
        ' "Content" below fills the master page region with that ID.
        __ctrl.MasterPageFile = "masterpage.master"
        ' Culture is set up before the content template is registered, so phrases looked up while
        ' rendering follow it.
        Me.InitializeCulture
        ' CompiledTemplateBuilder defers __BuildControlContent until the template is instantiated,
        ' and that is when the render delegate is attached.
        Me.AddContentTemplate("Content", New Global.System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControlContent))
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        ' Adds the line break that sits outside the content region as a literal child of the page.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)))
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub FrameworkInitialize()
        ' Order matters here: the base setup comes first, then the resource pointer (needed by
        ' every WriteUTF8ResourceString call), then the control tree, and finally the file
        ' dependencies.
        MyBase.FrameworkInitialize
        ' Offset 0 makes the resource offsets used in __RenderContent count from the start of the
        ' shared resource.
        MyBase.SetStringResourcePointer(CompanyVideosTypeedit.__stringResource, 0)
        Me.__BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(CompanyVideosTypeedit.__fileDependencies)
    End Sub

    ''' <summary>
    ''' Returns the same fixed constant on every call, identifying this page type.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1653681057
    End Function

    ''' <summary>
    ''' Overrides ProcessRequest only to pass the request straight to the base page, which drives
    ''' the full page lifecycle.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
#End Region

End Class
End Namespace
