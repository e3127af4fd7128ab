Namespace ASP
''' <summary>
''' Page class for the admin view screen. It extends the Cus_View_Usersview code-behind class, and
''' its shared fields are filled once and then reused by every later instance.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope>
Public Class Cus_View_Usersview
    Inherits Global.Cus_View_Usersview

    ''' <summary>
    ''' Shared flag for one-time setup. The first instance that finds it False loads the string
    ''' resource and the dependency list into the two shared fields below, and every later instance
    ''' skips that work.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the string resource read once. FrameworkInitialize points each instance at it from
    ''' offset 0, and the WriteUTF8ResourceString calls in __RenderContent each write one slice of
    ''' it, given by an offset and a length.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the six files the page depends on. FrameworkInitialize attaches it to each
    ''' instance through AddWrappedFileDependencies.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/admin/Cus_View_Usersview.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' New String(5) allocates six slots, indexes 0 to 5, which matches the six paths
            ' filled in below.
            Dim dependencies As String() = New String(5) {}
            dependencies(0) = "~/admin/Cus_View_Usersview.aspx"
            dependencies(1) = "~/admin/ewmenu.ascx"
            dependencies(2) = "~/admin/ewmenu.ascx.vb"
            dependencies(3) = "~/admin/masterpage.master"
            dependencies(4) = "~/admin/masterpage.master.vb"
            dependencies(5) = "~/admin/Cus_View_Usersview.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is set only after both shared fields are assigned. If any earlier step
            ' throws, the flag stays False and the next instance repeats the setup.
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds. It sits outside the one-time block, so it is set
        ' on every construction.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <System.Diagnostics.DebuggerNonUserCode>
    Private Sub __BuildControlContent(__ctrl As System.Web.UI.Control)
        ' The content placeholder gets no child controls. Instead, its whole output is produced by
        ' __RenderContent when the placeholder renders.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the body of the view page in order: the title paragraph, the back and edit links, the
    ''' message area, one table row per visible field, and the footer. It reads Cus_View_Users and
    ''' Cus_View_Users_view, which are expected to be ready before render.
    ''' </summary>
    Private Sub __RenderContent(__w As System.Web.UI.HtmlTextWriter, parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf)
        ' An empty Export value means a normal browser view. When Export is set, this block, the
        ' back and edit links, and the closing startup script are all skipped, so the exported
        ' output keeps the title, the export options and the field table.
        If ew_Empty(Cus_View_Users.Export) Then
            Me.WriteUTF8ResourceString(__w, 9819, 565, True)
            __w.Write(vbCrLf & "Cus_View_Users_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 10384, 348, True)
        End If
        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
        __w.Write(Language.Phrase("View"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeCUSTOMVIEW"))
        __w.Write(Cus_View_Users.TableCaption)
        __w.Write(vbCrLf & "&nbsp;&nbsp;")
        ' The export options are rendered outside any Export check, between the caption and the
        ' closing tag of the title paragraph.
        Cus_View_Users_view.ExportOptions.Render("body")
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        If ew_Empty(Cus_View_Users.Export) Then
            __w.Write(vbCrLf & "<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
            __w.Write(Cus_View_Users_view.ListUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("BackToList"))
            __w.Write("</a>&nbsp;" & vbCrLf)
            ' The edit link appears only when Security.CanEdit is true, while the back-to-list
            ' link is written for every normal view. For example, a user who may view but not edit
            ' sees only the back link.
            If Security.CanEdit Then
                __w.Write(vbCrLf & "<a href=""")
                __w.Write(Cus_View_Users_view.EditUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("ViewPageEditLink"))
                __w.Write("</a>&nbsp;" & vbCrLf)
            End If
        End If
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        ' The page header and the message are shown between the link paragraph and the field grid.
        Cus_View_Users_view.ShowPageHeader()
        Cus_View_Users_view.ShowMessage()
        __w.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
        ' Each of the six field blocks repeats the same pattern. A row is written only when the
        ' field's Visible flag is set, its id is "r_" plus the field name, and it carries the
        ' table-wide RowAttributes. Rows come out in block order, so moving a whole block reorders
        ' the page.
        If Cus_View_Users.FullName.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_FullName""")
            __w.Write(Cus_View_Users.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_Users.FullName.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_Users.FullName.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_Users.FullName.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_Users.FullName.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_Users.JobTitle.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_JobTitle""")
            __w.Write(Cus_View_Users.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_Users.JobTitle.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_Users.JobTitle.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_Users.JobTitle.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_Users.JobTitle.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_Users.zEmail.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_zEmail""")
            __w.Write(Cus_View_Users.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_Users.zEmail.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_Users.zEmail.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_Users.zEmail.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_Users.zEmail.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_Users.Mobile.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Mobile""")
            __w.Write(Cus_View_Users.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_Users.Mobile.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_Users.Mobile.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_Users.Mobile.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_Users.Mobile.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_Users.Username.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Username""")
            __w.Write(Cus_View_Users.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_Users.Username.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_Users.Username.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_Users.Username.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_Users.Username.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_Users.Password.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Password""")
            __w.Write(Cus_View_Users.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_Users.Password.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_Users.Password.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_Users.Password.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_Users.Password.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Closes the inner table, the middle-panel div and the outer grid table that were opened
        ' before the rows.
        __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
        ' The footer follows the grid, so it always comes after the last field row.
        Cus_View_Users_view.ShowPageFooter()
        ' The startup script block is written only in normal view mode, never in export mode.
        If ew_Empty(Cus_View_Users.Export) Then __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode>
    Private Sub __BuildControlTree(__ctrl As Cus_View_Usersview)
        ' Code page 65001 is UTF-8.
        __ctrl.CodePage = 65001
        __ctrl.MasterPageFile = "masterpage.master"
        Me.InitializeCulture()
        ' Registers __BuildControlContent as the template for the master page's "Content"
        ' placeholder. Rendering therefore runs from the master page to this template and then to
        ' __RenderContent.
        Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' A single line break is the only control added directly to the page.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource pointer is set before the control tree is built, because __RenderContent
        ' writes its slices from this resource.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Attaches the shared dependency list captured in the constructor to this instance.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1768389138
    End Function

    <System.Diagnostics.DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        ' Passes the request straight to the base page handling.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
