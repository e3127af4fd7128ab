Namespace ASP
    ''' <summary>
    ''' Serves the ~/admin/BookingClientsadd.aspx page by inheriting from Global.BookingClientsadd
    ''' and adding the control tree and rendering built from the page markup.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class BookingClientsadd
        Inherits Global.BookingClientsadd

        ''' <summary>
        ''' The three shared fields are filled by the first instance's constructor and reused by
        ''' every later instance in the same application domain.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, unlike the shared data below, which is loaded only once.
            Me.AppRelativeVirtualPath = "~/admin/BookingClientsadd.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' The six paths are the page, the menu control, the master page and their code
                ' files; they are wrapped once and attached to each instance in
                ' FrameworkInitialize.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/BookingClientsadd.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/BookingClientsadd.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so this lifts the request time limit far beyond any
            ' normal request.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(__ctrl As System.Web.UI.Control)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(__w As System.Web.UI.HtmlTextWriter, parameterContainer As System.Web.UI.Control)
            ' Each WriteUTF8ResourceString call copies a slice of the shared string resource,
            ' given as byte offset and length, so static markup and dynamic values alternate in a
            ' fixed order.
            Me.WriteUTF8ResourceString(__w, 6959, 850, True)
            ' The ClientMail field's error message is passed through ew_JsEncode2 and written
            ' between the first two static slices.
            __w.Write(ew_JsEncode2(BookingClients.ClientMail.FldErrMsg))
            Me.WriteUTF8ResourceString(__w, 7809, 1114, True)
            __w.Write(vbCrLf & "BookingClients_add.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 8923, 461, True)
            __w.Write(Language.Phrase("Add"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(BookingClients.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(BookingClients.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' Called here, after the back link and before the form table.
            BookingClients_add.ShowPageHeader()
            BookingClients_add.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 9384, 435, True)
            ' When ClientMail is hidden, no row is written, but the table is still closed and the
            ' submit button still rendered.
            If BookingClients.ClientMail.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ClientMail""")
                __w.Write(BookingClients.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(BookingClients.ClientMail.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(BookingClients.ClientMail.CellAttributes)
                __w.Write("><span id=""el_ClientMail"">" & vbCrLf & "<input type=""text"" name=""x_ClientMail"" id=""x_ClientMail"" size=""30"" maxlength=""100"" value=""")
                __w.Write(BookingClients.ClientMail.EditValue)
                __w.Write("""")
                ' EditAttributes is written after the value's closing quote, so it adds further
                ' attributes to the input tag.
                __w.Write(BookingClients.ClientMail.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(BookingClients.ClientMail.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            __w.Write(ew_BtnCaption(Language.Phrase("AddBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            BookingClients_add.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As BookingClientsadd)
            ' Code page 65001 is UTF-8, matching the UTF-8 resource slices written during
            ' rendering.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registers the template for the master page's "Content" placeholder; building it only
            ' sets the render delegate.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the tree is built and rendered, because
            ' every WriteUTF8ResourceString call reads from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Attaches the shared dependency list prepared in the constructor to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value, so every instance reports the same type hash.
            Return 1607372299
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
