Imports System.web.UI
Namespace ASP
''' <summary>
''' Page class for the add form of the company dictionary table. It renders required-field
''' validation script, a heading with a back link, and one table row per visible field (CompanyID,
''' LanguageID, zName, Address), followed by a submit button.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class CompanyDictionaryadd
    Inherits Global.CompanyDictionaryadd

    ''' <summary>
    ''' Shared across all instances. Only the first constructed page loads the string resource and
    ''' dependency list; later instances reuse them.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's UTF-8 string resource. FrameworkInitialize installs it as the string
    ''' resource pointer, and every WriteUTF8ResourceString call then reads slices from it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped dependency list built once in the constructor. FrameworkInitialize registers it on
    ''' each page instance.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Set on every instance, before the shared first-time setup below.
        Me.AppRelativeVirtualPath = "~/admin/CompanyDictionaryadd.aspx"
        If Not __initialized Then
            ' Read once, while __initialized is still False. FrameworkInitialize later needs this
            ' value when it sets the resource pointer.
            __stringResource = Me.ReadStringResource()
            ' In VB, New String(5) has upper bound 5, so the array holds six slots (indexes 0
            ' through 5), which matches the six paths assigned below.
            Dim dependencies As String() = New String(5) {}
            dependencies(0) = "~/admin/CompanyDictionaryadd.aspx"
            dependencies(1) = "~/admin/ewmenu.ascx"
            dependencies(2) = "~/admin/ewmenu.ascx.vb"
            dependencies(3) = "~/admin/masterpage.master"
            dependencies(4) = "~/admin/masterpage.master.vb"
            dependencies(5) = "~/admin/CompanyDictionaryadd.aspx.vb"
            ' Covers the page, the menu control, the master page and their code files, together
            ' with their own code.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set last, so the resource and dependencies are stored before later instances skip
            ' this block.
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds, and this runs on every instance.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlContent(ByVal __ctrl As Control)
        ' Stores a render delegate instead of building child controls. The content placeholder
        ' then produces its markup by calling __RenderContent when it renders.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the whole body of the "Content" placeholder in one fixed order: validation script,
    ''' heading and messages, one row per visible field, then the submit button and footer. Resource
    ''' slices are interleaved with dynamic values throughout.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Writes the resource text starting at offset 17590 with length 862. The offset and length
        ' pairs used below must stay consistent with the stored resource.
        Me.WriteUTF8ResourceString(__w, 17590, 862, True)
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyDictionary.CompanyID.FldCaption))
        ' Each write closes the JavaScript string left open by the previous write with a quote and
        ' semicolon. It then checks the next form element, named "x" + infix + "_Field", and opens
        ' a new message string. That string is ended by the JS-encoded caption and closed by the
        ' following write.
        __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_LanguageID""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyDictionary.LanguageID.FldCaption))
        __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_zName""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyDictionary.zName.FldCaption))
        __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Address""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyDictionary.Address.FldCaption))
        ' Continues from the Address caption, so this slice must begin by closing that open
        ' string.
        Me.WriteUTF8ResourceString(__w, 18452, 1117, True)
        ' Turns on the client-side checks emitted above for this page's form object.
        __w.Write(vbCrLf & "CompanyDictionary_add.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
        Me.WriteUTF8ResourceString(__w, 19569, 467, True)
        ' Heading text is "Add", a non-breaking space, the table-type phrase, and the table
        ' caption.
        __w.Write(Language.Phrase("Add"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        __w.Write(DirectCast(CompanyDictionary, AspNetMaker9_Travel_System_Centralized.cTable).TableCaption)
        __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
        ' The return URL is HTML-encoded because it is placed inside the href attribute quotes.
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyDictionary.ReturnUrl))
        __w.Write(""">")
        __w.Write(Language.Phrase("GoBack"))
        __w.Write("</a></p>" & vbCrLf)
        ' Header and message output are emitted by the page object between the back link and the
        ' form table.
        CompanyDictionary_add.ShowPageHeader()
        CompanyDictionary_add.ShowMessage()
        Me.WriteUTF8ResourceString(__w, 20036, 447, True)
        ' Each dropdown uses its own counter. alwrk, odwrk, selwrk and emptywrk are not local, so
        ' the CompanyID loop and the LanguageID loop reuse and overwrite them.
        Dim companyIndex As Integer, languageIndex As Integer
        If CompanyDictionary.CompanyID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_CompanyID""")
            __w.Write(DirectCast(CompanyDictionary, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyDictionary.CompanyID.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyDictionary.CompanyID.CellAttributes)
            __w.Write("><span id=""el_CompanyID"">" & vbCrLf)
            ' When CompanyID already has a session value, it is shown read-only. A hidden input
            ' named x_CompanyID carries the value, so the posted field name is the same as with
            ' the dropdown.
            If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyDictionary.CompanyID.SessionValue) Then
                __w.Write(vbCrLf & "<div")
                __w.Write(CompanyDictionary.CompanyID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyDictionary.CompanyID.ViewValue)
                __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x_CompanyID"" name=""x_CompanyID"" value=""")
                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyDictionary.CompanyID.CurrentValue))
                __w.Write(""">" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<select id=""x_CompanyID"" name=""x_CompanyID""")
                __w.Write(CompanyDictionary.CompanyID.EditAttributes)
                __w.Write(">" & vbCrLf)
                emptywrk = True
                ' If EditValue is not an ArrayList, the select is written with no options.
                If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyDictionary.CompanyID.EditValue) Then
                    alwrk = CType(CompanyDictionary.CompanyID.EditValue, System.Collections.ArrayList)
                    For companyIndex = 0 To alwrk.Count - 1
                        odwrk = CType(alwrk(companyIndex), System.Collections.Specialized.OrderedDictionary)
                        ' Each entry is an OrderedDictionary whose item 0 is the option value and
                        ' item 1 is the display text. For example, if CurrentValue is "3" and the
                        ' entries are ("1","A") and ("3","B"), only the second option gets
                        ' selected="selected".
                        If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyDictionary.CompanyID.CurrentValue) Then
                            selwrk = " selected=""selected"""
                            emptywrk = False
                        Else
                            selwrk = ""
                        End If
                        __w.Write(vbCrLf & "<option value=""")
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                        __w.Write("""")
                        __w.Write(selwrk)
                        __w.Write(">" & vbCrLf)
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(1)))
                        __w.Write(vbCrLf & "</option>" & vbCrLf)
                    Next
                End If
                ' Written whether or not any options were produced, so the select element is
                ' always closed.
                __w.Write(vbCrLf & "</select>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</span>")
            __w.Write(CompanyDictionary.CompanyID.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Same dropdown pattern as CompanyID, but without the read-only session branch, so
        ' LanguageID is always editable when visible.
        If CompanyDictionary.LanguageID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_LanguageID""")
            __w.Write(DirectCast(CompanyDictionary, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyDictionary.LanguageID.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyDictionary.LanguageID.CellAttributes)
            __w.Write("><span id=""el_LanguageID"">" & vbCrLf & "<select id=""x_LanguageID"" name=""x_LanguageID""")
            __w.Write(CompanyDictionary.LanguageID.EditAttributes)
            __w.Write(">" & vbCrLf)
            emptywrk = True
            If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyDictionary.LanguageID.EditValue) Then
                alwrk = CType(CompanyDictionary.LanguageID.EditValue, System.Collections.ArrayList)
                For languageIndex = 0 To alwrk.Count - 1
                    odwrk = CType(alwrk(languageIndex), System.Collections.Specialized.OrderedDictionary)
                    If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyDictionary.LanguageID.CurrentValue) Then
                        selwrk = " selected=""selected"""
                        emptywrk = False
                    Else
                        selwrk = ""
                    End If
                    __w.Write(vbCrLf & "<option value=""")
                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                    __w.Write("""")
                    __w.Write(selwrk)
                    __w.Write(">" & vbCrLf)
                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(1)))
                    __w.Write(vbCrLf & "</option>" & vbCrLf)
                Next
            End If
            ' Closes both the select and its span in a single write, unlike the CompanyID row,
            ' which closes them separately.
            __w.Write(vbCrLf & "</select>" & vbCrLf & "</span>")
            __w.Write(CompanyDictionary.LanguageID.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If CompanyDictionary.zName.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_zName""")
            __w.Write(DirectCast(CompanyDictionary, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyDictionary.zName.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyDictionary.zName.CellAttributes)
            ' Plain text input with size 40. EditValue is written between the value quotes and
            ' EditAttributes is appended after them.
            __w.Write("><span id=""el_zName"">" & vbCrLf & "<input type=""text"" name=""x_zName"" id=""x_zName"" size=""40"" value=""")
            __w.Write(CompanyDictionary.zName.EditValue)
            __w.Write("""")
            __w.Write(CompanyDictionary.zName.EditAttributes)
            __w.Write(" />" & vbCrLf & "</span>")
            __w.Write(CompanyDictionary.zName.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Same text-input layout as zName, using the Address field's own values and attributes.
        If CompanyDictionary.Address.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Address""")
            __w.Write(DirectCast(CompanyDictionary, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyDictionary.Address.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyDictionary.Address.CellAttributes)
            __w.Write("><span id=""el_Address"">" & vbCrLf & "<input type=""text"" name=""x_Address"" id=""x_Address"" size=""40"" value=""")
            __w.Write(CompanyDictionary.Address.EditValue)
            __w.Write("""")
            __w.Write(CompanyDictionary.Address.EditAttributes)
            __w.Write(" />" & vbCrLf & "</span>")
            __w.Write(CompanyDictionary.Address.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Closes the field table and its wrappers before the submit button, whose caption comes
        ' from the "AddBtn" phrase.
        __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("AddBtn")))
        __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
        ' Footer output from the page object lands after the closing form tag and before the
        ' startup script block.
        CompanyDictionary_add.ShowPageFooter()
        __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As CompanyDictionaryadd)
        ' Code page 65001 is UTF-8, matching the UTF-8 resource slices written during rendering.
        __ctrl.CodePage = 65001
        ' Relative path, so the master page is resolved next to this page's virtual path.
        __ctrl.MasterPageFile = "masterpage.master"
        Me.InitializeCulture()
        ' Attaches __BuildControlContent to the "Content" placeholder of the master page, so the
        ' rendering in __RenderContent appears inside the master layout.
        Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
        Dim parser As IParserAccessor = __ctrl
        ' Adds a line-break literal as a direct child of the page after the content template.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must run before any render, because every WriteUTF8ResourceString call reads from this
        ' pointer, starting at offset 0.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' Builds the tree after the base initialization and the resource pointer are in place.
        __BuildControlTree(Me)
        ' Registers the dependency list gathered once in the constructor on this page instance.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed constant, so every instance reports the same type hash.
        Return -536877498
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Passes the request unchanged to the base page, which drives initialization and
        ' rendering.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
