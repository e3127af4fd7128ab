' Renders the add form for a FAQ dictionary record inside the admin master page, writing the
' markup straight to an HtmlTextWriter instead of building server controls. FrameworkInitialize
' points the page at a shared string resource and registers a content template. That template's
' builder makes __RenderContent the render delegate of the "Content" placeholder. At render time
' __RenderContent mixes fixed chunks read from that resource by offset and length with values from
' the CompanyFAQDictionary field objects, so the offsets and the literal markup around them must
' stay in step. Shared fields cache the resource and the dependency list after the first
' constructor call.
Imports System.Collections.Specialized
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI

Namespace ASP
    <CompilerGlobalScope()>
    Public Class CompanyFAQDictionaryadd
        Inherits Global.CompanyFAQDictionaryadd

        ''' <summary>
        ''' Set by the first constructor call so that later instances reuse the cached resource and
        ''' dependency list instead of reading them again.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource; FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and the WriteUTF8ResourceString calls read slices of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six dependency paths from the constructor, attached to every
        ''' instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/CompanyFAQDictionaryadd.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) gives six slots, indexes 0 to 5, listing the page, the menu
                ' control, the master page and their code files as dependencies of this page.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/CompanyFAQDictionaryadd.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/CompanyFAQDictionaryadd.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Sits outside the guarded block, so it is set on each construction, not only the
            ' first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As Control)
            ' The content control builds no child controls; its whole output comes from
            ' __RenderContent when it renders.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Writes a fixed chunk of the client-side validation script (offset 13520, length
            ' 884); the caption that follows lands inside a script string, so it is
            ' JavaScript-encoded rather than HTML-encoded.
            Me.WriteUTF8ResourceString(__w, 13520, 884, True)
            __w.Write(ew_JsEncode2(CompanyFAQDictionary.LanguageID.FldCaption))
            ' Closes the LanguageID required-field message and opens the check on the Question
            ' element, whose name is built from the infix prefix.
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Question""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(ew_JsEncode2(CompanyFAQDictionary.Question.FldCaption))
            Me.WriteUTF8ResourceString(__w, 14404, 1120, True)
            ' Turns on the client-side required-field checks written above for this form object.
            __w.Write(vbCrLf & "CompanyFAQDictionary_add.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 15524, 1337, True)
            __w.Write(Language.Phrase("Add"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyFAQDictionary.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            ' The return URL goes into an href attribute, which is why it is HTML-encoded.
            __w.Write(ew_HtmlEncode(CompanyFAQDictionary.ReturnUrl))
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' Header and message output come from the page object, between the back link and the
            ' form markup written next.
            CompanyFAQDictionary_add.ShowPageHeader()
            CompanyFAQDictionary_add.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 16861, 459, True)
            ' When FAQID already has a session value, the key is fixed and posted through a hidden
            ' input carrying the current value; otherwise the user types it into a text box
            ' showing EditValue.
            If ew_NotEmpty(CompanyFAQDictionary.FAQID.SessionValue) Then
                __w.Write(vbCrLf & "<input type=""hidden"" id=""x_FAQID"" name=""x_FAQID"" value=""")
                __w.Write(ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue))
                __w.Write(""">" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""text"" name=""x_FAQID"" id=""x_FAQID"" size=""30"" value=""")
                __w.Write(CompanyFAQDictionary.FAQID.EditValue)
                __w.Write("""")
                __w.Write(CompanyFAQDictionary.FAQID.EditAttributes)
                __w.Write(" />" & vbCrLf)
            End If
            If CompanyFAQDictionary.LanguageID.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_LanguageID""")
                __w.Write(CompanyFAQDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQDictionary.LanguageID.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQDictionary.LanguageID.CellAttributes)
                __w.Write("><span id=""el_LanguageID"">" & vbCrLf & "<select id=""x_LanguageID"" name=""x_LanguageID""")
                __w.Write(CompanyFAQDictionary.LanguageID.EditAttributes)
                __w.Write(">" & vbCrLf)
                ' Starts True and is cleared only when an option matches the current value.
                emptywrk = True
                ' Options are written only when EditValue is an ArrayList, otherwise the select
                ' stays empty; each entry is an OrderedDictionary whose item 0 is the option value
                ' and item 1 its display text.
                If ew_IsArrayList(CompanyFAQDictionary.LanguageID.EditValue) Then
                    alwrk = CType(CompanyFAQDictionary.LanguageID.EditValue, ArrayList)
                    For i As Integer = 0 To alwrk.Count - 1
                        odwrk = CType(alwrk(i), OrderedDictionary)
                        ' Example: with CurrentValue 2 and entries whose values are 1, 2 and 3,
                        ' only the second option gets the selected attribute.
                        If ew_SameStr(odwrk(0), CompanyFAQDictionary.LanguageID.CurrentValue) Then
                            selwrk = " selected=""selected"""
                            emptywrk = False
                        Else
                            selwrk = ""
                        End If
                        __w.Write(vbCrLf & "<option value=""")
                        __w.Write(ew_HtmlEncode(odwrk(0)))
                        __w.Write("""")
                        __w.Write(selwrk)
                        __w.Write(">" & vbCrLf)
                        __w.Write(odwrk(1))
                        __w.Write(vbCrLf & "</option>" & vbCrLf)
                    Next
                End If
                __w.Write(vbCrLf & "</select>" & vbCrLf & "</span>")
                __w.Write(CompanyFAQDictionary.LanguageID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQDictionary.Question.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Question""")
                __w.Write(CompanyFAQDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQDictionary.Question.FldCaption)
                ' Question and LanguageID carry the required marker, matching the script checks;
                ' Answer below has none.
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQDictionary.Question.CellAttributes)
                __w.Write("><span id=""el_Question"">" & vbCrLf & "<textarea name=""x_Question"" id=""x_Question"" cols=""35"" rows=""4""")
                __w.Write(CompanyFAQDictionary.Question.EditAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQDictionary.Question.EditValue)
                __w.Write("</textarea>" & vbCrLf & "</span>")
                __w.Write(CompanyFAQDictionary.Question.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQDictionary.Answer.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Answer""")
                __w.Write(CompanyFAQDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQDictionary.Answer.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQDictionary.Answer.CellAttributes)
                __w.Write("><span id=""el_Answer"">" & vbCrLf & "<textarea name=""x_Answer"" id=""x_Answer"" cols=""35"" rows=""4""")
                __w.Write(CompanyFAQDictionary.Answer.EditAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQDictionary.Answer.EditValue)
                __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                ' A read-only Answer gets a plain read-only text area sized from the same 35 by 4
                ' base times the multipliers. Otherwise a rich-text editor is queued to replace
                ' x_Answer, with autoUpdateElement off so the editor does not write back to the
                ' textarea on its own.
                If CompanyFAQDictionary.Answer.ReadOnly Then
                    __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x_Answer', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                Else
                    __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x_Answer"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x_Answer', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                End If
                __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf & "</span>")
                __w.Write(CompanyFAQDictionary.Answer.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            ' The button caption passes through ew_BtnCaption before going into the value
            ' attribute.
            __w.Write(ew_BtnCaption(Language.Phrase("AddBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            ' The footer comes after the form closes, and the last resource chunk finishes the
            ' content.
            CompanyFAQDictionary_add.ShowPageFooter()
            Me.WriteUTF8ResourceString(__w, 17320, 270, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyFAQDictionaryadd)
            ' Code page 65001 is UTF-8, matching the UTF-8 resource writes.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registers the template for the master page's "Content" placeholder; its builder
            ' attaches the render delegate.
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As IParserAccessor = __ctrl
            ' The page's only direct child is a line-break literal; everything else lives in the
            ' content template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Set before __BuildControlTree so the resource pointer is in place for the later
            ' WriteUTF8ResourceString calls.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value for this page type.
            Return -2036601111
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Hands the request to the base page handler unchanged.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
