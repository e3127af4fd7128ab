Option Explicit On

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class ApplicationDetailslist
        Inherits Global.ApplicationDetailslist

        ''' <summary>
        ''' Set to True once the dependency list has been built. Because it is Shared, every
        ''' instance checks it, so only the first construction of this type in the application
        ''' domain builds the list.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the wrapped dependency list built in the constructor. FrameworkInitialize passes
        ''' it to AddWrappedFileDependencies on every request, so it must already be set when that
        ''' call runs.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' Fixes the page's app-relative path under ~/admin. The relative URLs written later,
            ' such as Applicationlist.aspx and the aspximages/ pictures, are resolved by the
            ' browser against that folder.
            Me.AppRelativeVirtualPath = "~/admin/ApplicationDetailslist.aspx"
            ' The dependencies are the page itself, its master page, the two user controls it
            ' uses, and the code file of each. They are listed once and shared by every later
            ' instance through the Shared field.
            If Not __initialized Then
                ' New String(7) gives an upper bound of 7, so there are eight slots, indices 0 to
                ' 7. Adding a dependency means raising this bound as well as adding an assignment
                ' below.
                Dim dependencies() As String = New String(7) {}
                dependencies(0) = "~/admin/ApplicationDetailslist.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/ApplicationDetailslist.aspx.vb"
                dependencies(6) = "~/admin/Applicationmaster.ascx"
                dependencies(7) = "~/admin/Applicationmaster.ascx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after the wrapped list has been stored, so any construction that sees
                ' True also finds __fileDependencies already filled.
                __initialized = True
            End If
            ' ScriptTimeout is counted in seconds, so each request is allowed 30000000 seconds.
            ' The line sits outside the one-time block, so every construction sets it again.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlMasterTable_Application() As Applicationmaster
            Dim masterControl As Applicationmaster = New Applicationmaster()
            MasterTable_Application = masterControl
            ' InitializeAsUserControl is given the owning page before the ID is set and before the
            ' control is added to any parent.
            masterControl.InitializeAsUserControl(Me.Page)
            masterControl.ID = "MasterTable_Application"
            Return masterControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            Dim masterControl As Applicationmaster = Me.__BuildControlMasterTable_Application()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(masterControl)
            ' With this delegate set, the container no longer writes its children itself.
            ' __RenderContent receives the container as parameterContainer and decides everything
            ' that is written.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the whole ApplicationDetails list into __w, in this order: optional client
        ''' script, optional master-record heading, record loading and paging setup, title, upper
        ''' panel, grid form with header and rows, release of the recordset, lower panel, then
        ''' footer and startup script. An empty Export value means the normal interactive screen;
        ''' any other value drops the scripts, pagers and add links.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf)
            ' The client script and form objects serve only the interactive page, so any non-empty
            ' Export value (print or another export) leaves out the whole block.
            If ew_Empty(ApplicationDetails.Export) Then
                __w.Write(vbCrLf & "<script type=""text/javascript"">" & vbCrLf & _
                    "<!--" & vbCrLf & _
                    "var ApplicationDetails_list = new ew_Page(""ApplicationDetails_list"");" & vbCrLf & _
                    "ApplicationDetails_list.PageID = ""list""; // Page ID" & vbCrLf & _
                    "var EW_PAGE_ID = ApplicationDetails_list.PageID; // For backward compatibility" & vbCrLf & _
                    "// Form object" & vbCrLf & _
                    "var fApplicationDetailslist = new ew_Form(""fApplicationDetailslist"");" & vbCrLf & _
                    "// Write your client script here, no need to add script tags." & vbCrLf & _
                    "// To include a JsRender template, use" & vbCrLf & _
                    "// <script id=""tmpl_name"" type=""text/html"">JsRender template</script> (note: no brackets for script tag)" & vbCrLf & _
                    "// Form_CustomValidate event" & vbCrLf & _
                    "fApplicationDetailslist.Form_CustomValidate =  " & vbCrLf & _
                    " function(fobj) { // DO NOT CHANGE THIS LINE!" & vbCrLf & _
                    vbCrLf & _
                    " " & vbTab & "// Your custom validation code here, return false if invalid. " & vbCrLf & _
                    " " & vbTab & "return true;" & vbCrLf & _
                    " }" & vbCrLf & _
                    vbCrLf & _
                    "// Use JavaScript validation" & vbCrLf)
                ' Turns on client-side validation for the page object declared above. It is
                ' written as a separate chunk inside the same script element, which the next write
                ' closes.
                __w.Write(vbCrLf & "ApplicationDetails_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                __w.Write(vbCrLf & "// Dynamic selection lists" & vbCrLf & _
                    "// Form object for search" & vbCrLf & _
                    "//-->" & vbCrLf & _
                    "</script>" & vbCrLf)
            End If
            ' The master-record heading is shown on the normal page and in print mode, but for no
            ' other Export value.
            If ew_Empty(ApplicationDetails.Export) OrElse ApplicationDetails.Export = "print" Then
                ' Default target of the back link to the master list. It gains a showmaster suffix
                ' below only in one case.
                gsMasterReturnUrl = "Applicationlist.aspx"
                ' All three tests must hold before anything is written: a master filter is active,
                ' the current master table is "Application", and MasterRecordExists is true. If
                ' any fails, neither the heading nor the Applicationmaster control is rendered.
                If ApplicationDetails_list.DbMasterFilter <> "" AndAlso ApplicationDetails.CurrentMasterTable = "Application" Then
                    If ApplicationDetails_list.MasterRecordExists Then
                        ' Appends an empty showmaster parameter only when CurrentMasterTable
                        ' equals this table's TableVar. For example, with CurrentMasterTable
                        ' "Application" and a different TableVar, the link stays
                        ' "Applicationlist.aspx".
                        If ApplicationDetails.CurrentMasterTable = ApplicationDetails.TableVar Then gsMasterReturnUrl = gsMasterReturnUrl & "?showmaster="
                        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
                        ' The heading text is the MasterRecord phrase followed directly by the
                        ' Application table caption, with no separator added here.
                        __w.Write(Language.Phrase("MasterRecord"))
                        __w.Write(Application.TableCaption)
                        __w.Write(vbCrLf & "&nbsp;&nbsp;")
                        ' When the master heading is shown, the export options are rendered here.
                        ' The table title below renders them only when no master table is set, so
                        ' they appear at most once per page.
                        ApplicationDetails_list.ExportOptions.Render("body")
                        __w.Write(vbCrLf & "</p>" & vbCrLf)
                        ' The back link is written only on the interactive page, so print output
                        ' carries no link back to the master list.
                        If ew_Empty(ApplicationDetails.Export) Then
                            __w.Write(vbCrLf & "<p class=""aspnetmaker""><a href=""")
                            __w.Write(gsMasterReturnUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("BackToMasterPage"))
                            __w.Write("</a></p>" & vbCrLf)
                        End If
                        ' Controls(0) is the Applicationmaster control added in
                        ' __BuildControlContent. Because the render delegate stops automatic child
                        ' rendering, this call is the only place it is drawn.
                        parameterContainer.Controls(0).RenderControl(__w)
                        __w.Write(vbCrLf)
                    End If
                End If
            End If
            ' The recordset is loaded before any paging values are used. Rows are then consumed
            ' one at a time with Read further down, and the recordset is closed after the grid is
            ' written.
            ApplicationDetails_list.Recordset = ApplicationDetails_list.LoadRecordset()
            ApplicationDetails_list.StartRec = 1
            ' A page size of zero or less means show everything. For example, DisplayRecs 0 with
            ' TotalRecs 137 becomes 137, so one page holds every row and none of the 20/50/100
            ' options is marked selected.
            If ApplicationDetails_list.DisplayRecs <= 0 Then ApplicationDetails_list.DisplayRecs = ApplicationDetails_list.TotalRecs ' Display all records
            ' The start position is set from the request except when exporting all records
            ' (ExportAll set and Export non-empty). In that case StartRec stays 1, and StopRec is
            ' later set to TotalRecs.
            If Not ApplicationDetails.ExportAll OrElse Not ew_NotEmpty(ApplicationDetails.Export) Then ApplicationDetails_list.SetUpStartRec() ' Set up start record position
            ' The title line holds the TblTypeTABLE phrase and the table caption, kept on one line
            ' by the nowrap style.
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(ApplicationDetails.TableCaption)
            __w.Write(vbCrLf)
            ' When a master table is active, the export options were either shown in the master
            ' heading or are left out. They are rendered here only for the standalone list.
            If ew_Empty(ApplicationDetails.CurrentMasterTable) Then
                __w.Write(vbCrLf & "&nbsp;&nbsp;")
                ApplicationDetails_list.ExportOptions.Render("body")
            End If
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' The page header and any pending message are written above the grid on every kind of
            ' output, including exports.
            ApplicationDetails_list.ShowPageHeader()
            ApplicationDetails_list.ShowMessage()
            ' This one-cell outer table wraps the upper panel, the grid form and the lower panel.
            ' It is closed near the end of the method, after the lower panel.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            ' The upper panel (pager, page-size selector and add link) exists only on the
            ' interactive page.
            If ew_Empty(ApplicationDetails.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' During grid add or grid edit, the pager form is left out, so no paging links or
                ' page-size selector are shown while rows are in those modes.
                If ApplicationDetails.CurrentAction <> "gridadd" AndAlso ApplicationDetails.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' The pager is created lazily from StartRec, DisplayRecs and TotalRecs. The
                    ' lower panel reuses this same object when it already exists, so both pagers
                    ' show the same positions.
                    If ApplicationDetails_list.Pager Is Nothing Then ApplicationDetails_list.Pager = New cPrevNextPager(ApplicationDetails_list.StartRec, ApplicationDetails_list.DisplayRecs, ApplicationDetails_list.TotalRecs)
                    ' With records, the full navigation bar is written. With none, one message is
                    ' chosen instead by the permission and search tests below.
                    If ApplicationDetails_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' Each navigation button follows the same pattern. When enabled, it links
                        ' to PageUrl followed by "start=" and that button's Start record; when
                        ' disabled, it is a greyed image with no link. PageUrl is joined directly
                        ' to "start=", so it must already end with a query separator.
                        If ApplicationDetails_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(ApplicationDetails_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(ApplicationDetails_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If ApplicationDetails_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(ApplicationDetails_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(ApplicationDetails_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' The page-number box is named pageno and prefilled with the pager's
                        ' CurrentPage. It sits inside ewpagerform, so it is sent when that form is
                        ' submitted.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(ApplicationDetails_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If ApplicationDetails_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(ApplicationDetails_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(ApplicationDetails_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If ApplicationDetails_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(ApplicationDetails_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(ApplicationDetails_list.Pager.LastButton.Start)
                            __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' After the buttons come "of PageCount" and then the record range
                        ' FromIndex to ToIndex of RecordCount. All of these are read from the
                        ' pager, not recomputed here.
                        __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(ApplicationDetails_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        __w.Write(ApplicationDetails_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(ApplicationDetails_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(ApplicationDetails_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        ' Without list permission, the message is always NoPermission, whatever
                        ' the search state.
                        If Security.CanList Then
                            ' A SearchWhere equal to exactly "0=101" shows the EnterSearchCriteria
                            ' prompt. Any other value, including an empty one, shows NoRecord.
                            If ApplicationDetails_list.SearchWhere = "0=101" Then
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("EnterSearchCriteria"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoRecord"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoPermission"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    End If
                    __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    ' The page-size selector appears only when there is at least one record.
                    ' Changing it submits ewpagerform with RecPerPage and the hidden t field
                    ' naming the table.
                    If ApplicationDetails_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""ApplicationDetails"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        ' An option is marked selected only on an exact match. A DisplayRecs of,
                        ' say, 25 or 137 leaves no option selected, so the browser shows the first
                        ' one, 20.
                        If ApplicationDetails_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If ApplicationDetails_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If ApplicationDetails_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' The add link is written only for users with add permission. Its target comes
                ' from AddUrl.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                    __w.Write(ApplicationDetails_list.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("AddLink"))
                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' The grid sits in its own post form, separate from ewpagerform. Its hidden t field
            ' carries the table name with any post.
            __w.Write(vbCrLf & "<form name=""fApplicationDetailslist"" id=""fApplicationDetailslist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""ApplicationDetails"" />" & vbCrLf & "<div id=""gmp_ApplicationDetails"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' With no records, no table is written at all. Only the empty middle-panel div and the
            ' closing form tag are emitted.
            If ApplicationDetails_list.TotalRecs > 0 Then
                ' The data attributes name the CSS classes for highlighted, selected and edited
                ' rows. TableCustomInnerHtml is written unescaped straight after the opening table
                ' tag.
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                __w.Write(ApplicationDetails.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' The header takes its option columns from the same ListOptions object that every
                ' row uses: left options before the field headers and right options after them.
                ApplicationDetails_list.RenderListOptions()

                ' Render list options
                ApplicationDetails_list.ListOptions.Render("header", "left")
                ' Every field header follows the same pattern. A hidden field gets no cell. An
                ' empty SortUrl gives a plain caption cell. Otherwise the caption is wrapped in a
                ' div whose mousedown calls ew_Sort with that URL and 1, plus an up or down arrow
                ' when Sort is "ASC" or "DESC", and no arrow for any other value.
                If ApplicationDetails.ApplicationID.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.ApplicationID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.ApplicationID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.ApplicationID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.ApplicationID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.ApplicationID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.ApplicationID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Header cells must keep the same order and the same Visible tests as the body
                ' cells written for each row. Moving or removing one here without its matching
                ' body cell shifts every later column under the wrong heading.
                If ApplicationDetails.Tittle_AR.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.Tittle_AR) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.Tittle_AR.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.Tittle_AR))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.Tittle_AR.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.Tittle_AR.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.Tittle_AR.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If ApplicationDetails.Tittle_EN.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.Tittle_EN) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.Tittle_EN.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.Tittle_EN))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.Tittle_EN.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.Tittle_EN.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.Tittle_EN.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' TabName_AR's header comes after both Tittle columns and before TabName_EN. That
                ' order matches the body cells further down.
                If ApplicationDetails.TabName_AR.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.TabName_AR) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.TabName_AR.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.TabName_AR))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.TabName_AR.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.TabName_AR.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.TabName_AR.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If ApplicationDetails.TabName_EN.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.TabName_EN) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.TabName_EN.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.TabName_EN))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.TabName_EN.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.TabName_EN.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.TabName_EN.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' The two PhotoCaption headers follow the TabName pair. Each is written only while
                ' its field's Visible flag is set, the same test its body cell uses.
                If ApplicationDetails.PhotoCaption_AR.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.PhotoCaption_AR) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.PhotoCaption_AR.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.PhotoCaption_AR))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.PhotoCaption_AR.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.PhotoCaption_AR.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.PhotoCaption_AR.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If ApplicationDetails.PhotoCaption_EN.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.PhotoCaption_EN) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.PhotoCaption_EN.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.PhotoCaption_EN))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.PhotoCaption_EN.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.PhotoCaption_EN.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.PhotoCaption_EN.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' The field named Sort has its own Sort property holding the sort direction, so
                ' Sort.Sort is that column's "ASC" or "DESC" state.
                If ApplicationDetails.Sort.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.Sort) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.Sort.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.Sort))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.Sort.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.Sort.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.Sort.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Show is the last field column. It matches the checkbox cell that ends each body
                ' row.
                If ApplicationDetails.Show.Visible Then
                    If ApplicationDetails.SortUrl(ApplicationDetails.Show) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(ApplicationDetails.Show.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(ApplicationDetails.SortUrl(ApplicationDetails.Show))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(ApplicationDetails.Show.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If ApplicationDetails.Show.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf ApplicationDetails.Show.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If

                ' Render list options
                ApplicationDetails_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' StopRec is the number of the last record to show. Exporting all records runs
                ' through TotalRecs. Otherwise the page ends at StartRec + DisplayRecs - 1, capped
                ' at TotalRecs. For example, with StartRec 21 and DisplayRecs 20, StopRec is 40
                ' when TotalRecs is 45, and 35 when TotalRecs is 35.
                If ApplicationDetails.ExportAll AndAlso ew_NotEmpty(ApplicationDetails.Export) Then
                    ApplicationDetails_list.StopRec = ApplicationDetails_list.TotalRecs
                Else
                    If ApplicationDetails_list.TotalRecs > ApplicationDetails_list.StartRec + ApplicationDetails_list.DisplayRecs - 1 Then
                        ApplicationDetails_list.StopRec = ApplicationDetails_list.StartRec + ApplicationDetails_list.DisplayRecs - 1
                    Else
                        ApplicationDetails_list.StopRec = ApplicationDetails_list.TotalRecs
                    End If
                End If
                ' Rows before StartRec are skipped by reading and discarding them, and each
                ' successful read adds one to RecCnt. With StartRec 21, up to 20 rows are
                ' consumed, and RecCnt rises by 20 if every read succeeds.
                If ApplicationDetails_list.Recordset IsNot Nothing AndAlso ApplicationDetails_list.Recordset.HasRows Then

                    ' Skip records before the start record
                    For i As Integer = 1 To ApplicationDetails_list.StartRec - 1
                        If ApplicationDetails_list.Recordset.Read() Then
                            ApplicationDetails_list.RecCnt = ApplicationDetails_list.RecCnt + 1
                        End If
                    Next
                ElseIf Not ApplicationDetails.AllowAddDeleteRow AndAlso ApplicationDetails_list.StopRec = 0 Then
                    ApplicationDetails_list.StopRec = ApplicationDetails.GridAddRowCount
                End If

                ' Initialize aggregate
                ApplicationDetails.RowType = EW_ROWTYPE_AGGREGATEINIT
                ApplicationDetails.ResetAttrs()
                ApplicationDetails_list.RenderRow()
                ApplicationDetails_list.RowCnt = 0
                ' bEOF records that a read has failed. After that, Read is not called again, but
                ' RecCnt still advances on each pass, so the loop still stops at StopRec. In
                ' gridadd mode, no read is made at all.
                Dim bEOF As Boolean = False
                While ApplicationDetails_list.RecCnt < ApplicationDetails_list.StopRec
                    If ApplicationDetails.CurrentAction <> "gridadd" AndAlso Not bEOF Then bEOF = Not ApplicationDetails_list.Recordset.Read()
                    ApplicationDetails_list.RecCnt = ApplicationDetails_list.RecCnt + 1
                    ' Only records numbered StartRec or higher are written. RowCnt numbers them
                    ' from 1 within the page, so records 21 to 40 become rows 1 to 20.
                    If ApplicationDetails_list.RecCnt >= ApplicationDetails_list.StartRec Then
                        ApplicationDetails_list.RowCnt = ApplicationDetails_list.RowCnt + 1
                        ' KeyCount is reset on every written row from RowIndex, converted with
                        ' ew_ConvertToInt.
                        ApplicationDetails_list.KeyCount = ew_ConvertToInt(ApplicationDetails_list.RowIndex)

                        ' Init row class and style
                        ApplicationDetails.ResetAttrs()
                        ApplicationDetails.CssClass = ""
                        If ApplicationDetails.CurrentAction = "gridadd" Then
                        Else
                            ' Values come from the row reached by the Read at the top of this
                            ' pass. In gridadd mode nothing is loaded here.
                            ApplicationDetails_list.LoadRowValues(ApplicationDetails_list.Recordset) ' Load row values
                        End If
                        ApplicationDetails.RowType = EW_ROWTYPE_VIEW ' Render view

                        ' Set up row attributes
                        ew_SetAttr(ApplicationDetails.RowAttrs, New String(,) { _
                            {"onmouseover", "ew_MouseOver(event, this);"}, _
                            {"onmouseout", "ew_MouseOut(event, this);"}, _
                            {"onclick", "ew_Click(event, this);"}})

                        ' Render row
                        ApplicationDetails_list.RenderRow()
                        ApplicationDetails_list.RenderListOptions()
                        __w.Write(vbCrLf & vbTab & "<tr")
                        __w.Write(ApplicationDetails.RowAttributes)
                        __w.Write(">" & vbCrLf)

                        ' Render list options
                        ApplicationDetails_list.ListOptions.Render("body", "left")
                        If ApplicationDetails.ApplicationID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.ApplicationID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.ApplicationID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.ApplicationID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<a name=""")
                            ' Each ApplicationID cell ends with an anchor named PageObjName
                            ' followed by "_row_" and RowCnt, so the third row on a page ends in
                            ' "_row_3". These anchors exist only while ApplicationID is visible.
                            __w.Write(ApplicationDetails_list.PageObjName & "_row_" & CStr(ApplicationDetails_list.RowCnt))
                            __w.Write(""" id=""")
                            __w.Write(ApplicationDetails_list.PageObjName & "_row_" & CStr(ApplicationDetails_list.RowCnt))
                            __w.Write("""></a></td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.Tittle_AR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.Tittle_AR.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.Tittle_AR.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.Tittle_AR.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.Tittle_EN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.Tittle_EN.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.Tittle_EN.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.Tittle_EN.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.TabName_AR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.TabName_AR.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.TabName_AR.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.TabName_AR.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.TabName_EN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.TabName_EN.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.TabName_EN.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.TabName_EN.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.PhotoCaption_AR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.PhotoCaption_AR.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.PhotoCaption_AR.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.PhotoCaption_AR.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.PhotoCaption_EN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.PhotoCaption_EN.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.PhotoCaption_EN.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.PhotoCaption_EN.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.Sort.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.Sort.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(ApplicationDetails.Sort.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationDetails.Sort.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationDetails.Show.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationDetails.Show.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            ' The box is checked only when CurrentValue converts to the exact
                            ' string "1". An integer 1 gives "1" and is checked; a Boolean True
                            ' gives "True" and is not. The box is disabled and resets the form if
                            ' clicked, so it only displays the value.
                            If Convert.ToString(ApplicationDetails.Show.CurrentValue) = "1" Then
                                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                                __w.Write(ApplicationDetails.Show.ListViewValue)
                                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                            Else
                                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                                __w.Write(ApplicationDetails.Show.ListViewValue)
                                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If

                        ' Render list options
                        ApplicationDetails_list.ListOptions.Render("body", "right")
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                    End If
                End While
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The recordset is closed and disposed once the rows are written. Nothing below reads
            ' it: the lower pager uses only the pager object and TotalRecs.
            If ApplicationDetails_list.Recordset IsNot Nothing Then
                ApplicationDetails_list.Recordset.Close()
                ApplicationDetails_list.Recordset.Dispose()
            End If
            ' The lower panel repeats the upper one (pager, page-size selector, add link), but
            ' only when there are records and on the interactive page.
            If ApplicationDetails_list.TotalRecs > 0 Then
                If ew_Empty(ApplicationDetails.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    If ApplicationDetails.CurrentAction <> "gridadd" AndAlso ApplicationDetails.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' The upper panel runs under the same Export and action tests, so the
                        ' pager it created is normally reused here. Both are built from the same
                        ' StartRec, DisplayRecs and TotalRecs.
                        If ApplicationDetails_list.Pager Is Nothing Then ApplicationDetails_list.Pager = New cPrevNextPager(ApplicationDetails_list.StartRec, ApplicationDetails_list.DisplayRecs, ApplicationDetails_list.TotalRecs)
                        If ApplicationDetails_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            If ApplicationDetails_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(ApplicationDetails_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(ApplicationDetails_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            If ApplicationDetails_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(ApplicationDetails_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(ApplicationDetails_list.Pager.PrevButton.Start)
                                __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                            __w.Write("pageno")
                            __w.Write(""" id=""")
                            __w.Write("pageno")
                            __w.Write(""" value=""")
                            __w.Write(ApplicationDetails_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            If ApplicationDetails_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(ApplicationDetails_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(ApplicationDetails_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            If ApplicationDetails_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(ApplicationDetails_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(ApplicationDetails_list.Pager.LastButton.Start)
                                __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerLast"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerLast"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(ApplicationDetails_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(ApplicationDetails_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(ApplicationDetails_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(ApplicationDetails_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            ' Same message rules as in the upper panel. This branch is reached
                            ' only if the pager reports zero records even though TotalRecs is
                            ' above zero.
                            If Security.CanList Then
                                If ApplicationDetails_list.SearchWhere = "0=101" Then
                                    __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                    __w.Write(Language.Phrase("EnterSearchCriteria"))
                                    __w.Write("</span>" & vbCrLf & vbTab)
                                Else
                                    __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                    __w.Write(Language.Phrase("NoRecord"))
                                    __w.Write("</span>" & vbCrLf & vbTab)
                                End If
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoPermission"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        End If
                        __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        ' This test is always true here, since the whole lower panel is inside the
                        ' TotalRecs > 0 test.
                        If ApplicationDetails_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""ApplicationDetails"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            If ApplicationDetails_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If ApplicationDetails_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If ApplicationDetails_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                    If Security.CanAdd Then
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(ApplicationDetails_list.AddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("AddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' Closes the outer one-cell table opened before the upper panel.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            ' The page footer follows the grid on every kind of output, whether or not it is an
            ' export.
            ApplicationDetails_list.ShowPageFooter()
            ' The startup script, like the opening script, is written only for the interactive
            ' page.
            If ew_Empty(ApplicationDetails.Export) Then
                __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & _
                    "<!--" & vbCrLf & _
                    "// Write your table-specific startup script here" & vbCrLf & _
                    "// document.write(""page loaded"");" & vbCrLf & _
                    "//-->" & vbCrLf & _
                    "</script>" & vbCrLf)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As ApplicationDetailslist)
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            ' InitializeCulture is called while the tree is being built, before the content
            ' template is registered.
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Adds a single line-break literal as the page's own child. The visible markup comes
            ' from the master page and the content template.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant, so every instance reports the same type hash code.
            Return 1087222435
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
