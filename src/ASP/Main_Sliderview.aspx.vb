Option Strict Off
Option Explicit On

Namespace ASP
    ''' <summary>
    ''' Page class served for the path set in the constructor. It inherits Global.Main_Sliderview,
    ''' whose members Main_Slider, Main_Slider_view, Language and Security supply everything
    ''' RenderContent writes. The first constructor fills the shared resource and dependency fields.
    ''' FrameworkInitialize then sets the master page and the content template on each instance. At
    ''' render time, RenderContent writes one view of a Main_Slider record as an HTML table.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class Main_Sliderview
        Inherits Global.Main_Sliderview

        ''' <summary>
        ''' Becomes True once the first constructor has filled stringResource and fileDependencies.
        ''' Because it is Shared, every later instance skips that block and reuses the same two
        ''' objects.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Page string resource, read once and shared by all instances. FrameworkInitialize points
        ''' each page at it, and the WriteUTF8ResourceString calls in RenderContent copy byte ranges
        ''' out of it.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six dependency paths. It is built once in the constructor and
        ''' attached to every instance in FrameworkInitialize.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, outside the one-time block, because it is per-instance state.
            ' The same path is the first entry of the dependency list below.
            Me.AppRelativeVirtualPath = "~/admin/Main_Sliderview.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' An upper bound of 5 gives six slots, indices 0 to 5, and all six are filled.
                ' Adding a dependency means raising the bound, or the extra assignment throws
                ' IndexOutOfRangeException.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/Main_Sliderview.aspx"
                dependencies(1) = "~/admin/ewmenu.ascx"
                dependencies(2) = "~/admin/ewmenu.ascx.vb"
                dependencies(3) = "~/admin/masterpage.master"
                dependencies(4) = "~/admin/masterpage.master.vb"
                dependencies(5) = "~/admin/Main_Sliderview.aspx.vb"
                ' Registers the page markup, the menu control, the master page and the code files
                ' behind each. The page build is then tied to all of them, not only to this page's
                ' markup.
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 allows about 347 days per request
            ' (30000000 / 86400 ≈ 347.2). It is assigned again on every construction, not only on
            ' the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlContent(ctrl As System.Web.UI.Control)
            ' The content container gets RenderContent as its render delegate instead of child
            ' controls. The whole body is therefore written straight to the output when the
            ' container renders, and nothing in it takes part in postback or control state.
            ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the body in a fixed order: optional script blocks, the title, the link bar, the
        ''' page header and message, one table row per visible field, the footer and an optional
        ''' closing script. It only reads state. Captions, attributes and view values must already
        ''' be set on Main_Slider when rendering starts, because they are written exactly as they
        ''' stand.
        ''' </summary>
        Private Sub RenderContent(writer As System.Web.UI.HtmlTextWriter, parameterContainer As System.Web.UI.Control)
            writer.Write(vbCrLf)
            ' An empty Export value means an ordinary interactive view. Any non-empty value skips
            ' these script blocks, the link bar and the closing script, so only the title, the
            ' table and the footer are written.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(Main_Slider.Export) Then
                ' Copies 544 bytes starting at offset 11629 of the shared string resource. The
                ' second copy starts at 12173, which is 11629 + 544, so the two ranges sit next to
                ' each other in the resource and the literal line is written between them.
                Me.WriteUTF8ResourceString(writer, 11629, 544, True)
                writer.Write(vbCrLf & "Main_Slider_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(writer, 12173, 342, True)
            End If
            ' The title is the "View" phrase, a non-breaking space, the "TblTypeTABLE" phrase and
            ' the table caption, written with no separator between the last two.
            writer.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
            writer.Write(Language.Phrase("View"))
            writer.Write("&nbsp;")
            writer.Write(Language.Phrase("TblTypeTABLE"))
            writer.Write(Main_Slider.TableCaption)
            writer.Write(vbCrLf & "&nbsp;&nbsp;")
            ' Called with "body" in the middle of the title paragraph, but without the writer. Its
            ' output does not pass through this method's writes.
            Main_Slider_view.ExportOptions.Render("body")
            writer.Write(vbCrLf & "</p>" & vbCrLf)
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(Main_Slider.Export) Then
                ' The link bar always starts with the back-to-list link. The add, edit and delete
                ' links follow, each only when the matching Security permission is True, and each
                ' is followed by a non-breaking space.
                writer.Write(vbCrLf & "<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
                writer.Write(Main_Slider_view.ListUrl)
                writer.Write(""">")
                writer.Write(Language.Phrase("BackToList"))
                writer.Write("</a>&nbsp;" & vbCrLf)
                If Security.CanAdd Then
                    writer.Write(vbCrLf & "<a href=""")
                    writer.Write(Main_Slider_view.AddUrl)
                    writer.Write(""">")
                    writer.Write(Language.Phrase("ViewPageAddLink"))
                    writer.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanEdit Then
                    writer.Write(vbCrLf & "<a href=""")
                    writer.Write(Main_Slider_view.EditUrl)
                    writer.Write(""">")
                    writer.Write(Language.Phrase("ViewPageEditLink"))
                    writer.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanDelete Then
                    writer.Write(vbCrLf & "<a href=""")
                    writer.Write(Main_Slider_view.DeleteUrl)
                    writer.Write(""">")
                    writer.Write(Language.Phrase("ViewPageDeleteLink"))
                    writer.Write("</a>&nbsp;" & vbCrLf)
                End If
            End If
            writer.Write(vbCrLf & "</p>" & vbCrLf)
            ' Header and message are emitted after the link bar and before the grid, so they
            ' appear above the record.
            Main_Slider_view.ShowPageHeader()
            Main_Slider_view.ShowMessage()
            ' Opens the nested layout: an outer ewGrid table, its single cell, the middle panel
            ' div, and the inner ewTable that receives one row per visible field. All four are
            ' closed together after the last field row.
            writer.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
            ' Every field row follows one pattern. The row id is "r_" plus the field name, the
            ' same Main_Slider.RowAttributes goes on every row, and the caption goes in an
            ' ewTableHeader cell. The value cell takes the field's CellAttributes, and its div
            ' takes ViewAttributes. A field whose Visible is False writes no row at all.
            If Main_Slider.TitleAR.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_TitleAR""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.TitleAR.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.TitleAR.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.TitleAR.ViewAttributes)
                writer.Write(">" & vbCrLf)
                ' A non-empty LinkAttributes wraps the view value in an anchor carrying those
                ' attributes. Otherwise the bare value is written. Only TitleAR, TitleEN and Photo
                ' make this choice.
                If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(Main_Slider.TitleAR.LinkAttributes) Then
                    writer.Write(vbCrLf & "<a")
                    writer.Write(Main_Slider.TitleAR.LinkAttributes)
                    writer.Write(">")
                    writer.Write(Main_Slider.TitleAR.ViewValue)
                    writer.Write("</a>" & vbCrLf)
                Else
                    writer.Write(Main_Slider.TitleAR.ViewValue)
                    writer.Write(vbCrLf)
                End If
                writer.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.TitleEN.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_TitleEN""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.TitleEN.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.TitleEN.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.TitleEN.ViewAttributes)
                writer.Write(">" & vbCrLf)
                ' Same anchor-or-plain choice as TitleAR, driven by TitleEN's own LinkAttributes.
                If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(Main_Slider.TitleEN.LinkAttributes) Then
                    writer.Write(vbCrLf & "<a")
                    writer.Write(Main_Slider.TitleEN.LinkAttributes)
                    writer.Write(">")
                    writer.Write(Main_Slider.TitleEN.ViewValue)
                    writer.Write("</a>" & vbCrLf)
                Else
                    writer.Write(Main_Slider.TitleEN.ViewValue)
                    writer.Write(vbCrLf)
                End If
                writer.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Plain row: the view value goes straight inside the div with no anchor and no line
            ' break. The Caption, Sort, EndDate, user and date rows below use the same form.
            If Main_Slider.LinkAR.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_LinkAR""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.LinkAR.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.LinkAR.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.LinkAR.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.LinkAR.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.LinkEN.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_LinkEN""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.LinkEN.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.LinkEN.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.LinkEN.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.LinkEN.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' The Photo row has no div around the value. Both branches also check Upload.DbValue.
            ' When that is DBNull, nothing is written into the cell, so the row still shows its
            ' caption next to an empty value.
            If Main_Slider.Photo.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_Photo""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.Photo.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.Photo.CellAttributes)
                writer.Write(">" & vbCrLf)
                If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(Main_Slider.Photo.LinkAttributes) Then
                    If Not IsDBNull(Main_Slider.Photo.Upload.DbValue) Then
                        writer.Write(vbCrLf & "<a")
                        writer.Write(Main_Slider.Photo.LinkAttributes)
                        writer.Write(">")
                        writer.Write(Main_Slider.Photo.ViewValue)
                        writer.Write("</a>" & vbCrLf)
                    End If
                Else
                    If Not IsDBNull(Main_Slider.Photo.Upload.DbValue) Then
                        writer.Write(Main_Slider.Photo.ViewValue)
                        writer.Write(vbCrLf)
                    End If
                End If
                writer.Write(vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.CaptionAR.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_CaptionAR""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.CaptionAR.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.CaptionAR.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.CaptionAR.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.CaptionAR.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.CaptionEN.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_CaptionEN""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.CaptionEN.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.CaptionEN.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.CaptionEN.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.CaptionEN.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.EndDate.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_EndDate""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.EndDate.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.EndDate.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.EndDate.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.EndDate.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.SortAR.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_SortAR""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.SortAR.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.SortAR.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.SortAR.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.SortAR.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.SortEN.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_SortEN""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.SortEN.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.SortEN.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.SortEN.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.SortEN.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' The flag is shown as a disabled checkbox whose value attribute is ViewValue. It is
            ' checked only when CurrentValue converts to exactly the string "1". For example, 1 or
            ' "1" gives a checked box. Nothing converts to an empty string and Boolean True
            ' converts to "True", so both leave it unchecked.
            If Main_Slider.ShowEN.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_ShowEN""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.ShowEN.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.ShowEN.CellAttributes)
                writer.Write(">" & vbCrLf)
                If Convert.ToString(Main_Slider.ShowEN.CurrentValue) = "1" Then
                    writer.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    writer.Write(Main_Slider.ShowEN.ViewValue)
                    ' Both branches add disabled and an onclick that resets the form, so the box
                    ' reflects the stored value and cannot be toggled.
                    writer.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                Else
                    writer.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    writer.Write(Main_Slider.ShowEN.ViewValue)
                    writer.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                End If
                writer.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Same "1" test and disabled checkbox as ShowEN, applied to ShowAR's own CurrentValue.
            If Main_Slider.ShowAR.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_ShowAR""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.ShowAR.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.ShowAR.CellAttributes)
                writer.Write(">" & vbCrLf)
                If Convert.ToString(Main_Slider.ShowAR.CurrentValue) = "1" Then
                    writer.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    writer.Write(Main_Slider.ShowAR.ViewValue)
                    writer.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                Else
                    writer.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    writer.Write(Main_Slider.ShowAR.ViewValue)
                    writer.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                End If
                writer.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' The UserID_Add, Date_Add, UserID_Edit and Date_Edit rows use the plain pattern.
            ' Whatever formatting their values carry comes from ViewValue, not from this method.
            If Main_Slider.UserID_Add.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Add""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.UserID_Add.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.UserID_Add.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.UserID_Add.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.UserID_Add.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.Date_Add.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_Date_Add""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.Date_Add.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.Date_Add.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.Date_Add.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.Date_Add.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.UserID_Edit.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Edit""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.UserID_Edit.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.UserID_Edit.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.UserID_Edit.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.UserID_Edit.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Main_Slider.Date_Edit.Visible Then
                writer.Write(vbCrLf & vbTab & "<tr id=""r_Date_Edit""")
                writer.Write(Main_Slider.RowAttributes)
                writer.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                writer.Write(Main_Slider.Date_Edit.FldCaption)
                writer.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                writer.Write(Main_Slider.Date_Edit.CellAttributes)
                writer.Write(">" & vbCrLf & "<div")
                writer.Write(Main_Slider.Date_Edit.ViewAttributes)
                writer.Write(">")
                writer.Write(Main_Slider.Date_Edit.ViewValue)
                writer.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Closes the inner table, the middle panel div and the outer grid cell and table, then
            ' adds an empty paragraph before the footer.
            writer.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
            ' The footer is written after the grid and before the closing script, and it is
            ' written whatever the Export value is.
            Main_Slider_view.ShowPageFooter()
            ' Only an interactive view gets this script block. Its body holds only JavaScript
            ' comment lines, so it adds markup but runs nothing.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(Main_Slider.Export) Then writer.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ctrl As Main_Sliderview)
            ' Code page 65001 is UTF-8, which matches the WriteUTF8ResourceString calls that copy
            ' UTF-8 bytes into the response.
            ctrl.CodePage = 65001
            ' The relative name resolves against the page folder ~/admin/. That gives the same
            ' master page already registered as a dependency in the constructor.
            ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registers the "Content" template, built by BuildControlContent. This is the only
            ' route by which RenderContent reaches the output.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The page's own parsed child is just a line break. All visible content comes from the
            ' master page and the Content template.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first. The resource pointer is then set before the control
            ' tree is built, and dependencies are added last.
            MyBase.FrameworkInitialize()
            ' Must be set before any render, because WriteUTF8ResourceString reads its offsets
            ' relative to this resource. The 0 passed here is the base offset those reads start
            ' from.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value for this page type. It has no inputs and never changes between
            ' calls or instances.
            Return 1258655844
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            ' Passes the request unchanged to the base class, which runs the full page lifecycle,
            ' including FrameworkInitialize and, at render time, RenderContent.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
