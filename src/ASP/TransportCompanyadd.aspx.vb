' Renders the add form for the TransportCompany table inside the master page's Content
' placeholder, and registers the files this page depends on. The first instance loads the shared
' string resource and dependency list, and every later instance reuses them. FrameworkInitialize
' builds the control tree. That step sets the master page and registers a content template whose
' build method hooks __RenderContent in as the render delegate. At render time __RenderContent
' mixes slices of the shared string resource with values from the inherited TransportCompany and
' TransportCompany_add objects, writing client validation script, one table row per visible field,
' and the submit button.
Imports System.Web
Imports System.Web.UI

Namespace ASP

    ''' <summary>
    ''' All field state, captions and messages come from inherited members; this class only supplies
    ''' the markup, the control tree and the resource wiring around them.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class TransportCompanyadd
        Inherits Global.TransportCompanyadd

        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Read once in New, then handed to each instance by SetStringResourcePointer in
        ''' FrameworkInitialize, so the offsets passed to WriteUTF8ResourceString index into it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six paths listed in New, attached to each instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/TransportCompanyadd.aspx"
            ' There is no lock here, so the shared fields are filled by whichever instance first
            ' sees __initialized as False.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) gives indices 0 to 5, so six paths: this page, the menu
                ' control, the master page and their code files.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/TransportCompanyadd.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/TransportCompanyadd.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, and it is set on every construction, not only the
            ' first, so each request gets this value.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As Control)
            ' The Content template builds no child controls; it only redirects rendering of the
            ' container to __RenderContent, so all markup for the placeholder is written there by
            ' hand.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
        End Sub

        ''' <summary>
        ''' Resource slices and literal writes form one continuous script and HTML stream, so moving
        ''' or dropping any single write breaks the surrounding markup.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The slices are contiguous: 24106 + 860 = 24966, 24966 + 1116 = 26082, and 26082 +
            ' 465 = 26547, with dynamic values written in the gaps between them.
            Me.WriteUTF8ResourceString(__w, 24106, 860, True)
            ' Error messages are JS-encoded because each one lands inside a quoted string argument
            ' of ew_OnError in the emitted script.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(TransportCompany.Sort.FldErrMsg))
            ' Closes the previous ew_OnError call, then checks the UserID_Add input with
            ' ew_CheckInteger and skips hidden inputs. The element name is built from infix, so
            ' the same check covers prefixed input names.
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_UserID_Add""];" & vbCrLf & vbTab & vbTab & "if (elm && elm.type != ""hidden"" && !ew_CheckInteger(elm.value)) // skip hidden field" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, """)
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(TransportCompany.UserID_Add.FldErrMsg))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_UserID_Edit""];" & vbCrLf & vbTab & vbTab & "if (elm && elm.type != ""hidden"" && !ew_CheckInteger(elm.value)) // skip hidden field" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, """)
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(TransportCompany.UserID_Edit.FldErrMsg))
            Me.WriteUTF8ResourceString(__w, 24966, 1116, True)
            ' Turns on client-side validation for the form object declared by the script written
            ' just before.
            __w.Write(vbCrLf & "TransportCompany_add.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 26082, 465, True)
            ' Heading text is the localized Add phrase, a non-breaking space, the table type
            ' phrase, then the table caption.
            __w.Write(Language.Phrase("Add"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(TransportCompany.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' The page object writes its own header and messages, between the back link and the
            ' form table.
            TransportCompany_add.ShowPageHeader()
            TransportCompany_add.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 26547, 443, True)
            ' Each field row below follows the same pattern and is written only when that field's
            ' Visible is True. A hidden field gets no row and no input, so nothing is posted for
            ' it.
            If TransportCompany.TransportCompanyName.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_TransportCompanyName""")
                ' Every row reads RowAttributes from the same table object, so all rows share
                ' whatever value it holds at render time.
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.TransportCompanyName.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.TransportCompanyName.CellAttributes)
                ' The input name, x_ plus the field name, is the same name the validation script
                ' builds from "x" + infix; maxlength 50 limits typing in the browser only.
                __w.Write("><span id=""el_TransportCompanyName"">" & vbCrLf & "<input type=""text"" name=""x_TransportCompanyName"" id=""x_TransportCompanyName"" size=""30"" maxlength=""50"" value=""")
                __w.Write(TransportCompany.TransportCompanyName.EditValue)
                __w.Write("""")
                __w.Write(TransportCompany.TransportCompanyName.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.TransportCompanyName.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If TransportCompany.Sort.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Sort""")
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.Sort.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.Sort.CellAttributes)
                __w.Write("><span id=""el_Sort"">" & vbCrLf & "<input type=""text"" name=""x_Sort"" id=""x_Sort"" size=""30"" value=""")
                __w.Write(TransportCompany.Sort.EditValue)
                __w.Write("""")
                __w.Write(TransportCompany.Sort.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.Sort.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If TransportCompany.Show.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Show""")
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.Show.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.Show.CellAttributes)
                __w.Write("><span id=""el_Show"">" & vbCrLf)
                ' Checked only when ew_SameStr finds CurrentValue equal to "1"; any other value,
                ' including an empty one, leaves the box unchecked.
                If AspNetMaker9_Travel_System_Centralized.ew_SameStr(TransportCompany.Show.CurrentValue, "1") Then
                    ' selwrk is an inherited field, reused here to hold the checked attribute
                    ' text.
                    selwrk = " checked=""checked"""
                Else
                    selwrk = ""
                End If
                ' The checkbox always posts the value 1 when ticked; an unticked box is not posted
                ' by the browser at all.
                __w.Write(vbCrLf & "<input type=""checkbox"" name=""x_Show"" id=""x_Show"" value=""1""")
                __w.Write(selwrk)
                __w.Write(TransportCompany.Show.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.Show.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If TransportCompany.UserID_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Add""")
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.UserID_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.UserID_Add.CellAttributes)
                __w.Write("><span id=""el_UserID_Add"">" & vbCrLf & "<input type=""text"" name=""x_UserID_Add"" id=""x_UserID_Add"" size=""30"" value=""")
                __w.Write(TransportCompany.UserID_Add.EditValue)
                __w.Write("""")
                __w.Write(TransportCompany.UserID_Add.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.UserID_Add.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If TransportCompany.Date_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Add""")
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.Date_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.Date_Add.CellAttributes)
                ' Date inputs omit the size attribute that the text inputs carry.
                __w.Write("><span id=""el_Date_Add"">" & vbCrLf & "<input type=""text"" name=""x_Date_Add"" id=""x_Date_Add"" value=""")
                __w.Write(TransportCompany.Date_Add.EditValue)
                __w.Write("""")
                __w.Write(TransportCompany.Date_Add.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.Date_Add.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If TransportCompany.UserID_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Edit""")
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.UserID_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.UserID_Edit.CellAttributes)
                __w.Write("><span id=""el_UserID_Edit"">" & vbCrLf & "<input type=""text"" name=""x_UserID_Edit"" id=""x_UserID_Edit"" size=""30"" value=""")
                __w.Write(TransportCompany.UserID_Edit.EditValue)
                __w.Write("""")
                __w.Write(TransportCompany.UserID_Edit.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.UserID_Edit.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If TransportCompany.Date_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Edit""")
                __w.Write(DirectCast(TransportCompany, AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(TransportCompany.Date_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(TransportCompany.Date_Edit.CellAttributes)
                __w.Write("><span id=""el_Date_Edit"">" & vbCrLf & "<input type=""text"" name=""x_Date_Edit"" id=""x_Date_Edit"" value=""")
                __w.Write(TransportCompany.Date_Edit.EditValue)
                __w.Write("""")
                __w.Write(TransportCompany.Date_Edit.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(TransportCompany.Date_Edit.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Closes the field table, its wrapper div and the outer layout table, then writes the
            ' submit button named btnAction.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            ' The button caption is the localized AddBtn phrase passed through ew_BtnCaption.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("AddBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            ' The footer is written after the form has closed, so footer content sits outside the
            ' posted form.
            TransportCompany_add.ShowPageFooter()
            ' Writes an empty startup script block after the footer as a place for table-specific
            ' code.
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As TransportCompanyadd)
            ' Code page 65001 is UTF-8, matching the UTF-8 resource writes in __RenderContent.
            __ctrl.CodePage = 65001
            ' The master page is set here so that the Content template registered below fills that
            ' master's placeholder.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registered under the name Content; the master page instantiates this template into
            ' its placeholder of the same name.
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parserAccessor As IParserAccessor = __ctrl
            ' Only a line-break literal is added directly to the page, because with a master page
            ' all other markup goes through the content template.
            parserAccessor.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before rendering, since every WriteUTF8ResourceString call reads through
            ' this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Attaches the dependency list built once in New to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' The same constant is returned for every instance of this type.
            Return -136307117
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Passes the request straight to the base page, which runs the page life cycle and
            ' ends in rendering.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
