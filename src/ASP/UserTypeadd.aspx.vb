' Renders the admin form for adding one user-type record inside the master page layout. The
' constructor fills the shared resource and dependency fields once, FrameworkInitialize builds the
' control tree from them, and __RenderContent writes the form HTML when the "Content" placeholder
' renders. One table row is written per visible field (name, sort order, show flag), each filled
' from the UserType table object's current edit values, followed by a submit button. Because the
' shared fields are filled only on the first construction and then reused by later instances,
' FrameworkInitialize relies on the constructor having run first.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class UserTypeadd
        Inherits Global.UserTypeadd

        ''' <summary>
        ''' Shared across all instances, so the block it guards in the constructor runs only for the
        ''' first page object created.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/UserTypeadd.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' A bound of 5 gives six slots, indices 0 to 5, one for each path below: the page,
                ' the menu control, the master page and their code files.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/UserTypeadd.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/UserTypeadd.aspx.vb"
                ' Converted once here into the form that AddWrappedFileDependencies takes in
                ' FrameworkInitialize.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Set on every construction, unlike the one-time setup above.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Rather than holding child controls, the placeholder calls __RenderContent with its
            ' writer when it renders.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Static markup is copied from the string resource by offset and length, and the four
            ' reads are contiguous: 26990+804=27794, 27794+1108=28902, 28902+449=29351.
            Me.WriteUTF8ResourceString(__w, 26990, 804, True)
            ' JavaScript-encoded so the Sort field's error message can sit inside a script string.
            __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(UserType.Sort.FldErrMsg))
            Me.WriteUTF8ResourceString(__w, 27794, 1108, True)
            __w.Write(vbCrLf & "UserType_add.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 28902, 449, True)
            __w.Write(Language.Phrase("Add"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CType(UserType, Global.AspNetMaker9_Travel_System_Centralized.cTable).TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(UserType.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' The header and messages come after the back link and before the field table.
            UserType_add.ShowPageHeader()
            UserType_add.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 29351, 411, True)
            ' A field whose Visible is false gets neither label nor input, so nothing is posted
            ' under its x_ name.
            If UserType.UserTypeName.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserTypeName""")
                __w.Write(CType(UserType, Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.UserTypeName.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.UserTypeName.CellAttributes)
                ' Only the name input carries a maxlength (50); the Sort input below has none.
                __w.Write("><span id=""el_UserTypeName"">" & vbCrLf & "<input type=""text"" name=""x_UserTypeName"" id=""x_UserTypeName"" size=""30"" maxlength=""50"" value=""")
                __w.Write(UserType.UserTypeName.EditValue)
                __w.Write("""")
                __w.Write(UserType.UserTypeName.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(UserType.UserTypeName.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If UserType.Sort.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Sort""")
                __w.Write(CType(UserType, Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.Sort.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.Sort.CellAttributes)
                __w.Write("><span id=""el_Sort"">" & vbCrLf & "<input type=""text"" name=""x_Sort"" id=""x_Sort"" size=""30"" value=""")
                __w.Write(UserType.Sort.EditValue)
                __w.Write("""")
                __w.Write(UserType.Sort.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(UserType.Sort.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If UserType.Show.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Show""")
                __w.Write(CType(UserType, Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.Show.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.Show.CellAttributes)
                __w.Write("><span id=""el_Show"">" & vbCrLf)
                ' The box is checked only when the current value compares equal to "1"; any other
                ' value, including empty, renders it unchecked.
                If Global.AspNetMaker9_Travel_System_Centralized.ew_SameStr(UserType.Show.CurrentValue, "1") Then
                    ' selwrk is a member of the page, reused here as scratch text for the checked
                    ' attribute.
                    selwrk = " checked=""checked"""
                Else
                    selwrk = ""
                End If
                __w.Write(vbCrLf & "<input type=""checkbox"" name=""x_Show"" id=""x_Show"" value=""1""")
                __w.Write(selwrk)
                __w.Write(UserType.Show.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(UserType.Show.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            ' The button caption comes from the "AddBtn" language phrase passed through
            ' ew_BtnCaption.
            __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("AddBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            ' The footer is written after the form has been closed.
            UserType_add.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As UserTypeadd)
            __ctrl.CodePage = 65001
            ' Set before the content template is added, so that "Content" can be matched to a
            ' placeholder in this master page.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registers __BuildControlContent as the builder for the "Content" region, which in
            ' turn hooks up __RenderContent.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' A single line break is the page's only literal child outside the content region.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must precede building the tree, because the WriteUTF8ResourceString calls in
            ' __RenderContent read from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Attaches the six paths prepared in the constructor to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -665225346
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing to the base request handling.
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
