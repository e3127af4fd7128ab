' Serves an admin page for editing one flight company dictionary record. It extends the page class
' it inherits and places its markup in a master page. The constructor fills three shared fields
' once for the type, and FrameworkInitialize later hands the string resource and file dependencies
' to the page, so construction must come first. FrameworkInitialize builds the control tree, which
' registers a content template whose render delegate is __RenderContent. That method interleaves
' fixed slices of the string resource with captions, values and attributes from
' FlightCompanyDictionary and FlightCompanyDictionary_edit, producing the client validation script
' and the edit form.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class FlightCompanyDictionaryedit
        Inherits Global.FlightCompanyDictionaryedit

        ''' <summary>
        ''' Shared by all instances and set True only after the resource and dependency fields below
        ''' are filled, so later constructions skip that setup.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/FlightCompanyDictionaryedit.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' New String(5) allocates six slots, indexes 0 to 5, one per listed file; the
                ' master page and menu control are included, so changes to them count as
                ' dependencies too.
                Dim dependencies As String() = New String(5) {}
                dependencies(0) = "~/admin/FlightCompanyDictionaryedit.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/FlightCompanyDictionaryedit.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Applied on every construction, unlike the one-time shared setup above.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' The content is drawn by __RenderContent rather than by child controls, so the
            ' container passed in only receives a render delegate.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Each WriteUTF8ResourceString call copies a byte range, given as offset and length,
            ' from the resource read in the constructor. The ranges chain: 1033 + 913 = 1946, 1946
            ' + 1124 = 3070 and 3070 + 481 = 3551, so each static slice starts where the previous
            ' one ended.
            Me.WriteUTF8ResourceString(__w, 1033, 913, True)
            __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(FlightCompanyDictionary.LanguageID.FldCaption))
            ' Closes the caption string opened by the resource slice and adds a client check that
            ' a visible LanguageID input holds an integer, reporting the encoded FldErrMsg written
            ' next when it does not.
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_LanguageID""];" & vbCrLf & vbTab & vbTab & "if (elm && elm.type != ""hidden"" && !ew_CheckInteger(elm.value)) // skip hidden field" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, """)
            __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(FlightCompanyDictionary.LanguageID.FldErrMsg))
            Me.WriteUTF8ResourceString(__w, 1946, 1124, True)
            __w.Write(vbCrLf & "FlightCompanyDictionary_edit.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 3070, 481, True)
            __w.Write(Language.Phrase("Edit"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CType(FlightCompanyDictionary, Global.AspNetMaker9_Travel_System_Centralized.cTable).TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(FlightCompanyDictionary.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' Header and message output land here, between the go-back link and the form body in
            ' the next slice, so moving these calls moves them on the page.
            FlightCompanyDictionary_edit.ShowPageHeader()
            FlightCompanyDictionary_edit.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 3551, 488, True)
            ' Both branches emit a hidden x_FlightCompanyID input with the encoded CurrentValue;
            ' whether SessionValue is non-empty only changes the attribute order and how the tag
            ' closes.
            If Global.AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(FlightCompanyDictionary.FlightCompanyID.SessionValue) Then
                __w.Write(vbCrLf & "<input type=""hidden"" id=""x_FlightCompanyID"" name=""x_FlightCompanyID"" value=""")
                __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(FlightCompanyDictionary.FlightCompanyID.CurrentValue))
                __w.Write(""">" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""hidden"" name=""x_FlightCompanyID"" id=""x_FlightCompanyID"" value=""")
                __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(FlightCompanyDictionary.FlightCompanyID.CurrentValue))
                __w.Write(""" />" & vbCrLf)
            End If
            ' A field row is written only when its Visible flag is set. LanguageID alone gets the
            ' required indicator, matching the client integer check.
            If FlightCompanyDictionary.LanguageID.Visible Then ' LanguageID
                __w.Write(vbCrLf & vbTab & "<tr id=""r_LanguageID""")
                __w.Write(CType(FlightCompanyDictionary, Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(FlightCompanyDictionary.LanguageID.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(FlightCompanyDictionary.LanguageID.CellAttributes)
                __w.Write("><span id=""el_LanguageID"">" & vbCrLf & "<input type=""text"" name=""x_LanguageID"" id=""x_LanguageID"" size=""30"" value=""")
                __w.Write(FlightCompanyDictionary.LanguageID.EditValue)
                __w.Write("""")
                __w.Write(FlightCompanyDictionary.LanguageID.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(FlightCompanyDictionary.LanguageID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If ' End If LanguageID
            ' zName uses a textarea, so its EditValue goes between the tags instead of into a
            ' value attribute.
            If FlightCompanyDictionary.zName.Visible Then ' zName
                __w.Write(vbCrLf & vbTab & "<tr id=""r_zName""")
                __w.Write(CType(FlightCompanyDictionary, Global.AspNetMaker9_Travel_System_Centralized.cTable).RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(FlightCompanyDictionary.zName.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(FlightCompanyDictionary.zName.CellAttributes)
                __w.Write("><span id=""el_zName"">" & vbCrLf & "<textarea name=""x_zName"" id=""x_zName"" cols=""35"" rows=""4""")
                __w.Write(FlightCompanyDictionary.zName.EditAttributes)
                __w.Write(">")
                __w.Write(FlightCompanyDictionary.zName.EditValue)
                __w.Write("</textarea>" & vbCrLf & "</span>")
                __w.Write(FlightCompanyDictionary.zName.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If ' End If zName
            ' DictionaryID is written as a hidden input after the table, so its current value is
            ' posted back with the submit button.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<input type=""hidden"" name=""x_DictionaryID"" id=""x_DictionaryID"" value=""")
            __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(FlightCompanyDictionary.DictionaryID.CurrentValue))
            __w.Write(""" />" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            __w.Write(Global.AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("EditBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            FlightCompanyDictionary_edit.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As FlightCompanyDictionaryedit)
            ' 65001 is the UTF-8 code page, matching the UTF-8 resource slices written during
            ' rendering.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registered under the name Content; the master page needs a placeholder with that
            ' name for __RenderContent to run.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Depends on the constructor having loaded __stringResource; offset 0 makes the slice
            ' offsets used in rendering count from the start of the resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A constant, so every instance reports the same value.
            Return -1828467772
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes the request straight to the base class, which runs the page lifecycle,
            ' including FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
