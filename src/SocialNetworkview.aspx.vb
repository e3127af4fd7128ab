' Shows one SocialNetwork record, picked by the SocialNetworkID query-string value, as a read-only
' page. On load the outer page builds a cSocialNetwork_view and runs Page_Init for login,
' permission and export setup. It then runs Page_Main, which loads the row through LoadRow and
' LoadRowValues and formats it in RenderRow, looking up the full names of the adding and editing
' users in the Users table. Messages are carried between requests in session keys, and ShowMessage
' prints and clears them. Page_Terminate runs the unload events, disposes the connection and table
' objects, and redirects when given a URL; it is reached on redirect paths and again from
' Page_Unload through Dispose.
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' The page holds the shared SocialNetwork and Users table objects through its base class, and the
''' nested page object reads and writes them through its ParentPage properties.
''' </summary>
Public Class SocialNetworkview
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    '
    ' Page class
    '
    Public SocialNetwork_view As cSocialNetwork_view

#Region "Page class"

    ''' <summary>
    ''' Page object created once per request by Page_Load below; its constructor must run before
    ''' Page_Init, because the export URLs and RecKey it builds are read by SetupExportOptions.
    ''' </summary>
    Public Class cSocialNetwork_view
        Inherits AspNetMakerPage
        Implements IDisposable

        Dim RsWrk As ArrayList
        ''' <summary>
        ''' drWrk, sSqlWrk, sWhereWrk and sFilterWrk are scratch state for the user-name lookups in
        ''' RenderRow; each lookup assigns them afresh, so their values only matter inside one
        ''' lookup.
        ''' </summary>
        Dim drWrk As Data.Common.DbDataReader
        Dim sSqlWrk As String
        Dim sWhereWrk As String
        Dim sFilterWrk As String
        Dim arwrk() As String
        Dim alwrk As ArrayList
        Dim odwrk As Collections.Specialized.OrderedDictionary
        Dim armultiwrk() As String

        ' Page URLs
        Public AddUrl As String = ""
        Public EditUrl As String = ""
        Public CopyUrl As String = ""
        Public DeleteUrl As String = ""
        Public ViewUrl As String = ""
        Public ListUrl As String = ""

        ' Export URLs
        Public ExportPrintUrl As String = ""
        Public ExportHtmlUrl As String = ""
        Public ExportExcelUrl As String = ""
        Public ExportWordUrl As String = ""
        Public ExportXmlUrl As String = ""
        Public ExportCsvUrl As String = ""
        Public ExportPdfUrl As String = ""

        ' Inline URLs
        Public InlineAddUrl As String = ""
        Public InlineCopyUrl As String = ""
        Public InlineEditUrl As String = ""
        Public GridAddUrl As String = ""
        Public GridEditUrl As String = ""
        Public MultiDeleteUrl As String = ""
        Public MultiUpdateUrl As String = ""

        ' Message
        Public Property Message() As String
            Get
                ' Returns the raw session value, which may be Nothing when no message has been
                ' queued in this session.
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                ' The setter appends rather than replaces: the new text is merged into the stored
                ' message by ew_AddMessage, so several assignments during one request accumulate
                ' until ShowMessage clears the key.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Message") = sMessage
            End Set
        End Property

        ' Failure Message
        Public Property FailureMessage() As String
            Get
                ' Kept in its own session key, so a failure message survives a redirect
                ' independently of the plain and success messages.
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
                ' Same append-to-session pattern as Message, under the success key.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMessage
            End Set
        End Property

        ' Show Message
        Public Sub ShowMessage()

            ' Message
            Dim sMessage As String = Message
            ' Message_Showing receives the text before the emptiness test, so a handler that
            ' blanks it suppresses the paragraph and also leaves the session key uncleared.
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" + sMessage + "</p>")
                ' Clearing only after writing makes each queued message appear exactly once, on
                ' the first page that calls ShowMessage.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If

            ' Success Message
            Dim sSuccessMessage As String = SuccessMessage
            ' The type argument ("", "success" or "failure") tells the Message_Showing handler
            ' which of the three messages it is handling.
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" + sSuccessMessage + "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If

            ' Failure Message
            Dim sErrorMessage As String = FailureMessage
            ' Page_Main sets FailureMessage before redirecting to the list when no record matches,
            ' so the text is shown on the next page that calls ShowMessage.
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" + sErrorMessage + "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Page URL
        Public ReadOnly Property PageUrl() As String
            Get
                ' Yields the current page followed by "?", plus "t=<TableVar>&" when table tokens
                ' are on, so callers can append a query string directly, as in PageUrl +
                ' "export=print".
                Dim sUrl As String = ew_CurrentPage() + "?"
                If SocialNetwork.UseTokenInUrl Then
                    sUrl += "t=" + SocialNetwork.TableVar + "&"
                End If
                Return sUrl
            End Get
        End Property

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            ' The header is passed through Page_DataRendering first, so the handler can supply or
            ' change it before it is tested for emptiness.
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" + sHeader + "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            ' Page_DataRendered may change the footer text before it is printed.
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" + sFooter + "</p>")
            End If
        End Sub

        ' Validate page request
        Function IsPageRequest() As Boolean
            ' With tokens off, every request counts as valid; with tokens on, a request with
            ' neither a form "t" nor a query-string "t" is rejected.
            If SocialNetwork.UseTokenInUrl Then
                Dim bValidRequest As Boolean = False
                If Not ObjForm Is Nothing Then
                    ' The form value is checked first, but a non-empty query-string "t" overrides
                    ' that result, so the query string wins when both are present.
                    bValidRequest = (SocialNetwork.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    bValidRequest = SocialNetwork.TableVar = ew_Get("t")
                End If
                Return bValidRequest
            Else
                Return True
            End If
        End Function

        ' ASP.NET page object
        Public ReadOnly Property AspNetPage() As SocialNetworkview
            Get
                ' m_ParentPage holds the page passed to the constructor, so this cast gives back
                ' the outer SocialNetworkview page.
                Return CType(m_ParentPage, SocialNetworkview)
            End Get
        End Property

        ' Table object (SocialNetwork)
        Public Property SocialNetwork() As cSocialNetwork
            Get
                ' Reads and writes go straight to the parent page, so the table object is shared
                ' with anything else on that page rather than owned here.
                Return ParentPage.SocialNetwork
            End Get
            Set(ByVal v As cSocialNetwork)
                ParentPage.SocialNetwork = v
            End Set
        End Property

        ' Table object (Users)
        Public Property Users() As cUsers
            Get
                Return ParentPage.Users
            End Get
            Set(ByVal v As cUsers)
                ParentPage.Users = v
            End Set
        End Property

        '
        ' Class initialize
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent must be stored first, because the SocialNetwork and Users properties used
            ' below dereference ParentPage.
            m_ParentPage = APage
            m_Page = Me

            ' Page ID (for backward compatibility only)
            m_PageID = "view"

            ' Page object name
            m_PageObjName = "SocialNetwork_view"

            ' Page object type name
            m_PageObjTypeName = "cSocialNetwork_view"

            ' Initialize other table object
            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If

            ' Table objects are created only when the parent does not already hold one, so an
            ' existing instance is reused.
            If SocialNetwork Is Nothing Then
                SocialNetwork = New cSocialNetwork(Me)
            End If

            If Users Is Nothing Then
                Users = New cUsers(Me)
            End If

            ' Table object (SocialNetwork)
            m_TableName = "SocialNetwork"
            ' m_Table and CurrentTable both point at the SocialNetwork object, which makes it the
            ' table that the base page and shared helpers act on.
            m_Table = SocialNetwork

            ' Initialize table object
            CurrentTable = SocialNetwork

            ' Initialize URLs
            Dim sKeyUrl As String = ""
            If ew_NotEmpty(ew_Get("SocialNetworkID")) Then
                ' RecKey is filled here, before the URLs are built, because the export links and
                ' the email option both need the key; with ID 7 the key suffix becomes
                ' "&SocialNetworkID=7".
                RecKey("SocialNetworkID") = ew_Get("SocialNetworkID")
                sKeyUrl = sKeyUrl & "&SocialNetworkID=" & ew_UrlEncode(RecKey("SocialNetworkID"))
            End If
            ' Each export link is PageUrl plus the export type plus the key suffix, for example
            ' "<page>?export=print&SocialNetworkID=7" when table tokens are off.
            ExportPrintUrl = PageUrl() + "export=print" + sKeyUrl
            ExportHtmlUrl = PageUrl() + "export=html" + sKeyUrl
            ExportExcelUrl = PageUrl() + "export=excel" + sKeyUrl
            ExportWordUrl = PageUrl() + "export=word" + sKeyUrl
            ExportXmlUrl = PageUrl() + "export=xml" + sKeyUrl
            ExportCsvUrl = PageUrl() + "export=csv" + sKeyUrl
            ExportPdfUrl = PageUrl() + "export=pdf" + sKeyUrl

            ' Like the table objects, the connection is created only if none exists yet;
            ' Page_Terminate disposes it at the end.
            If Conn Is Nothing Then
                Conn = New cConnection
            End If

            ' Export Options
            ExportOptions = New cListOptions
            ' Options are rendered as span elements separated by two non-breaking spaces; the
            ' items themselves are added later by SetupExportOptions.
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            ' Security setup comes first in Page_Init, because a failed check redirects before any
            ' export or load work is done.
            Security = New cAdvancedSecurity(Me)

            ' Security
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                ' SaveLastUrl stores the current address before the redirect, so the user can be
                ' returned here after logging in.
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If

            ' Table Permission
            Security.TablePermission_Loading()
            ' The user level is loaded for this table between the permission loading and loaded
            ' events, so handlers can adjust permissions around the load.
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            If Not Security.CanView Then
                Security.SaveLastUrl()
                ' Logged-in users without view rights are sent to the list page, not to the login
                ' page.
                Page_Terminate("SocialNetworklist.aspx") ' Return to list
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for logged-in users, between its own loading and loaded
            ' events.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Setup export options
            If ew_Get("export") <> "" Then
                ' A query-string export value takes precedence over a posted exporttype; with
                ' neither, the current URL is saved as the export return address.
                SocialNetwork.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                SocialNetwork.Export = ew_Post("exporttype")
            Else
                SocialNetwork.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = SocialNetwork.Export ' Get export parameter, used in header
            gsExportFile = SocialNetwork.TableVar ' Get export file, used in header

            ' Get export content type
            Dim sContentType As String = IIf(ew_NotEmpty("utf-8"), ";charset=utf-8", "")

            ' Add key to export file name
            If ew_Get("SocialNetworkID") <> "" Then
                ' Appends the record key to the export file name, so TableVar with ID 7 becomes
                ' "<TableVar>_7"; the underscore is added only when the name is not empty.
                If gsExportFile <> "" Then gsExportFile += "_"
                gsExportFile += ew_Get("SocialNetworkID")
            End If

            ' Export links are built here, after the constructor has set the export URLs and
            ' RecKey and after the export mode is known, because the mode decides whether all
            ' options are hidden.
            SetupExportOptions()

            ' Call Page Loading event
            ParentPage.Page_Loading()

            ' Call Page Load event
            Page_Load()
        End Sub

#Region "Page Functions"

        '
        ' Class terminate
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposing runs the full termination sequence with no redirect URL.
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
            ' The connection is disposed after the unload and redirecting events, so those
            ' handlers can still use it.
            Conn.Dispose()

            ' Clean up
            SocialNetwork.Dispose()
            Users.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                ' The response is buffered (see Page_Load), so Clear drops any output already
                ' written before redirecting.
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

#End Region

        '
        ' -- CurrentPage entry point
        '
        Public Sub Page_Main()
            Dim bLoadCurrentRecord As Boolean
            Dim sReturnUrl As String = ""

            ' View
            bLoadCurrentRecord = False
            ' A request that fails the token check never loads a row and goes straight back to the
            ' list.
            If IsPageRequest() Then ' Validate request

                ' Get action
                If ew_Get("SocialNetworkID") <> "" Then
                    ' The query-string ID is stored on the key field, from which KeyFilter later
                    ' builds the filter, and is also recorded in RecKey.
                    SocialNetwork.SocialNetworkID.QueryStringValue = ew_Get("SocialNetworkID")
                    RecKey("SocialNetworkID") = SocialNetwork.SocialNetworkID.QueryStringValue
                Else
                    sReturnUrl = "SocialNetworklist.aspx" ' Return to list
                End If
                ' The action is always set to "I" here, so only the display branch of the Select
                ' runs.
                SocialNetwork.CurrentAction = "I" ' Display form
                Select Case SocialNetwork.CurrentAction
                    Case "I" ' Get a record to display
                        bLoadCurrentRecord = LoadRow()
                        If Not bLoadCurrentRecord Then
                            ' The "no record" text is added only when no other success or failure
                            ' message is pending, so an earlier, more specific message is not
                            ' buried under it.
                            If ew_Empty(SuccessMessage) AndAlso ew_Empty(FailureMessage) Then
                                FailureMessage = Language.Phrase("NoRecord") ' No record found
                            End If
                            sReturnUrl = "SocialNetworklist.aspx" ' No matching record, return to list
                        End If
                End Select
            Else
                sReturnUrl = "SocialNetworklist.aspx" ' Not page request, return to list
            End If
            If sReturnUrl <> "" Then
                ' Page_Terminate is called only when a return URL was chosen; a found record skips
                ' this and goes on to render.
                Page_Terminate(sReturnUrl)
            End If

            ' Render row
            SocialNetwork.RowType = EW_ROWTYPE_VIEW
            SocialNetwork.ResetAttrs()
            RenderRow()
        End Sub
        Public DisplayRecs As Integer
        Public StartRec As Integer
        Public StopRec As Integer
        Public TotalRecs As Integer
        Public RecRange As Integer
        Public RecCnt As Integer
        ''' <summary>
        ''' Holds the record key taken from the query string; it feeds the export URLs and, as JSON,
        ''' the email export link.
        ''' </summary>
        Public RecKey As New Hashtable
        Public SearchWhere As String = "" ' Search WHERE clause
        Public DbMasterFilter As String
        Public DbDetailFilter As String
        Public MasterRecordExists As Boolean

        ' Set up Starting Record parameters based on Pager Navigation
        Sub SetUpStartRec()

            ' Exit if DisplayRecs = 0
            If DisplayRecs = 0 Then
                Exit Sub
            End If

            ' Check for a START parameter
            If IsPageRequest() Then
                If ew_Get("start") <> "" AndAlso IsNumeric(ew_Get("start")) Then
                    StartRec = ew_ConvertToInt(ew_Get("start"))
                    SocialNetwork.StartRecordNumber = StartRec ' Save to Session
                ElseIf ew_Get("pageno") <> "" AndAlso IsNumeric(ew_Get("pageno")) Then
                    Dim nPageNo As Integer = ew_ConvertToInt(ew_Get("pageno"))
                    ' Converts a page number to its first record; with DisplayRecs 10 and
                    ' TotalRecs 25, pageno 5 gives 41, which is clamped to the last page start
                    ' ((25 - 1) \ 10) * 10 + 1 = 21.
                    StartRec = (nPageNo - 1) * DisplayRecs + 1
                    If StartRec <= 0 Then
                        StartRec = 1
                    ElseIf StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 Then
                        StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                    End If
                    SocialNetwork.StartRecordNumber = StartRec ' Save to Session
                End If
            End If
            ' The session value is read back in every case, so a start saved on an earlier request
            ' is used when the query string gives none.
            StartRec = SocialNetwork.StartRecordNumber

            ' Check if correct start record counter
            If StartRec <= 0 Then ' Avoid invalid start record counter
                StartRec = 1 ' Reset start record counter
                SocialNetwork.StartRecordNumber = StartRec
            ElseIf StartRec > TotalRecs Then ' Avoid starting record > total records
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to last page first record
                SocialNetwork.StartRecordNumber = StartRec
            ElseIf (StartRec - 1) Mod DisplayRecs <> 0 Then
                ' Snaps a start that is not on a page boundary back to its page's first record:
                ' with DisplayRecs 10, a start of 15 becomes ((15 - 1) \ 10) * 10 + 1 = 11.
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to page boundary
                SocialNetwork.StartRecordNumber = StartRec
            End If
        End Sub

        '
        ' Load row based on key values
        '
        Public Function LoadRow() As Boolean
            Dim dr As SqlDataReader = Nothing
            ' The filter comes from the key values already set on the table, so SocialNetworkID
            ' must be assigned before this is called.
            Dim sFilter As String = SocialNetwork.KeyFilter

            ' Call Row Selecting event
            SocialNetwork.Row_Selecting(sFilter)

            ' Load SQL based on filter
            SocialNetwork.CurrentFilter = sFilter
            ' The SQL is read after CurrentFilter is set, so it reflects the filter as passed
            ' through Row_Selecting.
            Dim sSql As String = SocialNetwork.SQL
            Try
                dr = Conn.GetTempDataReader(sSql)
                ' Only the first row read is used; an empty result returns False and Page_Main
                ' redirects to the list.
                If Not dr.Read() Then
                    Return False
                End If
                LoadRowValues(dr)
                Return True
            Catch
                ' Any exception during the query or load also counts as "no record" rather than
                ' propagating.
                Return False
            Finally
                ' The temporary reader is closed on every path, including the early returns and
                ' the exception path.
                Conn.CloseTempDataReader()
            End Try
        End Function

        '
        ' Load row values from recordset
        '
        Public Sub LoadRowValues(ByRef dr As SqlDataReader)
            If dr Is Nothing Then
                Exit Sub
            End If

            ' Call Row Selected event
            Dim row As Collections.Specialized.OrderedDictionary = Conn.GetRow(dr)
            ' Row_Selected sees the row dictionary before its values are copied into the field
            ' objects.
            SocialNetwork.Row_Selected(row)
            SocialNetwork.SocialNetworkID.DbValue = row("SocialNetworkID")
            SocialNetwork.SocialNetworkName.DbValue = row("SocialNetworkName")
            ' The icon column goes to the upload object's DbValue rather than the field's, and
            ' RenderRow reads it from there.
            SocialNetwork.SocialNetworkIcon.Upload.DbValue = row("SocialNetworkIcon")
            SocialNetwork.UserID_Add.DbValue = row("UserID_Add")
            SocialNetwork.Date_Add.DbValue = row("Date_Add")
            SocialNetwork.UserID_Edit.DbValue = row("UserID_Edit")
            SocialNetwork.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()

            ' Initialize URLs
            AddUrl = SocialNetwork.AddUrl
            EditUrl = SocialNetwork.EditUrl
            CopyUrl = SocialNetwork.CopyUrl
            DeleteUrl = SocialNetwork.DeleteUrl
            ListUrl = SocialNetwork.ListUrl

            ' Call Row Rendering event
            SocialNetwork.Row_Rendering()

            '-------------
            '  View Row
            '-------------

            If SocialNetwork.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' SocialNetworkName
                SocialNetwork.SocialNetworkName.ViewValue = SocialNetwork.SocialNetworkName.CurrentValue
                SocialNetwork.SocialNetworkName.ViewCustomAttributes = ""

                ' SocialNetworkIcon
                If Not IsDBNull(SocialNetwork.SocialNetworkIcon.Upload.DbValue) Then
                    ' A non-null icon value becomes the view value; a database null shows as an
                    ' empty string.
                    SocialNetwork.SocialNetworkIcon.ViewValue = SocialNetwork.SocialNetworkIcon.Upload.DbValue
                Else
                    SocialNetwork.SocialNetworkIcon.ViewValue = ""
                End If
                SocialNetwork.SocialNetworkIcon.ViewCustomAttributes = ""

                ' UserID_Add
                If ew_NotEmpty(SocialNetwork.UserID_Add.CurrentValue) Then
                    ' Builds a lookup such as SELECT [FullName] FROM [dbo].[Users] WHERE ([UserID]
                    ' = 5), with the ID passed through ew_AdjustSql before it is concatenated.
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(SocialNetwork.UserID_Add.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk += " AND "
                        sWhereWrk += "(" & sFilterWrk & ")"
                    End If

                    ' Call Lookup selecting
                    If sWhereWrk <> "" Then sSqlWrk += " WHERE " & sWhereWrk

                    ' Set up filters in Users
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read() Then
                        SocialNetwork.UserID_Add.ViewValue = drWrk("FullName")
                    Else
                        ' When no Users row matches, the raw user ID is shown instead of a name.
                        SocialNetwork.UserID_Add.ViewValue = SocialNetwork.UserID_Add.CurrentValue
                    End If
                    ' The temporary reader must be closed here, before the next lookup opens
                    ' another one through the same connection.
                    Conn.CloseTempDataReader()
                Else
                    ' An empty user ID is shown as DBNull, with no lookup query.
                    SocialNetwork.UserID_Add.ViewValue = System.DBNull.Value
                End If
                SocialNetwork.UserID_Add.ViewCustomAttributes = ""

                ' Date_Add
                SocialNetwork.Date_Add.ViewValue = SocialNetwork.Date_Add.CurrentValue
                ' The raw value is copied first, then replaced by its formatted form using format
                ' code 11.
                SocialNetwork.Date_Add.ViewValue = ew_FormatDateTime(SocialNetwork.Date_Add.ViewValue, 11)
                SocialNetwork.Date_Add.ViewCustomAttributes = ""

                ' UserID_Edit
                If ew_NotEmpty(SocialNetwork.UserID_Edit.CurrentValue) Then
                    ' Same name lookup as UserID_Add, applied to the editing user's ID.
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(SocialNetwork.UserID_Edit.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk += " AND "
                        sWhereWrk += "(" & sFilterWrk & ")"
                    End If

                    ' Call Lookup selecting
                    If sWhereWrk <> "" Then sSqlWrk += " WHERE " & sWhereWrk

                    ' Set up filters in Users
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read() Then
                        SocialNetwork.UserID_Edit.ViewValue = drWrk("FullName")
                    Else
                        SocialNetwork.UserID_Edit.ViewValue = SocialNetwork.UserID_Edit.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    SocialNetwork.UserID_Edit.ViewValue = System.DBNull.Value
                End If
                SocialNetwork.UserID_Edit.ViewCustomAttributes = ""

                ' Date_Edit
                SocialNetwork.Date_Edit.ViewValue = SocialNetwork.Date_Edit.CurrentValue
                SocialNetwork.Date_Edit.ViewValue = ew_FormatDateTime(SocialNetwork.Date_Edit.ViewValue, 11)
                SocialNetwork.Date_Edit.ViewCustomAttributes = ""

                ' SocialNetworkName
                SocialNetwork.SocialNetworkName.LinkCustomAttributes = ""
                If Not IsDBNull(SocialNetwork.SocialNetworkIcon.Upload.DbValue) Then
                    ' When an icon exists, the name links to the icon file: the upload path
                    ' followed by the view value, or by the current value when the view value is
                    ' empty.
                    SocialNetwork.SocialNetworkName.HrefValue = ew_UploadPathEx(False, SocialNetwork.SocialNetworkIcon.UploadPath) & IIf(ew_NotEmpty(SocialNetwork.SocialNetworkIcon.ViewValue), Convert.ToString(SocialNetwork.SocialNetworkIcon.ViewValue), Convert.ToString(SocialNetwork.SocialNetworkIcon.CurrentValue)) ' Add prefix/suffix
                    SocialNetwork.SocialNetworkName.LinkAttrs("target") = "_blank" ' Add target
                    ' In export mode the link is turned into a full URL, so it still works outside
                    ' the site.
                    If SocialNetwork.Export <> "" Then SocialNetwork.SocialNetworkName.HrefValue = ew_ConvertFullUrl(Convert.ToString(SocialNetwork.SocialNetworkName.HrefValue))
                Else
                    SocialNetwork.SocialNetworkName.HrefValue = ""
                End If
                SocialNetwork.SocialNetworkName.TooltipValue = ""

                ' SocialNetworkIcon
                SocialNetwork.SocialNetworkIcon.LinkCustomAttributes = ""
                If Not IsDBNull(SocialNetwork.SocialNetworkIcon.Upload.DbValue) Then
                    ' The icon gets the same link target as the name, built the same way.
                    SocialNetwork.SocialNetworkIcon.HrefValue = ew_UploadPathEx(False, SocialNetwork.SocialNetworkIcon.UploadPath) & IIf(ew_NotEmpty(SocialNetwork.SocialNetworkIcon.ViewValue), Convert.ToString(SocialNetwork.SocialNetworkIcon.ViewValue), Convert.ToString(SocialNetwork.SocialNetworkIcon.CurrentValue)) ' Add prefix/suffix
                    SocialNetwork.SocialNetworkIcon.LinkAttrs("target") = "_blank" ' Add target
                    If SocialNetwork.Export <> "" Then SocialNetwork.SocialNetworkIcon.HrefValue = ew_ConvertFullUrl(Convert.ToString(SocialNetwork.SocialNetworkIcon.HrefValue))
                Else
                    SocialNetwork.SocialNetworkIcon.HrefValue = ""
                End If
                SocialNetwork.SocialNetworkIcon.TooltipValue = ""

                ' UserID_Add
                SocialNetwork.UserID_Add.LinkCustomAttributes = ""
                SocialNetwork.UserID_Add.HrefValue = ""
                SocialNetwork.UserID_Add.TooltipValue = ""

                ' Date_Add
                SocialNetwork.Date_Add.LinkCustomAttributes = ""
                SocialNetwork.Date_Add.HrefValue = ""
                SocialNetwork.Date_Add.TooltipValue = ""

                ' UserID_Edit
                SocialNetwork.UserID_Edit.LinkCustomAttributes = ""
                SocialNetwork.UserID_Edit.HrefValue = ""
                SocialNetwork.UserID_Edit.TooltipValue = ""

                ' Date_Edit
                SocialNetwork.Date_Edit.LinkCustomAttributes = ""
                SocialNetwork.Date_Edit.HrefValue = ""
                SocialNetwork.Date_Edit.TooltipValue = ""
            End If

            ' Call Row Rendered event
            If SocialNetwork.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                ' Row_Rendered is skipped only for aggregate-initialisation rows, so a view row
                ' always triggers it.
                SocialNetwork.Row_Rendered()
            End If
        End Sub
        Public ExportOptions As cListOptions ' Export options
        Public Pager As Object

        ' Setup export options
        Sub SetupExportOptions()
            Dim item As cListOption
            item = ExportOptions.Add("print")
            ' Only the print link is visible; the other formats are built but hidden.
            item.Body = "<a href=""" + ExportPrintUrl + """>" + Language.Phrase("PrinterFriendly") + "</a>"
            item.Visible = True
            item = ExportOptions.Add("excel")
            item.Body = "<a href=""" + ExportExcelUrl + """>" + Language.Phrase("ExportToExcel") + "</a>"
            item.Visible = False
            item = ExportOptions.Add("word")
            item.Body = "<a href=""" + ExportWordUrl + """>" + Language.Phrase("ExportToWord") + "</a>"
            item.Visible = False
            item = ExportOptions.Add("html")
            item.Body = "<a href=""" + ExportHtmlUrl + """>" + Language.Phrase("ExportToHtml") + "</a>"
            item.Visible = False
            item = ExportOptions.Add("xml")
            item.Body = "<a href=""" + ExportXmlUrl + """>" + Language.Phrase("ExportToXml") + "</a>"
            item.Visible = False
            item = ExportOptions.Add("csv")
            item.Body = "<a href=""" + ExportCsvUrl + """>" + Language.Phrase("ExportToCsv") + "</a>"
            item.Visible = False
            item = ExportOptions.Add("pdf")
            item.Body = "<a href=""" + ExportPdfUrl + """>" + Language.Phrase("ExportToPDF") + "</a>"
            item.Visible = False
            item = ExportOptions.Add("email")
            ' The email link sends RecKey as JSON to the client-side dialog, with sel:false so no
            ' list selection is involved.
            item.Body = "<a name=""emf_SocialNetwork"" id=""emf_SocialNetwork"" href=""javascript:void(0)"" onclick=""ew_EmailDialogShow({lnk:'emf_SocialNetwork',hdr:ewLanguage.Phrase('ExportToEmail'),key:" + ew_ArrayToJsonAttr(RecKey) + ",sel:false})"">" + Language.Phrase("ExportToEmail") + "</a>"
            item.Visible = False

            ' Hide all options
            If ew_NotEmpty(SocialNetwork.Export) Then ExportOptions.HideAllOptions()
        End Sub
        Public Sub ExportPDF(ByVal html As String)
            ' Temporary images are deleted before the message is written, and ew_End stops the
            ' response, so nothing after this call runs.
            ew_DeleteTmpImages()
            ew_Write("Missing PDF Export extension.")
            ew_End()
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
    ''' The page object is created and set as CurrentPage before Page_Init, because the security and
    ''' event code works through it.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SocialNetwork_view = New cSocialNetwork_view(Me)
        CurrentPage = SocialNetwork_view

        ' Page Init
        SocialNetwork_view.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ' Buffering is turned on before Page_Main, so Page_Terminate's Response.Clear can discard
        ' partial output on a redirect.
        ew_Header(False)
        SocialNetwork_view.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispose runs Page_Terminate with an empty URL, which fires the unload events and
        ' releases the connection and table objects without redirecting.
        If SocialNetwork_view IsNot Nothing Then
            SocialNetwork_view.Dispose()
        End If
    End Sub
#End Region
End Class
