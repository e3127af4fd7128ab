Namespace ASP
    ''' <summary>
    ''' Serves one CompanyFAQ record as a read-only view inside masterpage.master. The constructor
    ''' records file dependencies once, FrameworkInitialize builds the control tree and attaches
    ''' them, and the Content template renders the record through __RenderContent.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CompanyFAQview
        Inherits Global.CompanyFAQview

        ''' <summary>
        ''' Shared by all instances: the first constructor that finds it False builds the dependency
        ''' list, and later instances skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped dependency list built in the constructor. FrameworkInitialize attaches
        ''' it to each instance, so it relies on the constructor having run first.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/CompanyFAQview.aspx"
            If Not __initialized Then
                ' A bound of 5 gives six slots, indexes 0 to 5, one per path; adding a path means
                ' raising the bound.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/CompanyFAQview.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/CompanyFAQview.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Unlike the block above, this runs on every construction; ScriptTimeout is counted in
            ' seconds.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Runs when the Content template is instantiated and hands rendering of that content
            ' area to __RenderContent, so the record markup is written where the master page
            ' places it.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the view in this order: optional form script, title with export options, action
        ''' links, page header and message, a two-column table with one row per visible field, then
        ''' footer and startup script.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf)
            ' An empty Export means normal browsing. When Export holds a value, every script block
            ' and navigation link is skipped, and the output keeps the title, messages and record
            ' table.
            If ew_Empty(CompanyFAQ.Export) Then
                __w.Write("<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "var CompanyFAQ_view = new ew_Form(""CompanyFAQ_view"");" & vbCrLf & "CompanyFAQ_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
            End If
            __w.Write("<p class=""aspnetmaker ewTitle"">")
            __w.Write(Language.Phrase("View"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyFAQ.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            CompanyFAQ_view.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            If ew_Empty(CompanyFAQ.Export) Then
                __w.Write("<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
                __w.Write(CompanyFAQ_view.ListUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("BackToList"))
                __w.Write("</a>&nbsp;" & vbCrLf)
                ' Each action link depends only on its own permission. A user with list rights
                ' alone sees just the back link, while one with add and edit but not delete sees
                ' back, add and edit.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(CompanyFAQ_view.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageAddLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanEdit Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(CompanyFAQ_view.EditUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageEditLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanDelete Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(CompanyFAQ_view.DeleteUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageDeleteLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                ' The detail link carries the current key as a filter: with FAQID 7 the href ends
                ' in showmaster=CompanyFAQ&FAQID=7. A null key converts to an empty string and
                ' yields FAQID= with no value.
                If Security.AllowList("CompanyFAQDictionary") Then
                    __w.Write(vbCrLf & "<a href=""CompanyFAQDictionarylist.aspx?showmaster=CompanyFAQ&FAQID=")
                    ' Encoding keeps a key containing characters such as & or spaces from breaking
                    ' the query string.
                    __w.Write(ew_UrlEncode(Convert.ToString(CompanyFAQ.FAQID.CurrentValue)))
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageDetailLink"))
                    __w.Write(Language.TablePhrase("CompanyFAQDictionary", "TblCaption"))
                    __w.Write(vbCrLf & "</a>" & vbCrLf & "&nbsp;" & vbCrLf)
                End If
            End If
            __w.Write("</p>" & vbCrLf)
            ' Header and message are written after the link bar and before the grid, so any status
            ' text appears above the record.
            CompanyFAQ_view.ShowPageHeader()
            CompanyFAQ_view.ShowMessage()
            ' Each field block below adds a row, with the caption on the left and the value on the
            ' right, only when the field is visible, so hidden fields leave no gap.
            __w.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
            If CompanyFAQ.FAQName_Unused.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_FAQName_Unused""")
                ' Every row takes its attributes from the table-level RowAttributes rather than
                ' from the field.
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.FAQName_Unused.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.FAQName_Unused.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.FAQName_Unused.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.FAQName_Unused.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQ.Sort.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Sort""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.Sort.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.Sort.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.Sort.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.Sort.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQ.Show.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Show""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.Show.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.Show.CellAttributes)
                __w.Write(">" & vbCrLf)
                ' Show appears as a checkbox that is checked only when its value converts to the
                ' string "1"; values such as 0, True or null leave it unchecked. The disabled
                ' attribute keeps it read-only, and ViewValue fills its value attribute.
                If Convert.ToString(CompanyFAQ.Show.CurrentValue) = "1" Then
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanyFAQ.Show.ViewValue)
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                Else
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanyFAQ.Show.ViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                End If
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQ.ApplicationIDs.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ApplicationIDs""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.ApplicationIDs.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.ApplicationIDs.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.ApplicationIDs.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.ApplicationIDs.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' UserID_Add, Date_Add, UserID_Edit and Date_Edit follow the same caption and value
            ' pattern, each shown or hidden by its own Visible flag.
            If CompanyFAQ.UserID_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Add""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.UserID_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.UserID_Add.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.UserID_Add.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.UserID_Add.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQ.Date_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Add""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.Date_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.Date_Add.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.Date_Add.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.Date_Add.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQ.UserID_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Edit""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.UserID_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.UserID_Edit.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.UserID_Edit.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.UserID_Edit.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanyFAQ.Date_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Edit""")
                __w.Write(CompanyFAQ.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQ.Date_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQ.Date_Edit.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyFAQ.Date_Edit.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQ.Date_Edit.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Closes the inner table, the middle panel and the outer grid in reverse order of
            ' opening.
            __w.Write("</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
            ' ShowPageFooter is called unconditionally after the grid, including when Export is
            ' set.
            CompanyFAQ_view.ShowPageFooter()
            ' Emitted only for normal browsing; the block holds comments and no executable
            ' statements.
            If ew_Empty(CompanyFAQ.Export) Then __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyFAQview)
            __ctrl.CodePage = 65001
            ' The page renders inside masterpage.master, and this page supplies only the Content
            ' area.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registers the Content template whose build method is __BuildControlContent. The name
            ' has to match a content placeholder in masterpage.master for the template to be used.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Only a line break is added directly to the page; all record markup comes through the
            ' Content template.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Builds the tree before attaching dependencies. __fileDependencies is already filled
            ' because the constructor runs before FrameworkInitialize.
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing of its own; request handling is entirely the base page's.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
