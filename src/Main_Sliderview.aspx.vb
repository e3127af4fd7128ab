Imports System.Data.SqlClient
Imports System.Collections.Specialized

''' <summary>
''' Page shell for viewing one slider record. Page_Load builds the inner page object, registers it
''' as CurrentPage, runs its security checks and then Page_Main; Page_Unload disposes it.
''' </summary>
Public Class Main_Sliderview
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public Main_Slider_view As cMain_Slider_view

#Region "Page class"

    ''' <summary>
    ''' Loads the one Main_Slider row selected by the SliderID query value and turns its fields into
    ''' view values. The table object is stored on the parent page and reached through the
    ''' Main_Slider property.
    ''' </summary>
    Public Class cMain_Slider_view
        Inherits AspNetMakerPage
        Implements IDisposable

        ' Page URLs
        Public AddUrl As String = ""
        ''' <summary>
        ''' EditUrl, DeleteUrl and ListUrl stay empty until RenderRow copies them from the table
        ''' object.
        ''' </summary>
        Public EditUrl As String = ""
        Public DeleteUrl As String = ""
        Public ListUrl As String = ""

        ' Export URLs
        Public ExportPrintUrl As String = ""

        ' Message
        Public Property Message() As String
            Get
                ' Returns whatever is queued in session, so a message set on an earlier request is
                ' still returned here until ShowMessage clears it.
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ' The setter appends through ew_AddMessage instead of replacing, so two
                ' assignments in one request are both kept.
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Message") = sMessage
            End Set
        End Property

        ' Failure Message
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMessage
            End Set
        End Property

        ' Success Message
        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMessage
            End Set
        End Property

        ' Show Message
        Public Sub ShowMessage()

            ' Message
            Dim sMessage As String = Message
            ' Message_Showing gets the text ByRef and may change it. If the result is empty,
            ' nothing is written and the session entry is left as it was.
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" + sMessage + "</p>")
                ' The session entry is cleared only after the text is written, so a message that
                ' is never shown waits for the next page that calls ShowMessage.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If

            ' Success Message
            Dim sSuccessMessage As String = SuccessMessage
            ' The same show-then-clear pattern applies to the success message, under the "success"
            ' type.
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" + sSuccessMessage + "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If

            ' Failure Message
            Dim sErrorMessage As String = FailureMessage
            ' The failure message is handled last, under the "failure" type, so it is written
            ' after any plain or success message.
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" + sErrorMessage + "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            ' Page_DataRendering may replace the header ByRef; an empty result writes nothing.
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" + sHeader + "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" + sFooter + "</p>")
            End If
        End Sub

        ' Table object (Main_Slider)
        Public Property Main_Slider() As cMain_Slider
            Get
                ' Reads and writes the parent page's field, so this page object and the parent
                ' page share one table object.
                Return ParentPage.Main_Slider
            End Get
            Set(ByVal v As cMain_Slider)
                ParentPage.Main_Slider = v
            End Set
        End Property

        '
        ' Class initialize
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' Must be set before the Main_Slider property is read below, since that property goes
            ' through ParentPage.
            m_ParentPage = APage
            m_Page = Me

            ' Page ID (for backward compatibility only)
            m_PageID = "view"

            ' Page object name
            m_PageObjName = "Main_Slider_view"

            ' Page object type name
            m_PageObjTypeName = "cMain_Slider_view"

            ' Initialize other table object
            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If
            ' An existing table object on the parent page is reused; a new one is created only
            ' when there is none.
            If Main_Slider Is Nothing Then
                Main_Slider = New cMain_Slider(Me)
            End If

            ' Table object (Main_Slider)
            m_TableName = "Main_Slider"
            m_Table = Main_Slider

            ' Initialize table object
            CurrentTable = Main_Slider

            ' Initialize URLs: the export link refers to the same record
            Dim sKeyUrl As String = ""
            ' The key read here feeds the print link; Page_Main sets RecKey again from the field's
            ' query string value.
            If ew_NotEmpty(ew_Get("SliderID")) Then
                RecKey("SliderID") = ew_Get("SliderID")
                ' For example, SliderID=5 gives sKeyUrl "&SliderID=5" and an ExportPrintUrl of the
                ' current page plus "?export=print&SliderID=5".
                sKeyUrl = sKeyUrl & "&SliderID=" & ew_UrlEncode(RecKey("SliderID"))
            End If
            ExportPrintUrl = ew_CurrentPage() + "?export=print" + sKeyUrl
            ' A connection is created only when none exists yet; Page_Terminate disposes it.
            If Conn Is Nothing Then
                Conn = New cConnection
            End If

            ' Export Options
            ExportOptions = New cListOptions
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            ' The security object is rebuilt on every request, and the checks below run before any
            ' row is read.
            Security = New cAdvancedSecurity(Me)

            ' Security
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                ' Response.Redirect with a single argument ends the response, so a user sent to
                ' the login page never reaches the steps below.
                Page_Terminate("login.aspx")
            End If

            ' Table Permission
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            ' A logged-in user without view permission is sent to the list page rather than to the
            ' login page.
            If Not Security.CanView Then
                Security.SaveLastUrl()
                Page_Terminate("Main_Sliderlist.aspx") ' Return to list
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only when a login exists, but the loading and loaded events
            ' fire either way.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Setup export options
            If ew_Get("export") <> "" Then
                ' An export value in the query string takes precedence over a posted exporttype.
                Main_Slider.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                Main_Slider.Export = ew_Post("exporttype")
            End If
            ' Kept in the global gsExport so the header can see the export mode.
            gsExport = Main_Slider.Export ' Get export parameter, used in header
            ' This needs ExportPrintUrl from the constructor and Export as set above, because it
            ' builds the print link and hides the options in export mode.
            SetupExportOptions()

            ' Call Page Loading event
            ParentPage.Page_Loading()

            ' Call Page Load event
            Page_Load()
        End Sub

        '
        ' Class terminate
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs the full termination with an empty URL: the unload events fire and the
            ' connection and table object are disposed, but no redirect happens.
            Page_Terminate("")
        End Sub

        '
        ' Page Terminate
        '
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event
            ParentPage.Page_Unloaded()

            ' Page_Redirecting event
            Page_Redirecting(url)
            ' The connection is disposed before the table object is cleaned up.
            Conn.Dispose()

            ' Clean up
            Main_Slider.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                ' Clearing drops any buffered output, which Page_Load turned on, so the redirect
                ' is sent without partial page content.
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        '
        ' -- CurrentPage entry point
        '
        Public Sub Page_Main()
            ' Stays empty unless the row cannot be loaded, in which case it holds the list page.
            Dim sReturnUrl As String = ""

            ' Get key: without one no row matches, and the user returns to the list
            If ew_Get("SliderID") <> "" Then
                Main_Slider.SliderID.QueryStringValue = ew_Get("SliderID")
                RecKey("SliderID") = Main_Slider.SliderID.QueryStringValue
            End If
            Main_Slider.CurrentAction = "I" ' Display form
            ' LoadRow returns False both when no row matches and when reading throws. NoRecord is
            ' added only if no other message is queued, so an earlier message is not buried.
            If Not LoadRow() Then
                If ew_Empty(SuccessMessage) AndAlso ew_Empty(FailureMessage) Then
                    FailureMessage = Language.Phrase("NoRecord") ' No record found
                End If
                sReturnUrl = "Main_Sliderlist.aspx" ' No matching record, return to list
            End If
            ' Termination redirects here, so the rendering below runs only for a row that loaded.
            If sReturnUrl <> "" Then
                Page_Terminate(sReturnUrl)
            End If

            ' Render row
            Main_Slider.RowType = EW_ROWTYPE_VIEW
            ' Attributes are reset before RenderRow sets link attributes such as the photo's
            ' target.
            Main_Slider.ResetAttrs()
            RenderRow()
        End Sub
        ''' <summary>
        ''' Key values by field name, filled from the SliderID query value in the constructor and
        ''' again in Page_Main.
        ''' </summary>
        Public RecKey As New Hashtable

        '
        ' Load row based on key values
        '
        Public Function LoadRow() As Boolean
            ' Row_Selecting gets the key filter ByRef and may change it before the SQL is built
            ' from CurrentFilter.
            Dim sFilter As String = Main_Slider.KeyFilter

            ' Call Row Selecting event
            Main_Slider.Row_Selecting(sFilter)

            ' Load SQL based on filter
            Main_Slider.CurrentFilter = sFilter
            Dim sSql As String = Main_Slider.SQL
            ' Any exception counts as "no record", and Finally closes the temporary reader on
            ' every path, including the early Return False.
            Try
                Dim dr As SqlDataReader = Conn.GetTempDataReader(sSql)
                If Not dr.Read() Then
                    Return False
                End If
                LoadRowValues(dr)
                Return True
            Catch
                Return False
            Finally
                Conn.CloseTempDataReader()
            End Try
        End Function

        '
        ' Load row values from recordset
        '
        Public Sub LoadRowValues(ByRef dr As SqlDataReader)
            ' A Nothing reader leaves every field as it was.
            If dr Is Nothing Then
                Exit Sub
            End If

            ' Call Row Selected event
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' Row_Selected sees the row dictionary before any field is copied from it, so changes
            ' it makes to the values reach the fields.
            Main_Slider.Row_Selected(row)
            Main_Slider.SliderID.DbValue = row("SliderID")
            Main_Slider.TitleAR.DbValue = row("TitleAR")
            Main_Slider.TitleEN.DbValue = row("TitleEN")
            Main_Slider.LinkAR.DbValue = row("LinkAR")
            Main_Slider.LinkEN.DbValue = row("LinkEN")
            ' The stored photo file name goes to the upload sub-object; RenderRow builds both the
            ' view value and the link from it.
            Main_Slider.Photo.Upload.DbValue = row("Photo")
            Main_Slider.CaptionAR.DbValue = row("CaptionAR")
            Main_Slider.CaptionEN.DbValue = row("CaptionEN")
            Main_Slider.EndDate.DbValue = row("EndDate")
            Main_Slider.SortAR.DbValue = row("SortAR")
            Main_Slider.SortEN.DbValue = row("SortEN")
            ' ShowEN and ShowAR are held as the string "1" or "0", the values the page compares with
            Main_Slider.ShowEN.DbValue = IIf(ew_ConvertToBool(row("ShowEN")), "1", "0")
            ' A stored true becomes "1" and anything ew_ConvertToBool reads as false becomes "0".
            Main_Slider.ShowAR.DbValue = IIf(ew_ConvertToBool(row("ShowAR")), "1", "0")
            Main_Slider.UserID_Add.DbValue = row("UserID_Add")
            Main_Slider.Date_Add.DbValue = row("Date_Add")
            Main_Slider.UserID_Edit.DbValue = row("UserID_Edit")
            Main_Slider.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        ' Full name of a user, or the user ID when no user has it
        Function UserFullName(ByVal UserID As Object) As Object
            ' An empty ID gives DBNull without running a query.
            If ew_Empty(UserID) Then Return DBNull.Value
            Dim Params As New OrderedDictionary
            Params("UserID") = UserID
            ' The ID is passed as the @UserID parameter rather than joined into the SQL text.
            Dim sName As Object = Conn.ExecuteScalar("SELECT [FullName] FROM [dbo].[Users] WHERE [UserID] = @UserID", Params)
            ' When the lookup gives Nothing, the raw UserID is returned, so an unknown user still
            ' shows its ID.
            Return IIf(sName Is Nothing, UserID, sName)
        End Function

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()

            ' Initialize URLs
            AddUrl = Main_Slider.AddUrl
            ' These URLs come from the table object, which may build them from the current key.
            EditUrl = Main_Slider.EditUrl
            DeleteUrl = Main_Slider.DeleteUrl
            ListUrl = Main_Slider.ListUrl

            ' Call Row Rendering event
            Main_Slider.Row_Rendering()

            '-------------
            '  View Row
            '-------------

            If Main_Slider.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' TitleAR, TitleEN, LinkAR, LinkEN, CaptionAR, CaptionEN, SortAR, SortEN
                For Each fld As cField In New cField() {Main_Slider.TitleAR, Main_Slider.TitleEN, Main_Slider.LinkAR, Main_Slider.LinkEN, Main_Slider.CaptionAR, Main_Slider.CaptionEN, Main_Slider.SortAR, Main_Slider.SortEN}
                    ' These eight fields are shown exactly as stored, with no lookup or
                    ' formatting.
                    fld.ViewValue = fld.CurrentValue
                Next

                ' Photo
                If Not IsDBNull(Main_Slider.Photo.Upload.DbValue) Then
                    ' The view value is the bare file name; the link below adds the upload path in
                    ' front of it.
                    Main_Slider.Photo.ViewValue = Main_Slider.Photo.Upload.DbValue
                Else
                    Main_Slider.Photo.ViewValue = ""
                End If

                ' EndDate
                Main_Slider.EndDate.ViewValue = ew_FormatDateTime(Main_Slider.EndDate.CurrentValue, 7)

                ' ShowEN
                If Convert.ToString(Main_Slider.ShowEN.CurrentValue) = "1" Then
                    ' FldTagCaption(1) is used for "1" and FldTagCaption(2) for anything else. For
                    ' example, ShowEN "1" with an empty first caption shows "Y".
                    Main_Slider.ShowEN.ViewValue = IIf(Main_Slider.ShowEN.FldTagCaption(1) <> "", Main_Slider.ShowEN.FldTagCaption(1), "Y")
                Else
                    Main_Slider.ShowEN.ViewValue = IIf(Main_Slider.ShowEN.FldTagCaption(2) <> "", Main_Slider.ShowEN.FldTagCaption(2), "N")
                End If

                ' ShowAR
                If Convert.ToString(Main_Slider.ShowAR.CurrentValue) = "1" Then
                    ' ShowAR follows the same rule: a null or "0" value falls to the second
                    ' caption or "N".
                    Main_Slider.ShowAR.ViewValue = IIf(Main_Slider.ShowAR.FldTagCaption(1) <> "", Main_Slider.ShowAR.FldTagCaption(1), "Y")
                Else
                    Main_Slider.ShowAR.ViewValue = IIf(Main_Slider.ShowAR.FldTagCaption(2) <> "", Main_Slider.ShowAR.FldTagCaption(2), "N")
                End If

                ' UserID_Add, Date_Add, UserID_Edit, Date_Edit
                Main_Slider.UserID_Add.ViewValue = UserFullName(Main_Slider.UserID_Add.CurrentValue)
                ' The add and edit dates use format 11, while EndDate above uses format 7.
                Main_Slider.Date_Add.ViewValue = ew_FormatDateTime(Main_Slider.Date_Add.CurrentValue, 11)
                ' The editing user goes through the same lookup, so an empty ID shows DBNull.
                Main_Slider.UserID_Edit.ViewValue = UserFullName(Main_Slider.UserID_Edit.CurrentValue)
                Main_Slider.Date_Edit.ViewValue = ew_FormatDateTime(Main_Slider.Date_Edit.CurrentValue, 11)

                ' TitleAR and TitleEN link to the slide's link in their language
                Main_Slider.TitleAR.HrefValue = IIf(ew_NotEmpty(Main_Slider.LinkAR.CurrentValue), Main_Slider.LinkAR.CurrentValue, "")
                ' An empty language link leaves the title with an empty href.
                Main_Slider.TitleEN.HrefValue = IIf(ew_NotEmpty(Main_Slider.LinkEN.CurrentValue), Main_Slider.LinkEN.CurrentValue, "")

                ' Photo links to the file under the upload path
                If Not IsDBNull(Main_Slider.Photo.Upload.DbValue) Then
                    ' For example, an upload path prefix followed by "a.jpg" gives the link to
                    ' that file; a null photo gets an empty href instead.
                    Main_Slider.Photo.HrefValue = ew_UploadPathEx(False, Main_Slider.Photo.UploadPath) & Convert.ToString(Main_Slider.Photo.ViewValue) ' Add prefix/suffix
                    Main_Slider.Photo.LinkAttrs("target") = "_blank" ' Add target
                    ' In export mode the link is made a full URL, so the exported page still
                    ' points at the file.
                    If Main_Slider.Export <> "" Then Main_Slider.Photo.HrefValue = ew_ConvertFullUrl(Convert.ToString(Main_Slider.Photo.HrefValue))
                Else
                    Main_Slider.Photo.HrefValue = ""
                End If
            End If

            ' Call Row Rendered event
            If Main_Slider.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                ' Row_Rendered is skipped only for aggregate-init rows; this page always renders a
                ' view row.
                Main_Slider.Row_Rendered()
            End If
        End Sub
        ''' <summary>
        ''' Built in the constructor with span tags and a double-space separator, then filled by
        ''' SetupExportOptions.
        ''' </summary>
        Public ExportOptions As cListOptions ' Export options

        ' Setup export options: the printer-friendly page only
        Sub SetupExportOptions()
            Dim item As cListOption
            ' The print option is the only export option added.
            item = ExportOptions.Add("print")
            ' The link uses ExportPrintUrl, so it carries the same SliderID as the viewed record.
            item.Body = "<a href=""" + ExportPrintUrl + """>" + Language.Phrase("PrinterFriendly") + "</a>"
            item.Visible = True

            ' Hide all options
            If ew_NotEmpty(Main_Slider.Export) Then ExportOptions.HideAllOptions()
        End Sub

        ' Page Load event
        Sub Page_Load()
        End Sub

        ' Page Unload event
        Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        Sub Message_Showing(ByRef msg As String, type As String)
        End Sub

        ' Page Data Rendering event
        Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Sub Page_DataRendered(ByRef footer As String)
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' The order matters: the constructor sets up the shared objects, Page_Init may redirect away,
    ''' and only then are buffering, headers and the main processing run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Main_Slider_view = New cMain_Slider_view(Me)
        CurrentPage = Main_Slider_view

        ' Page Init
        Main_Slider_view.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ' Headers are set after buffering is turned on, before Page_Main writes anything.
        ew_Header(False)
        Main_Slider_view.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The page object is Nothing if Page_Load never finished creating it; otherwise Dispose
        ' runs the termination again without a redirect.
        If Main_Slider_view IsNot Nothing Then
            Main_Slider_view.Dispose()
        End If
    End Sub
End Class
