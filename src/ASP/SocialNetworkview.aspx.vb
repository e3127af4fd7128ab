Namespace ASP
    ''' <summary>
    ''' Renders a read-only view of one SocialNetwork record inside the "Content" placeholder of
    ''' masterpage.master. The constructor loads the string resource and the file dependency list
    ''' once per page type. FrameworkInitialize then points the page at that resource, builds the
    ''' control tree and registers the dependencies. The tree's content template installs
    ''' __RenderContent as the render delegate. At render time that method writes a title with
    ''' export options, navigation links gated by Security permissions, one table row per visible
    ''' field, and the header, message and footer from SocialNetwork_view; scripts and links are
    ''' written only when SocialNetwork.Export is empty.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class SocialNetworkview
        Inherits Global.SocialNetworkview

        ''' <summary>
        ''' Set after the first constructor run, so the string resource and wrapped dependency list
        ''' held in the two Shared fields below are loaded once and reused by every later instance
        ''' of this page type.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/SocialNetworkview.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) declares six slots, indexes 0 through 5, one per listed
                ' path; adding a dependency means raising this bound as well.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/SocialNetworkview.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/SocialNetworkview.aspx.vb"
                ' Wrapped once here, then handed to AddWrappedFileDependencies on every
                ' FrameworkInitialize call.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This sits outside the one-time block, so every new instance sets
            ' Server.ScriptTimeout, measured in seconds, for its own request.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Nothing is drawn while the template is built; all of the container's output comes
            ' from __RenderContent when the container renders.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf)
            ' For an ordinary browser view Export is empty; when it is set, the validation script,
            ' the navigation links and the trailing script block are all left out of the output.
            If ew_Empty(SocialNetwork.Export) Then
                ' The offset and length pairs index into the string resource read in the
                ' constructor, so they are only valid while that resource keeps its layout; the
                ' inline validation line is written between the two blocks.
                Me.WriteUTF8ResourceString(__w, 29762, 558, True)
                __w.Write(vbCrLf & "SocialNetwork_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 30320, 346, True)
            End If
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
            __w.Write(Language.Phrase("View"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(SocialNetwork.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            ' Export options are placed inside the title paragraph, right after the table caption.
            SocialNetwork_view.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            If ew_Empty(SocialNetwork.Export) Then
                __w.Write(vbCrLf & "<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
                __w.Write(SocialNetwork_view.ListUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("BackToList"))
                __w.Write("</a>&nbsp;" & vbCrLf)
                ' Each action link is written only when Security grants that permission, while the
                ' link back to the list is written whenever the page is not exporting.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(SocialNetwork_view.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageAddLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanEdit Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(SocialNetwork_view.EditUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageEditLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanDelete Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(SocialNetwork_view.DeleteUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageDeleteLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
            End If
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' Header and message come after the navigation paragraph and before the data grid
            ' opens.
            SocialNetwork_view.ShowPageHeader()
            SocialNetwork_view.ShowMessage()
            __w.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
            ' A field produces its row only when Visible is set; every row shares
            ' SocialNetwork.RowAttributes and gets an id of the form r_ followed by the field
            ' name.
            If SocialNetwork.SocialNetworkName.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_SocialNetworkName""")
                __w.Write(SocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(SocialNetwork.SocialNetworkName.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(SocialNetwork.SocialNetworkName.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(SocialNetwork.SocialNetworkName.ViewAttributes)
                __w.Write(">" & vbCrLf)
                ' When link attributes are present the view value is wrapped in an anchor carrying
                ' them; otherwise the value is written bare.
                If ew_NotEmpty(SocialNetwork.SocialNetworkName.LinkAttributes) Then
                    __w.Write(vbCrLf & "<a")
                    __w.Write(SocialNetwork.SocialNetworkName.LinkAttributes)
                    __w.Write(">")
                    __w.Write(SocialNetwork.SocialNetworkName.ViewValue)
                    __w.Write("</a>" & vbCrLf)
                Else
                    __w.Write(SocialNetwork.SocialNetworkName.ViewValue)
                    __w.Write(vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Unlike the name row, the icon cell has no wrapping div with ViewAttributes.
            If SocialNetwork.SocialNetworkIcon.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_SocialNetworkIcon""")
                __w.Write(SocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(SocialNetwork.SocialNetworkIcon.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(SocialNetwork.SocialNetworkIcon.CellAttributes)
                __w.Write(">" & vbCrLf)
                If ew_NotEmpty(SocialNetwork.SocialNetworkIcon.LinkAttributes) Then
                    ' In both branches the icon is written only when the upload's DbValue is not
                    ' DBNull, so a record with no stored icon still gets its row but with an empty
                    ' cell.
                    If Not IsDBNull(SocialNetwork.SocialNetworkIcon.Upload.DbValue) Then
                        __w.Write(vbCrLf & "<a")
                        __w.Write(SocialNetwork.SocialNetworkIcon.LinkAttributes)
                        __w.Write(">")
                        __w.Write(SocialNetwork.SocialNetworkIcon.ViewValue)
                        __w.Write("</a>" & vbCrLf)
                    End If
                Else
                    If Not IsDBNull(SocialNetwork.SocialNetworkIcon.Upload.DbValue) Then
                        __w.Write(SocialNetwork.SocialNetworkIcon.ViewValue)
                        __w.Write(vbCrLf)
                    End If
                End If
                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' The add and edit audit fields below are written as plain div values with no link
            ' handling.
            If SocialNetwork.UserID_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Add""")
                __w.Write(SocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(SocialNetwork.UserID_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(SocialNetwork.UserID_Add.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(SocialNetwork.UserID_Add.ViewAttributes)
                __w.Write(">")
                __w.Write(SocialNetwork.UserID_Add.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If SocialNetwork.Date_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Add""")
                __w.Write(SocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(SocialNetwork.Date_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(SocialNetwork.Date_Add.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(SocialNetwork.Date_Add.ViewAttributes)
                __w.Write(">")
                __w.Write(SocialNetwork.Date_Add.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If SocialNetwork.UserID_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Edit""")
                __w.Write(SocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(SocialNetwork.UserID_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(SocialNetwork.UserID_Edit.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(SocialNetwork.UserID_Edit.ViewAttributes)
                __w.Write(">")
                __w.Write(SocialNetwork.UserID_Edit.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If SocialNetwork.Date_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Edit""")
                __w.Write(SocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(SocialNetwork.Date_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(SocialNetwork.Date_Edit.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(SocialNetwork.Date_Edit.ViewAttributes)
                __w.Write(">")
                __w.Write(SocialNetwork.Date_Edit.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Closes, in reverse order, the inner table, the middle panel div and the outer grid
            ' table opened before the first field row.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
            ' The footer follows the grid and comes before the optional startup script.
            SocialNetwork_view.ShowPageFooter()
            If ew_Empty(SocialNetwork.Export) Then __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As SocialNetworkview)
            ' Code page 65001 is UTF-8, which sets the encoding used for the response.
            __ctrl.CodePage = 65001
            ' The relative master page path resolves against the page's ~/admin folder, which is
            ' the masterpage.master listed among the dependencies.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' The "Content" key must match a content placeholder in the master page; when the
            ' template is instantiated, the builder calls __BuildControlContent on the container.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Only a line break literal is added to the page directly; all visible markup arrives
            ' through the content template.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This runs before the tree is built, so the WriteUTF8ResourceString calls made during
            ' render read from this page's resource starting at offset 0.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value returned unchanged for every instance of this page type.
            Return 366839723
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
