' Renders a confirmation page for deleting CompanyTermsDictionary records inside the admin master
' page. The constructor fills shared resource and dependency data once, and FrameworkInitialize
' uses it to build the control tree. That tree registers a "Content" template whose render
' delegate, __RenderContent, writes the HTML directly. Rendering loads the selected records and
' sends the user to the list page when there are none. It then writes each key as a hidden field
' and each row as a read-only table row, followed by a submit button that posts the delete back.
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI

Namespace ASP
    <CompilerGlobalScope()>
    Public Class CompanyTermsDictionarydelete
        Inherits Global.CompanyTermsDictionarydelete

        ''' <summary>
        ''' These shared fields are filled by the first instance only, then reused by every later
        ''' request for this page.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The path is set on each instance, but the resource and dependency setup below runs
            ' only until __initialized becomes true.
            Me.AppRelativeVirtualPath = "~/admin/CompanyTermsDictionarydelete.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' A bound of 5 gives six slots, indices 0 through 5, one for each file listed
                ' below.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/CompanyTermsDictionarydelete.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/CompanyTermsDictionarydelete.aspx.vb"
                ' The wrapped result is kept so FrameworkInitialize can attach it to each
                ' instance.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As Control)
            ' The content control writes its output through __RenderContent instead of rendering
            ' any child controls.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' This writes a block of the page's stored UTF-8 markup, given by offset and length,
            ' which SetStringResourcePointer must have loaded.
            Me.WriteUTF8ResourceString(__w, 12515, 637, True)
            __w.Write(vbCrLf & "CompanyTermsDictionary_delete.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 13152, 368, True)
            CompanyTermsDictionary_delete.Recordset = CompanyTermsDictionary_delete.LoadRecordset()
            ' A TotalRecs of zero or less means no selected record exists, so the recordset is
            ' released before Page_Terminate is handed the list page.
            If CompanyTermsDictionary_delete.TotalRecs <= 0 Then
                If CompanyTermsDictionary_delete.Recordset IsNot Nothing Then
                    CompanyTermsDictionary_delete.Recordset.Close()
                    CompanyTermsDictionary_delete.Recordset.Dispose()
                End If
                CompanyTermsDictionary_delete.Page_Terminate("CompanyTermsDictionarylist.aspx")
            End If
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
            __w.Write(Language.Phrase("Delete"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyTermsDictionary.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(CompanyTermsDictionary.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            CompanyTermsDictionary_delete.ShowPageHeader()
            CompanyTermsDictionary_delete.ShowMessage()
            ' The hidden "t" and "a_delete" fields post back with the form, naming the table and
            ' the delete action.
            __w.Write(vbCrLf & "<form method=""post"">" & vbCrLf & "<p />" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""CompanyTermsDictionary"" />" & vbCrLf & "<input type=""hidden"" name=""a_delete"" id=""a_delete"" value=""D"" />" & vbCrLf)
            Dim recKey As Object
            Dim keyValue As String
            For Each recKey In CompanyTermsDictionary_delete.RecKeys
                ' A composite key arrives as an array and is joined with commas, so {"3","1"}
                ' becomes "3,1". A single key is converted to its string form.
                If IsArray(recKey) Then keyValue = String.Join(",", CType(recKey, String())) Else keyValue = Convert.ToString(recKey)
                __w.Write(vbCrLf & "<input type=""hidden"" name=""key_m"" id=""key_m"" value=""")
                ' Each key value is HTML-encoded before it goes into the value attribute, and
                ' every key repeats the name key_m.
                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(keyValue))
                __w.Write(""" />" & vbCrLf)
            Next
            __w.Write(vbCrLf & "<table class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf)
            __w.Write(CompanyTermsDictionary.TableCustomInnerHtml)
            __w.Write(vbCrLf & vbTab & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyTermsDictionary.CompanyTermsID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyTermsDictionary.LanguageID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyTermsDictionary.Terms.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "</thead>" & vbCrLf & vbTab & "<tbody>" & vbCrLf)
            ' RecCnt counts the rows actually read, starting again from zero for this render.
            CompanyTermsDictionary_delete.RecCnt = 0
            Do While CompanyTermsDictionary_delete.Recordset.Read()
                CompanyTermsDictionary_delete.RecCnt += 1
                ' Attributes are reset on each row so the previous row's attributes do not carry
                ' into this one. The row type is then set to view before loading.
                CompanyTermsDictionary.ResetAttrs()
                CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW
                ' LoadRowValues must run before RenderRow, which fills the attributes and
                ' ListViewValue strings written out below.
                CompanyTermsDictionary_delete.LoadRowValues(CompanyTermsDictionary_delete.Recordset)
                CompanyTermsDictionary_delete.RenderRow()
                __w.Write(vbCrLf & vbTab & "<tr")
                __w.Write(CompanyTermsDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyTermsDictionary.CompanyTermsID.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyTermsDictionary.CompanyTermsID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyTermsDictionary.CompanyTermsID.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyTermsDictionary.LanguageID.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyTermsDictionary.LanguageID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyTermsDictionary.LanguageID.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyTermsDictionary.Terms.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyTermsDictionary.Terms.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyTermsDictionary.Terms.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            Loop
            ' The reader is closed only after every row has been written. Nothing is written after
            ' this point.
            CompanyTermsDictionary_delete.Recordset.Close()
            CompanyTermsDictionary_delete.Recordset.Dispose()
            __w.Write(vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""Action"" id=""Action"" value=""")
            ' The localized "DeleteBtn" phrase passes through ew_BtnCaption before it becomes the
            ' submit button's label.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("DeleteBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            CompanyTermsDictionary_delete.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyTermsDictionarydelete)
            ' 65001 is the UTF-8 code page, which matches the UTF-8 resource strings written
            ' during rendering.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' The template fills the master page placeholder named "Content", and its build method
            ' installs the render delegate.
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the tree is built, because rendering reads
            ' markup from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' The dependency list gathered in the constructor is attached here for each instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 696546713
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Request handling is passed straight to the base page.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
