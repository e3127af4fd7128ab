' Serves a paged list of ApplicationDetails rows. On each load the outer page builds one
' cApplicationDetails_list object, runs its Page_Init and Page_Main, and disposes it on unload.
' Page_Init checks login and list permission, reads the export and grid-add parameters, and builds
' the row-link and export option sets. Page_Main then reads paging, reset, master and sort
' parameters, builds the detail filter and stores it in session; when the list belongs to an
' Application master row, that row is loaded and rendered first. LoadRecordset, SetUpStartRec,
' RenderRow and RenderListOptions then work on the state kept in the shared table object and in
' session.
Imports System.Data.SqlClient

''' <summary>
''' ASP.NET page whose Load and Unload events create, run and dispose one cApplicationDetails_list
''' per request; the nested page object does all the list work.
''' </summary>
Public Class ApplicationDetailslist
    Inherits AspNetMaker9_Travel_System_Centralized
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents MasterTable_Application As ASP.Applicationmaster

    '
    ' Page class object
    '
    Public ApplicationDetails_list As cApplicationDetails_list

    ''' <summary>
    ''' Casts the request's profile to DefaultProfile; CType throws InvalidCastException if the
    ''' configured profile is of an unrelated type.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            ' Exposes the HttpApplication that is handling this request, read from the current
            ' context.
            Return Context.ApplicationInstance
        End Get
    End Property

    ' Page Load event
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A new page object is built on every load, so none of its fields carry over between
        ' requests; what must persist is kept in session through the table object and the message
        ' properties.
        ApplicationDetails_list = New cApplicationDetails_list(Me)
        ' CurrentPage is assigned before Page_Init runs, so it already points at this page object
        ' during both Init and Main.
        CurrentPage = ApplicationDetails_list

        ' Page Init
        ApplicationDetails_list.Page_Init()

        ' Enable output buffer
        Response.Buffer = True

        ' Page Render
        ew_Header(False)

        ' Page Main
        ApplicationDetails_list.Page_Main()
    End Sub

    ' Page Unload event
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' If the constructor threw, the field is still Nothing and there is nothing to dispose.
        If (ApplicationDetails_list IsNot Nothing) Then
            ' Dispose runs Page_Terminate with an empty URL, so the unload events fire and the
            ' connection and table objects are disposed, but no redirect happens.
            ApplicationDetails_list.Dispose()
        End If
    End Sub

#Region "Page Class"

    '
    ' Page class for ApplicationDetails list
    '
    Public Class cApplicationDetails_list
        Inherits AspNetMakerPage
        Implements IDisposable

        ''' <summary>
        ''' Work fields shared across calls; RenderRow reuses drWrk, sSqlWrk, sWhereWrk and
        ''' sFilterWrk for each lookup query and overwrites them every time.
        ''' </summary>
        Dim RsWrk As ArrayList
        Dim drWrk As Common.DbDataReader
        Dim sSqlWrk As String
        Dim sWhereWrk As String
        Dim sFilterWrk As String
        Dim arwrk As String()
        Dim alwrk As ArrayList
        Dim odwrk As System.Collections.Specialized.OrderedDictionary ' Ordered dictionary
        Dim armultiwrk As String()

        ' Page headers
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Public variables
        Public DisplayRecs As Integer
        ''' <summary>
        ''' StartRec is 1-based, and SetUpStartRec keeps it on a page boundary, so StartRec - 1 is a
        ''' multiple of DisplayRecs; DisplayRecs of -1 stands for all records.
        ''' </summary>
        Public StartRec As Integer
        Public StopRec As Integer
        ''' <summary>
        ''' -1 means the count is not known; LoadRecordset sets it from the count query, or by
        ''' reading the rows when that query fails.
        ''' </summary>
        Public TotalRecs As Integer
        Public RecRange As Integer
        ''' <summary>
        ''' Extra WHERE text that Page_Main passes to ew_AddFilter after the detail filter when
        ''' building the list filter.
        ''' </summary>
        Public SearchWhere As String
        Public RecCnt As Integer
        Public EditRowCnt As Integer
        Public RowCnt As Integer
        Public Priv As Integer
        Public RowIndex As Object
        Public KeyCount As Integer = 0
        Public Recordset As SqlDataReader
        ''' <summary>
        ''' Filled by LoadOldRecord from Conn.GetTempDataReader, and set to Nothing when the
        ''' DetailsID key is empty.
        ''' </summary>
        Public OldRecordset As SqlDataReader
        Public RowAction As String = ""
        Public RowOldKey As String = ""
        Public RecPerRow As Integer
        Public ColCnt As Integer
        ''' <summary>
        ''' DbMasterFilter selects the parent Application row that Page_Main loads; DbDetailFilter
        ''' is added to this list's own filter. Both are copied from the table object in
        ''' SetUpMasterParms and again in Page_Main.
        ''' </summary>
        Public DbMasterFilter As String
        Public DbDetailFilter As String
        ''' <summary>
        ''' True once Application.LoadRs returns a reader for the master filter; it stays False when
        ''' no master row is in use.
        ''' </summary>
        Public MasterRecordExists As Boolean
        ' Actions
        Public AddUrl As String = ""
        ''' <summary>
        ''' The per-row URLs (view, edit, copy, delete and the inline ones) are refreshed from the
        ''' table object in each RenderRow call; the export, add, grid and multi-row URLs are fixed
        ''' in the constructor.
        ''' </summary>
        Public EditUrl As String = ""
        Public CopyUrl As String = ""
        Public DeleteUrl As String = ""
        Public ViewUrl As String = ""
        Public ListUrl As String = ""
        Public ExportPrintUrl As String = ""
        Public ExportHtmlUrl As String = ""
        Public ExportExcelUrl As String = ""
        Public ExportWordUrl As String = ""
        Public ExportXmlUrl As String = ""
        Public ExportCsvUrl As String = ""
        Public ExportPdfUrl As String = ""
        Public InlineAddUrl As String = ""
        Public InlineCopyUrl As String = ""
        Public InlineEditUrl As String = ""
        Public GridAddUrl As String = ""
        Public GridEditUrl As String = ""
        Public MultiDeleteUrl As String = ""
        Public MultiUpdateUrl As String = ""

        ''' <summary>
        ''' The setter does not assign the text directly. It hands the current session text and the
        ''' new value to ew_AddMessage and stores the string left in sMessage, so the session keeps
        ''' the result until ShowMessage clears it.
        ''' </summary>
        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal value As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMessage, value)
                ew_Session("Travel_System_Centralized_Message") = sMessage
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as Message under its own session key, so failure text is stored and cleared
        ''' separately from the other two kinds.
        ''' </summary>
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal value As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMessage, value)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMessage
            End Set
        End Property

        ''' <summary>
        ''' Same pattern again for success text, under a third session key.
        ''' </summary>
        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal value As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMessage, value)
                ew_Session("Travel_System_Centralized_Success_Message") = sMessage
            End Set
        End Property

        ''' <summary>
        ''' ListOptions holds the per-row view, edit and delete links; ExportOptions holds the
        ''' export links, with the Tag and Separator set in the constructor.
        ''' </summary>
        Public ListOptions As cListOptions     ' List options
        Public ExportOptions As cListOptions    ' Export options
        Public MultiSelectKey As String
        Public Pager As Object
        Public RestoreSearch As Boolean

        ' Show the message
        Public Sub ShowMessage()
            ' Messages are written in this order: plain, success, failure. Each goes through
            ' Message_Showing, which may rewrite it by reference, and is written only when
            ' non-empty. Only then is its session key cleared, so it shows once. If
            ' Message_Showing empties a message, nothing is written and its session text is left
            ' in place.
            Dim sMsg As String = Message
            Message_Showing(sMsg, "")
            If ew_NotEmpty(sMsg) Then
                ew_Write("<p class=""ewMessage"">" & sMsg & "</p>")
                ew_Session("Travel_System_Centralized_Message") = ""  ' Clear message in Session
            End If
            Dim sSuccessMsg As String = SuccessMessage
            Message_Showing(sSuccessMsg, "success")
            If ew_NotEmpty(sSuccessMsg) Then
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMsg & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If
            Dim sErrorMsg As String = FailureMessage
            Message_Showing(sErrorMsg, "failure")
            If ew_NotEmpty(sErrorMsg) Then
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMsg & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        ' Show Page Header
        Public Sub ShowPageHeader()
            ' Page_DataRendering receives the header by reference and may rewrite it before
            ' output; an empty result writes nothing.
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>") ' Header
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            ' Same as ShowPageHeader, with Page_DataRendered able to rewrite the footer first.
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>") ' Footer
        End Sub

        ' PageUrl
        Public ReadOnly Property PageUrl() As String
            Get
                Dim sUrl As String
                ' The URL always ends in ? or &, so callers append name=value directly, e.g.
                ' <current page>?t=<TableVar>&export=print when tokens are on, or <current
                ' page>?export=print when they are off.
                sUrl = ew_CurrentPage() & "?"
                If ApplicationDetails.UseTokenInUrl Then sUrl += "t=" & ApplicationDetails.TableVar & "&" ' Add page token
                Return sUrl
            End Get
        End Property

        ''' <summary>
        ''' With tokens off, every request counts as this page's. With tokens on, the posted form
        ''' value t is checked first, and a non-empty query-string t then overrides it. If neither
        ''' is present the request is rejected, and Page_Main ignores its query-string commands.
        ''' </summary>
        Public Function IsPageRequest() As Boolean
            If (ApplicationDetails.UseTokenInUrl) Then
                Dim bValidRequest As Boolean = False
                If ObjForm IsNot Nothing Then
                    bValidRequest = (ApplicationDetails.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    bValidRequest = (ApplicationDetails.TableVar = ew_Get("t"))
                End If
                Return bValidRequest
            Else
                Return True
            End If
        End Function

        ' ASP.NET page object
        Public ReadOnly Property AspNetPage() As ApplicationDetailslist
            Get
                ' m_ParentPage comes from the constructor argument; the cast throws if the page
                ' object was built by a different page class.
                Return CType(m_ParentPage, ApplicationDetailslist)
            End Get
        End Property

        ' Table object (ApplicationDetails)
        Public Property ApplicationDetails() As cApplicationDetails
            Get
                ' Reads and writes go through ParentPage, so the table object lives on the outer
                ' page and is shared with anything else reading it there; the constructor creates
                ' one only when ParentPage has none.
                Return ParentPage.ApplicationDetails
            End Get
            Set(ByVal value As cApplicationDetails)
                ParentPage.ApplicationDetails = value
            End Set
        End Property

        ' Table object (Application)
        Public Property Application() As cApplication
            Get
                ' Same delegation through ParentPage, for the Application master table object.
                Return ParentPage.Application
            End Get
            Set(ByVal value As cApplication)
                ParentPage.Application = value
            End Set
        End Property

        ' Table object (Users)
        Public Property Users() As cUsers
            Get
                ' Same delegation through ParentPage, for the Users table object.
                Return ParentPage.Users
            End Get
            Set(ByVal value As cUsers)
                ParentPage.Users = value
            End Set
        End Property

        ' Class constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The outer page and this page's identity fields are set before anything else, ahead
            ' of the table-object checks below that go through ParentPage.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "list"
            m_PageObjName = "ApplicationDetails_list"
            m_PageObjTypeName = "cApplicationDetails_list"

            ' Language object
            If Language Is Nothing Then Language = New cLanguage(Me)

            ' Table object (ApplicationDetails)
            If (ApplicationDetails Is Nothing) Then ApplicationDetails = New cApplicationDetails(Me)

            ' Table object (Application)
            If (Application Is Nothing) Then Application = New cApplication(Me)

            ' Table object (Users)
            If (Users Is Nothing) Then Users = New cUsers(Me)

            ' Initialize table object
            m_TableName = "ApplicationDetails"
            ' The base-class table field and the global CurrentTable both point at the
            ' ApplicationDetails object from here on.
            m_Table = ApplicationDetails
            CurrentTable = ApplicationDetails

            ' Export url
            ExportPrintUrl = PageUrl & "export=print"
            ' Each export link is PageUrl plus export=<type>; Page_Init reads that value back into
            ' ApplicationDetails.Export on the request the link makes.
            ExportExcelUrl = PageUrl & "export=excel"
            ExportWordUrl = PageUrl & "export=word"
            ExportHtmlUrl = PageUrl & "export=html"
            ExportXmlUrl = PageUrl & "export=xml"
            ExportCsvUrl = PageUrl & "export=csv"
            ExportPdfUrl = PageUrl & "export=pdf"

            ' Page URLs
            AddUrl = "ApplicationDetailsadd.aspx"
            ' Inline and grid actions come back to this page with an a= parameter, while add,
            ' multi-delete and multi-update go to separate pages.
            InlineAddUrl = PageUrl & "a=add"
            GridAddUrl = PageUrl & "a=gridadd"
            GridEditUrl = PageUrl & "a=gridedit"
            MultiDeleteUrl = "ApplicationDetailsdelete.aspx"
            MultiUpdateUrl = "ApplicationDetailsupdate.aspx"

            ' Open connection
            If Conn Is Nothing Then Conn = New cConnection()

            ' List options
            ListOptions = New cListOptions

            ' Export options
            ExportOptions = New cListOptions
            ' Export links are wrapped with span tags and separated by two non-breaking spaces.
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
        End Sub

        ' Initialize page object
        Public Sub Page_Init()
            ' Security comes first. An auto-login is tried; if the user is still not logged in,
            ' the current URL is saved and Page_Terminate redirects to login.aspx. That
            ' one-argument redirect ends the request, so the lines below run only for a logged-in
            ' user.
            Security = New cAdvancedSecurity(Me)
            If Not Security.IsLoggedIn Then Security.AutoLogin()
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' This table's permissions are loaded between the two permission events. The login
            ' check is then repeated and list permission is required, and each failure saves the
            ' URL and goes to login.aspx.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            If Not Security.CanList Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' The user ID is loaded only for a logged-in user, between its loading and loaded
            ' events.
            Security.UserID_Loading()
            If Security.IsLoggedIn Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Get export parameters
            If ew_Get("export") <> "" Then
                ' The export type comes from the query string first, then from a posted
                ' exporttype. Only a request with neither records its own URL as ExportReturnUrl.
                ApplicationDetails.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                ApplicationDetails.Export = ew_Post("exporttype")
            Else
                ApplicationDetails.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = ApplicationDetails.Export ' Get export parameter, used in header
            gsExportFile = ApplicationDetails.TableVar ' Get export file, used in header

            ' Only a value that converts to more than zero changes GridAddRowCount: gridaddcnt=5
            ' sets 5, while gridaddcnt=0 leaves the stored count as it was.
            Dim intGridAddRowCount As Integer = ew_ConvertToInt(ew_Get("gridaddcnt"))
            If intGridAddRowCount > 0 Then ApplicationDetails.GridAddRowCount = intGridAddRowCount ' Grid add rows

            ' Setup list and export options
            SetupListOptions()
            ' Options are built here, before Page_Main runs, so Page_Main can hide all of them for
            ' export and grid modes.
            SetupExportOptions()

            ' The outer page's Page_Loading hook runs after the options exist and before this
            ' page's own Page_Load event.
            ParentPage.Page_Loading()

            ' Page Load event
            Page_Load()
        End Sub

        ' Page unload
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposal is a terminate with an empty URL: the same unload events and disposals as a
            ' redirect, without the redirect.
            Page_Terminate("")
        End Sub

        ' Page terminate
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event (in userfn*.vb)
            ParentPage.Page_Unloaded()

            ' Page Redirecting event
            Page_Redirecting(url)

            ' Close connection
            Conn.Dispose()
            ' The three table objects reached through ParentPage are disposed together with the
            ' connection, whichever code created them.
            ApplicationDetails.Dispose()
            Application.Dispose()
            Users.Dispose()

            ' Go to URL if specified
            If ew_NotEmpty(url) Then
                ' Buffered output is cleared so nothing already written goes out ahead of the
                ' redirect; Redirect with one argument then ends the response, so code after a
                ' Page_Terminate call with a URL does not run.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' 
        '  Page main processing
        ' 

        Public Sub Page_Main()
            ' These are starting values only; DisplayRecs is settled further down from
            ' ApplicationDetails.RecordsPerPage, with 20 as the fallback.
            DisplayRecs = 20
            RecRange = 10
            RecCnt = 0
            Dim drMaster As SqlDataReader
            Dim sFilter As String
            sFilter = ""

            ' Set up master detail parameters
            DbMasterFilter = ""
            DbDetailFilter = ""
            ' Query-string commands are honoured only when IsPageRequest accepts the request. The
            ' order matters: ResetCmd runs before SetUpMasterParms, so
            ' cmd=resetall&showmaster=Application&ApplicationID=3 first clears the old master and
            ' then sets the new one.
            If IsPageRequest() Then ' Validate request

                ' Set up records per page
                SetUpDisplayRecs()

                ' Handle reset command
                ResetCmd()

                ' Set up master detail parameters
                SetUpMasterParms()

                ' Hide list options and export options
                If ew_NotEmpty(ApplicationDetails.Export) OrElse ApplicationDetails.CurrentAction = "gridadd" OrElse ApplicationDetails.CurrentAction = "gridedit" Then
                    ' Export output and the grid add and grid edit modes get neither row links nor
                    ' export links.
                    ListOptions.HideAllOptions()
                    ExportOptions.HideAllOptions()
                End If

                ' Get sort
                SetUpSortOrder()
            End If

            ' Set display record using session
            If ApplicationDetails.RecordsPerPage = -1 OrElse ApplicationDetails.RecordsPerPage > 0 Then
                ' The session value takes precedence over the local one: -1 (all) or a positive
                ' count is used, and anything else, such as 0, falls back to 20. For example,
                ' RecPerPage=all stores -1, so DisplayRecs becomes -1.
                DisplayRecs = ApplicationDetails.RecordsPerPage
            Else
                DisplayRecs = 20
            End If

            ' Get sort order
            LoadSortOrder()

            ' Build filter
            sFilter = ""
            ' (0=1) is false for every row, so a user without list permission gets an empty list.
            If Not Security.CanList Then sFilter = "(0=1)" ' Filter all records
            ' The filters are read again because ResetCmd and SetUpMasterParms may have changed
            ' them. Only the detail filter joins the list filter; the master filter is used to
            ' load the parent row.
            DbMasterFilter = ApplicationDetails.MasterFilter ' Get master filter
            DbDetailFilter = ApplicationDetails.DetailFilter ' Get detail filter
            ew_AddFilter(sFilter, DbDetailFilter)
            ew_AddFilter(sFilter, SearchWhere)

            ' Load master record
            If (ApplicationDetails.CurrentMode <> "add" AndAlso _
                ApplicationDetails.MasterFilter <> "" AndAlso _
                ApplicationDetails.CurrentMasterTable = "Application") Then
                ' The parent Application row is loaded only outside add mode, and only when the
                ' table object names Application as the current master with a non-empty master
                ' filter.
                drMaster = Application.LoadRs(DbMasterFilter)
                MasterRecordExists = (Not drMaster Is Nothing)
                If (Not MasterRecordExists) Then
                    ' A missing master row is dropped from the session and sends the user back
                    ' to ReturnUrl with a NoRecord failure message. The one-argument
                    ' Response.Redirect in Page_Terminate ends the request.
                    FailureMessage = Language.Phrase("NoRecord") ' Set no record found
                    ApplicationDetails.CurrentMasterTable = "" ' Else ReturnUrl (this list) finds it again
                    Page_Terminate(ApplicationDetails.ReturnUrl) ' Return to caller
                Else
                    ' The reader is read once, so only the first row matching the master filter is
                    ' rendered; the reader is then closed and disposed at once.
                    drMaster.Read()
                    Application.LoadListRowValues(drMaster)
                    Application.RowType = 5 ' Master row
                    Application.RenderListRow()
                    drMaster.Close()
                    drMaster.Dispose()
                End If
            End If

            ' Set up filter in Session
            ApplicationDetails.SessionWhere = sFilter
            ' The built filter is stored in session as SessionWhere. CurrentFilter is emptied, so
            ' LoadRecordset later starts from an empty value that Recordset_Selecting may change.
            ApplicationDetails.CurrentFilter = ""
        End Sub

        ' Set up number of records displayed per page
        Public Sub SetUpDisplayRecs()
            ' Nothing changes unless RecPerPage is present. A numeric value is used as given, all
            ' means -1, and any other text means 20. The result goes to session and paging
            ' restarts at record 1. For example, RecPerPage=50 stores 50, while RecPerPage=0
            ' stores 0, which Page_Main then replaces with 20.
            Dim sWrk As String = ew_Get("RecPerPage")
            If sWrk <> "" Then
                If IsNumeric(sWrk) Then
                    DisplayRecs = ew_ConvertToInt(sWrk)
                Else
                    If ew_SameText(sWrk, "all") Then ' Display all records
                        DisplayRecs = -1
                    Else
                        DisplayRecs = 20 ' Non-numeric, load default
                    End If
                End If
                ApplicationDetails.RecordsPerPage = DisplayRecs ' Save to Session
                StartRec = 1 ' Reset start record counter
                ApplicationDetails.StartRecordNumber = StartRec
            End If
        End Sub

        ' Set up sort parameters
        Public Sub SetUpSortOrder()

            ' Check for "order" parameter
            If (ew_Get("order") <> "") Then
                ' An order parameter sets CurrentOrder and ordertype sets CurrentOrderType. Each
                ' of the nine sortable fields is then passed to UpdateSort; the description,
                ' photo, user and date fields are not among them.
                ApplicationDetails.CurrentOrder = ew_Get("order")
                ApplicationDetails.CurrentOrderType = ew_Get("ordertype")

                ' Field ApplicationID
                ApplicationDetails.UpdateSort(ApplicationDetails.ApplicationID) ' ApplicationID

                ' Field Tittle_AR
                ApplicationDetails.UpdateSort(ApplicationDetails.Tittle_AR) ' Tittle_AR

                ' Field Tittle_EN
                ApplicationDetails.UpdateSort(ApplicationDetails.Tittle_EN) ' Tittle_EN

                ' Field TabName_AR
                ApplicationDetails.UpdateSort(ApplicationDetails.TabName_AR) ' TabName_AR

                ' Field TabName_EN
                ApplicationDetails.UpdateSort(ApplicationDetails.TabName_EN) ' TabName_EN

                ' Field PhotoCaption_AR
                ApplicationDetails.UpdateSort(ApplicationDetails.PhotoCaption_AR) ' PhotoCaption_AR

                ' Field PhotoCaption_EN
                ApplicationDetails.UpdateSort(ApplicationDetails.PhotoCaption_EN) ' PhotoCaption_EN

                ' Field Sort
                ApplicationDetails.UpdateSort(ApplicationDetails.Sort) ' Sort

                ' Field Show
                ApplicationDetails.UpdateSort(ApplicationDetails.Show) ' Show
                ' The start record is reset so that a new sort opens on its first page.
                ApplicationDetails.StartRecordNumber = 1
            End If
        End Sub

        ' Load sort order parameters
        Public Sub LoadSortOrder()
            ' When session holds no ORDER BY, the table's default SqlOrderBy is copied into it. A
            ' session value always takes precedence, and when both are empty nothing is stored.
            Dim sOrderBy As String = ApplicationDetails.SessionOrderBy ' Get ORDER BY from Session
            If sOrderBy = "" Then
                If ApplicationDetails.SqlOrderBy <> "" Then
                    sOrderBy = ApplicationDetails.SqlOrderBy
                    ApplicationDetails.SessionOrderBy = sOrderBy
                End If
            End If
        End Sub

        ' Reset command
        ' - cmd=resetall (Reset master/detail parameters)
        ' - cmd=resetsort (Reset sort order)
        '
        Public Sub ResetCmd()

            ' Check if reset command
            If ew_Get("cmd") <> "" Then

                ' Reset master/detail keys
                Dim sCmd As String = ew_Get("cmd")
                ' resetall forgets the master: it empties the current master table, both filter
                ' copies and the stored ApplicationID session value.
                If ew_SameText(sCmd, "resetall") Then
                    ApplicationDetails.CurrentMasterTable = "" ' Clear master table
                    DbMasterFilter = ""
                    DbDetailFilter = ""

                    ' Reset master keys
                    ApplicationDetails.ApplicationID.SessionValue = ""
                End If

                ' Reset sorting order
                If ew_SameText(sCmd, "resetsort") Then
                    ' resetsort empties the session ORDER BY and every field's Sort.
                    ' LoadSortOrder, which runs later in Page_Main, then puts SqlOrderBy back into
                    ' session if the table has one.
                    Dim sOrderBy As String = ""
                    ApplicationDetails.SessionOrderBy = sOrderBy

                    ' Field ApplicationID
                    ApplicationDetails.ApplicationID.Sort = ""

                    ' Field Tittle_AR
                    ApplicationDetails.Tittle_AR.Sort = ""

                    ' Field Tittle_EN
                    ApplicationDetails.Tittle_EN.Sort = ""

                    ' Field TabName_AR
                    ApplicationDetails.TabName_AR.Sort = ""

                    ' Field TabName_EN
                    ApplicationDetails.TabName_EN.Sort = ""

                    ' Field PhotoCaption_AR
                    ApplicationDetails.PhotoCaption_AR.Sort = ""

                    ' Field PhotoCaption_EN
                    ApplicationDetails.PhotoCaption_EN.Sort = ""

                    ' Field Sort
                    ApplicationDetails.Sort.Sort = ""

                    ' Field Show
                    ApplicationDetails.Show.Sort = ""
                End If

                ' Reset start position
                StartRec = 1
                ' Any cmd value, even one matching neither command, sends paging back to the first
                ' record.
                ApplicationDetails.StartRecordNumber = StartRec
            End If
        End Sub

        ' Set up list options
        Public Sub SetupListOptions()

            ' "view"
            Dim oListOption As cListOption
            ' Three row links are added on the right of each row, each visible only when the user
            ' holds the matching permission; RenderListOptions fills in their bodies.
            oListOption = ListOptions.Add("view")
            oListOption.CssStyle = "white-space: nowrap;"
            oListOption.Visible = Security.CanView
            oListOption.OnLeft = False

            ' "edit"
            oListOption = ListOptions.Add("edit")
            oListOption.CssStyle = "white-space: nowrap;"
            oListOption.Visible = Security.CanEdit
            oListOption.OnLeft = False

            ' "delete"
            oListOption = ListOptions.Add("delete")
            oListOption.CssStyle = "white-space: nowrap;"
            oListOption.Visible = Security.CanDelete
            oListOption.OnLeft = False

            ' Call ListOptions_Load event
            ListOptions_Load()
        End Sub

        ' Render list options
        Public Sub RenderListOptions()
            ' The link bodies use the ViewUrl, EditUrl and DeleteUrl that RenderRow last set, so
            ' RenderRow must run for the same row first.
            ListOptions.LoadDefault()
            Dim oListOpt As cListOption
            ' "view"
            If (Security.CanView AndAlso ListOptions.GetItem("view").Visible) Then
                oListOpt = ListOptions.GetItem("view")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & ViewUrl & """>" & Language.Phrase("ViewLink") & "</a>"
            End If

            ' "edit"
            If (Security.CanEdit AndAlso ListOptions.GetItem("edit").Visible) Then
                oListOpt = ListOptions.GetItem("edit")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & EditUrl & """>" & Language.Phrase("EditLink") & "</a>"
            End If

            ' "delete"
            If (Security.CanDelete AndAlso ListOptions.GetItem("delete").Visible) Then
                oListOpt = ListOptions.GetItem("delete")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & DeleteUrl & """>" & Language.Phrase("DeleteLink") & "</a>"
            End If

            ' Set up other options
            RenderListOptionsExt()

            ' Call ListOptions_Rendered event
            ListOptions_Rendered()
        End Sub

        ' Render other options
        Public Sub RenderListOptionsExt()
        End Sub

        ' Set up starting record parameters
        Public Sub SetUpStartRec()

            ' Exit if DisplayRecs = 0
            If DisplayRecs = 0 Then Exit Sub

            ' TotalRecs must already hold the count, so this runs after LoadRecordset. start gives
            ' a record number directly; pageno is converted and clamped. With 20 per page and 45
            ' records, pageno=3 gives (3-1)*20+1 = 41, which equals the last page start
            ' ((45-1)\20)*20+1 = 41; pageno=9 gives 161 and is clamped to 41.
            If IsPageRequest() Then ' Validate request
                If ew_Get("start") <> "" AndAlso IsNumeric(ew_Get("start")) Then ' Check for "start" parameter
                    StartRec = ew_ConvertToInt(ew_Get("start"))
                    ApplicationDetails.StartRecordNumber = StartRec
                ElseIf ew_Get("pageno") <> "" AndAlso IsNumeric(ew_Get("pageno")) Then
                    Dim PageNo As Integer = ew_ConvertToInt(ew_Get("pageno"))
                    StartRec = (PageNo - 1) * DisplayRecs + 1
                    If (StartRec <= 0) Then
                        StartRec = 1
                    ElseIf (StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1) Then
                        StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                    End If
                    ApplicationDetails.StartRecordNumber = StartRec
                End If
            End If

            ' Check if correct start record counter
            StartRec = ApplicationDetails.StartRecordNumber
            ' Whatever its source, the stored start is then checked. A value below 1 becomes 1, a
            ' value past the total becomes the last page start, and a value off a page boundary
            ' moves down to its page start. For example, start=27 at 20 per page gives
            ' ((27-1)\20)*20+1 = 21, and with TotalRecs 0 a start of 1 gives ((0-1)\20)*20+1 = 1.
            If (StartRec <= 0) Then
                StartRec = 1 ' Reset start record counter
                ApplicationDetails.StartRecordNumber = StartRec
            ElseIf (StartRec > TotalRecs) Then ' Check if valid start record counter
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 ' Reset start record counter
                ApplicationDetails.StartRecordNumber = StartRec
            ElseIf ((StartRec - 1) Mod DisplayRecs <> 0) Then
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1 ' Reset start record counter
                ApplicationDetails.StartRecordNumber = StartRec
            End If
        End Sub

        ' Load recordset
        Public Function LoadRecordset() As SqlDataReader
            ' Returns an open reader over ListSQL and sets TotalRecs, after Recordset_Selecting
            ' has had a chance to rewrite CurrentFilter.
            Dim dr As SqlDataReader

            ' Call Recordset Selecting event
            Dim sFilter As String = ApplicationDetails.CurrentFilter
            ApplicationDetails.Recordset_Selecting(sFilter)
            ApplicationDetails.CurrentFilter = sFilter

            ' Load list page SQL
            Dim sSql As String = ApplicationDetails.ListSQL

            ' Load recordset
            TotalRecs = -1
            Try
                ' The count query is tried first. Any exception leaves TotalRecs at -1, and the
                ' list query still runs.
                Dim sCntSql As String = ApplicationDetails.SelectCountSQL
                TotalRecs = Conn.ExecuteScalar(sCntSql)
            Catch
                TotalRecs = -1
            End Try
            dr = Conn.GetDataReader(sSql)

            ' Count records manually if count query failed
            If TotalRecs < 0 AndAlso dr IsNot Nothing AndAlso dr.HasRows Then
                ' Fallback count: the reader is read to the end, closed, and the query is run
                ' again so the caller gets a fresh reader. Seven rows give TotalRecs 7; with no
                ' rows TotalRecs stays -1.
                TotalRecs = 0
                While dr.Read()
                    TotalRecs += 1
                End While
                dr.Close()
                dr = Conn.GetDataReader(sSql)
            End If

            ' Call Recordset Selected event
            ApplicationDetails.Recordset_Selected(dr)
            ' The returned reader is not closed here, and Recordset_Selected has already seen it.
            Return dr
        End Function

        ' Load row based on key values
        Public Function LoadRow() As Boolean
            ' Loads the single row chosen by KeyFilter, which Row_Selecting may rewrite, into the
            ' field objects, and leaves CurrentFilter set to that filter. It returns False when no
            ' row matches or on any exception.
            Dim sFilter As String = ApplicationDetails.KeyFilter
            Dim dr As SqlDataReader = Nothing

            ' Call Row Selecting event
            ApplicationDetails.Row_Selecting(sFilter)

            ' Load SQL based on filter
            ApplicationDetails.CurrentFilter = sFilter
            Dim sSql As String = ApplicationDetails.SQL
            Try
                ' A reader from GetTempDataReader is paired with CloseTempDataReader, which the
                ' Finally block calls on every path, including both returns.
                dr = Conn.GetTempDataReader(sSql)
                If Not dr.Read() Then
                    Return False
                Else
                    LoadRowValues(dr) ' Load row values
                    Return True ' LoadRow
                End If
            Catch
                Return False
            Finally
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As SqlDataReader)
            Dim row As System.Collections.Specialized.OrderedDictionary
            ' A Nothing reader leaves every field as it was. Otherwise the reader must already be
            ' on a row; GetRow copies it into an ordered dictionary, which Row_Selected can change
            ' before the values are assigned.
            If dr Is Nothing Then Exit Sub
            row = Conn.GetRow(dr)

            ' Call Row Selected event
            ApplicationDetails.Row_Selected(row)
            ApplicationDetails.DetailsID.DbValue = row("DetailsID")
            ApplicationDetails.ApplicationID.DbValue = row("ApplicationID")
            ApplicationDetails.Tittle_AR.DbValue = row("Tittle_AR")
            ApplicationDetails.Tittle_EN.DbValue = row("Tittle_EN")
            ApplicationDetails.TabName_AR.DbValue = row("TabName_AR")
            ApplicationDetails.TabName_EN.DbValue = row("TabName_EN")
            ' The photo column goes into the upload helper's DbValue, not the field's own.
            ApplicationDetails.Photo.Upload.DbValue = row("Photo")
            ApplicationDetails.PhotoCaption_AR.DbValue = row("PhotoCaption_AR")
            ApplicationDetails.PhotoCaption_EN.DbValue = row("PhotoCaption_EN")
            ApplicationDetails.Description_AR.DbValue = row("Description_AR")
            ApplicationDetails.Description_EN.DbValue = row("Description_EN")
            ApplicationDetails.Sort.DbValue = row("Sort")
            ' Show is stored as the string 1 or 0, whatever the column's type; RenderRow compares
            ' against 1.
            ApplicationDetails.Show.DbValue = IIf(ew_ConvertToBool(row("Show")), "1", "0")
            ApplicationDetails.UserID_Add.DbValue = row("UserID_Add")
            ApplicationDetails.Date_Add.DbValue = row("Date_Add")
            ApplicationDetails.UserID_Edit.DbValue = row("UserID_Edit")
            ApplicationDetails.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        ' Load old record
        Public Function LoadOldRecord() As Boolean

            ' Load old record based on key
            Dim bValidKey As Boolean = True
            ' A non-empty DetailsID key is copied into the field before CurrentFilter is set from
            ' KeyFilter; an empty key returns False with OldRecordset set to Nothing.
            If (ew_NotEmpty(ApplicationDetails.GetKey("DetailsID"))) Then
                ApplicationDetails.DetailsID.CurrentValue = ApplicationDetails.GetKey("DetailsID") ' DetailsID
            Else
                bValidKey = False
            End If
            If (bValidKey) Then
                ApplicationDetails.CurrentFilter = ApplicationDetails.KeyFilter
                Dim sSql As String = ApplicationDetails.SQL
                OldRecordset = Conn.GetTempDataReader(sSql)
                If OldRecordset IsNot Nothing Then
                    ' Load row values
                    If OldRecordset.Read() Then
                        LoadRowValues(OldRecordset)
                        Return True
                    End If
                End If
            Else
                OldRecordset = Nothing
            End If
            Return bValidKey
        End Function

        ' Render row values based on field settings
        Public Sub RenderRow()

            ' Initialize URLs
            ViewUrl = ApplicationDetails.ViewUrl
            ' Per-row URLs are copied from the table object at the start of each call, so they
            ' match whichever row it currently holds.
            EditUrl = ApplicationDetails.EditUrl
            InlineEditUrl = ApplicationDetails.InlineEditUrl
            CopyUrl = ApplicationDetails.CopyUrl
            InlineCopyUrl = ApplicationDetails.InlineCopyUrl
            DeleteUrl = ApplicationDetails.DeleteUrl

            ' Call Row_Rendering event
            ApplicationDetails.Row_Rendering()

            ' Only view rows get display values; other row types just pass through the rendering
            ' events.
            If (ApplicationDetails.RowType = EW_ROWTYPE_VIEW) Then ' View row

                ' ApplicationID
                If ew_NotEmpty(ApplicationDetails.ApplicationID.CurrentValue) Then
                    ' ApplicationID is shown as the ApplicationName of its Application row. With
                    ' no match the raw ID is shown, and an empty ID shows DBNull.
                    sFilterWrk = "[ApplicationID] = " & ew_AdjustSql(ApplicationDetails.ApplicationID.CurrentValue) & ""
                    sSqlWrk = "SELECT [ApplicationName] FROM [dbo].[Application]"
                    sWhereWrk = ""
                    ' sWhereWrk always starts empty here, so the query becomes SELECT
                    ' [ApplicationName] FROM [dbo].[Application] WHERE ([ApplicationID] = <value>)
                    ' ORDER BY [ApplicationName] Asc, with ew_AdjustSql applied to the value.
                    If (sFilterWrk <> "") Then
                        If sWhereWrk <> "" Then sWhereWrk += " AND "
                        sWhereWrk = sWhereWrk & "(" & sFilterWrk & ")"
                    End If
                    If (sWhereWrk <> "") Then
                        sSqlWrk = sSqlWrk & " WHERE " & sWhereWrk
                    End If
                    sSqlWrk += " ORDER BY [ApplicationName] Asc"
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    ' Only the first returned row is used, and the temporary reader is closed
                    ' right after.
                    If drWrk.Read() Then
                        ApplicationDetails.ApplicationID.ViewValue = drWrk("ApplicationName")
                    Else
                        ApplicationDetails.ApplicationID.ViewValue = ApplicationDetails.ApplicationID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    ApplicationDetails.ApplicationID.ViewValue = DBNull.Value
                End If
                ApplicationDetails.ApplicationID.ViewCustomAttributes = ""

                ' Tittle_AR
                ApplicationDetails.Tittle_AR.ViewValue = ApplicationDetails.Tittle_AR.CurrentValue
                ApplicationDetails.Tittle_AR.ViewCustomAttributes = ""

                ' Tittle_EN
                ApplicationDetails.Tittle_EN.ViewValue = ApplicationDetails.Tittle_EN.CurrentValue
                ApplicationDetails.Tittle_EN.ViewCustomAttributes = ""

                ' TabName_AR
                ApplicationDetails.TabName_AR.ViewValue = ApplicationDetails.TabName_AR.CurrentValue
                ApplicationDetails.TabName_AR.ViewCustomAttributes = ""

                ' TabName_EN
                ApplicationDetails.TabName_EN.ViewValue = ApplicationDetails.TabName_EN.CurrentValue
                ApplicationDetails.TabName_EN.ViewCustomAttributes = ""

                ' Photo
                If Not IsDBNull(ApplicationDetails.Photo.Upload.DbValue) Then
                    ' The photo shows its stored database value as it is, or empty text for
                    ' DBNull.
                    ApplicationDetails.Photo.ViewValue = ApplicationDetails.Photo.Upload.DbValue
                Else
                    ApplicationDetails.Photo.ViewValue = ""
                End If
                ApplicationDetails.Photo.ViewCustomAttributes = ""

                ' PhotoCaption_AR
                ApplicationDetails.PhotoCaption_AR.ViewValue = ApplicationDetails.PhotoCaption_AR.CurrentValue
                ApplicationDetails.PhotoCaption_AR.ViewCustomAttributes = ""

                ' PhotoCaption_EN
                ApplicationDetails.PhotoCaption_EN.ViewValue = ApplicationDetails.PhotoCaption_EN.CurrentValue
                ApplicationDetails.PhotoCaption_EN.ViewCustomAttributes = ""

                ' Sort
                ApplicationDetails.Sort.ViewValue = ApplicationDetails.Sort.CurrentValue
                ApplicationDetails.Sort.ViewCustomAttributes = ""

                ' Show
                If Convert.ToString(ApplicationDetails.Show.CurrentValue) = "1" Then
                    ' A Show value of 1 displays tag caption 1 and anything else displays caption
                    ' 2, falling back to Y and N when the caption is empty.
                    ApplicationDetails.Show.ViewValue = IIf(ApplicationDetails.Show.FldTagCaption(1) <> "", ApplicationDetails.Show.FldTagCaption(1), "Y")
                Else
                    ApplicationDetails.Show.ViewValue = IIf(ApplicationDetails.Show.FldTagCaption(2) <> "", ApplicationDetails.Show.FldTagCaption(2), "N")
                End If
                ApplicationDetails.Show.ViewCustomAttributes = ""

                ' UserID_Add
                If ew_NotEmpty(ApplicationDetails.UserID_Add.CurrentValue) Then
                    ' Same lookup pattern as ApplicationID, but it reads Users.FullName and has no
                    ' ORDER BY; with no match the raw user ID is shown.
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(ApplicationDetails.UserID_Add.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If (sFilterWrk <> "") Then
                        If sWhereWrk <> "" Then sWhereWrk += " AND "
                        sWhereWrk = sWhereWrk & "(" & sFilterWrk & ")"
                    End If
                    If (sWhereWrk <> "") Then
                        sSqlWrk = sSqlWrk & " WHERE " & sWhereWrk
                    End If
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read() Then
                        ApplicationDetails.UserID_Add.ViewValue = drWrk("FullName")
                    Else
                        ApplicationDetails.UserID_Add.ViewValue = ApplicationDetails.UserID_Add.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    ApplicationDetails.UserID_Add.ViewValue = DBNull.Value
                End If
                ApplicationDetails.UserID_Add.ViewCustomAttributes = ""

                ' Date_Add
                ApplicationDetails.Date_Add.ViewValue = ApplicationDetails.Date_Add.CurrentValue
                ' The value is copied first and then formatted in place.
                ApplicationDetails.Date_Add.ViewValue = ew_FormatDateTime(ApplicationDetails.Date_Add.ViewValue, 11)
                ApplicationDetails.Date_Add.ViewCustomAttributes = ""

                ' UserID_Edit
                If ew_NotEmpty(ApplicationDetails.UserID_Edit.CurrentValue) Then
                    ' Same Users lookup as UserID_Add, for the user who last edited the row.
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(ApplicationDetails.UserID_Edit.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If (sFilterWrk <> "") Then
                        If sWhereWrk <> "" Then sWhereWrk += " AND "
                        sWhereWrk = sWhereWrk & "(" & sFilterWrk & ")"
                    End If
                    If (sWhereWrk <> "") Then
                        sSqlWrk = sSqlWrk & " WHERE " & sWhereWrk
                    End If
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read() Then
                        ApplicationDetails.UserID_Edit.ViewValue = drWrk("FullName")
                    Else
                        ApplicationDetails.UserID_Edit.ViewValue = ApplicationDetails.UserID_Edit.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    ApplicationDetails.UserID_Edit.ViewValue = DBNull.Value
                End If
                ApplicationDetails.UserID_Edit.ViewCustomAttributes = ""

                ' Date_Edit
                ApplicationDetails.Date_Edit.ViewValue = ApplicationDetails.Date_Edit.CurrentValue
                ApplicationDetails.Date_Edit.ViewValue = ew_FormatDateTime(ApplicationDetails.Date_Edit.ViewValue, 11)
                ApplicationDetails.Date_Edit.ViewCustomAttributes = ""

                ' View refer script
                ' ApplicationID

                ApplicationDetails.ApplicationID.LinkCustomAttributes = ""
                ' Link attributes, href and tooltip are blanked for the same nine fields that
                ' SetUpSortOrder sorts.
                ApplicationDetails.ApplicationID.HrefValue = ""
                ApplicationDetails.ApplicationID.TooltipValue = ""

                ' Tittle_AR
                ApplicationDetails.Tittle_AR.LinkCustomAttributes = ""
                ApplicationDetails.Tittle_AR.HrefValue = ""
                ApplicationDetails.Tittle_AR.TooltipValue = ""

                ' Tittle_EN
                ApplicationDetails.Tittle_EN.LinkCustomAttributes = ""
                ApplicationDetails.Tittle_EN.HrefValue = ""
                ApplicationDetails.Tittle_EN.TooltipValue = ""

                ' TabName_AR
                ApplicationDetails.TabName_AR.LinkCustomAttributes = ""
                ApplicationDetails.TabName_AR.HrefValue = ""
                ApplicationDetails.TabName_AR.TooltipValue = ""

                ' TabName_EN
                ApplicationDetails.TabName_EN.LinkCustomAttributes = ""
                ApplicationDetails.TabName_EN.HrefValue = ""
                ApplicationDetails.TabName_EN.TooltipValue = ""

                ' PhotoCaption_AR
                ApplicationDetails.PhotoCaption_AR.LinkCustomAttributes = ""
                ApplicationDetails.PhotoCaption_AR.HrefValue = ""
                ApplicationDetails.PhotoCaption_AR.TooltipValue = ""

                ' PhotoCaption_EN
                ApplicationDetails.PhotoCaption_EN.LinkCustomAttributes = ""
                ApplicationDetails.PhotoCaption_EN.HrefValue = ""
                ApplicationDetails.PhotoCaption_EN.TooltipValue = ""

                ' Sort
                ApplicationDetails.Sort.LinkCustomAttributes = ""
                ApplicationDetails.Sort.HrefValue = ""
                ApplicationDetails.Sort.TooltipValue = ""

                ' Show
                ApplicationDetails.Show.LinkCustomAttributes = ""
                ApplicationDetails.Show.HrefValue = ""
                ApplicationDetails.Show.TooltipValue = ""
            End If

            ' Call Row Rendered event
            If ApplicationDetails.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                ' Row_Rendered is skipped only for the aggregate-init row type.
                ApplicationDetails.Row_Rendered()
            End If
        End Sub

        ' Set up export options
        Public Sub SetupExportOptions()
            ' Eight export links are added, and only print is visible. Each links to PageUrl with
            ' export=<type>, except email, which opens a client-side dialog for the form
            ' fApplicationDetailslist.
            Dim item As cListOption

            ' Printer friendly
            item = ExportOptions.Add("print")
            item.Body = "<a href=""" & ExportPrintUrl & """>" & Language.Phrase("PrinterFriendly") & "</a>"
            item.Visible = True

            ' Export to Excel
            item = ExportOptions.Add("excel")
            item.Body = "<a href=""" & ExportExcelUrl & """>" & Language.Phrase("ExportToExcel") & "</a>"
            item.Visible = False

            ' Export to Word
            item = ExportOptions.Add("word")
            item.Body = "<a href=""" & ExportWordUrl & """>" & Language.Phrase("ExportToWord") & "</a>"
            item.Visible = False

            ' Export to Html
            item = ExportOptions.Add("html")
            item.Body = "<a href=""" & ExportHtmlUrl & """>" & Language.Phrase("ExportToHtml") & "</a>"
            item.Visible = False

            ' Export to Xml
            item = ExportOptions.Add("xml")
            item.Body = "<a href=""" & ExportXmlUrl & """>" & Language.Phrase("ExportToXml") & "</a>"
            item.Visible = False

            ' Export to Csv
            item = ExportOptions.Add("csv")
            item.Body = "<a href=""" & ExportCsvUrl & """>" & Language.Phrase("ExportToCsv") & "</a>"
            item.Visible = False

            ' Export to Pdf
            item = ExportOptions.Add("pdf")
            item.Body = "<a href=""" & ExportPdfUrl & """>" & Language.Phrase("ExportToPDF") & "</a>"
            item.Visible = False

            ' Export to Email
            item = ExportOptions.Add("email")
            item.Body = "<a name=""emf_ApplicationDetails"" id=""emf_ApplicationDetails"" href=""javascript:void(0)"" onclick=""ew_EmailDialogShow({lnk:'emf_ApplicationDetails',hdr:ewLanguage.Phrase('ExportToEmail'),f:ew_GetForm('fApplicationDetailslist'),sel:false})"">" & Language.Phrase("ExportToEmail") & "</a>"
            item.Visible = False

            ' Hide options for export
            If ew_NotEmpty(ApplicationDetails.Export) OrElse ew_NotEmpty(ApplicationDetails.CurrentAction) Then
                ' Any export or any current action hides every export link, a broader test than
                ' Page_Main's, which looks only at export, gridadd and gridedit.
                ExportOptions.HideAllOptions()
            End If
        End Sub

        ' Set up master/detail based on QueryString
        Public Sub SetUpMasterParms()
            ' Only a non-empty showmaster is examined, and Application is the only master handled.
            ' Its ApplicationID from the query string is copied to both tables' QueryStringValue
            ' and stored as the detail field's SessionValue; a missing or non-numeric ID makes the
            ' master invalid.
            Dim bValidMaster As Boolean = False

            ' Get the keys for master table
            Dim sMasterTblVar As String = ""
            If (ew_Get("showmaster") <> "") Then
                sMasterTblVar = ew_Get("showmaster")
                If (sMasterTblVar = "") Then
                    bValidMaster = True
                    DbMasterFilter = ""
                    DbDetailFilter = ""
                End If

                ' Process Application master table
                If (sMasterTblVar = "Application") Then
                    bValidMaster = True
                    If ew_Get("ApplicationID") <> "" Then
                        Application.ApplicationID.QueryStringValue = ew_Get("ApplicationID")
                        ApplicationDetails.ApplicationID.QueryStringValue = Application.ApplicationID.QueryStringValue ' DP QueryString
                        ApplicationDetails.ApplicationID.SessionValue = ApplicationDetails.ApplicationID.QueryStringValue ' DP Session
                        If Not IsNumeric(Application.ApplicationID.QueryStringValue) Then
                            bValidMaster = False
                        End If
                    Else
                        bValidMaster = False
                    End If
                End If
            End If
            If (bValidMaster) Then
                ' For a valid master, the master table name is saved and paging restarts at 1. For
                ' example, showmaster=Application&ApplicationID=3 sets CurrentMasterTable to
                ' Application and the start to 1, while ApplicationID=abc leaves
                ' CurrentMasterTable as it was.
                ApplicationDetails.CurrentMasterTable = sMasterTblVar
                StartRec = 1
                ApplicationDetails.StartRecordNumber = StartRec
                If sMasterTblVar <> "Application" Then
                    If (ApplicationDetails.ApplicationID.QueryStringValue = "") Then
                        ApplicationDetails.ApplicationID.SessionValue = ""
                    End If
                End If
            End If
            ' The filters are read back from the table object on every call, whether or not the
            ' master was valid.
            DbMasterFilter = ApplicationDetails.MasterFilter ' Get master filter
            DbDetailFilter = ApplicationDetails.DetailFilter ' Get detail filter
        End Sub

#Region "Export functions"
        ' Export PDF
        Sub ExportPDF(ByVal html As String)
            ' Temporary images are deleted, a fixed notice is written in place of a PDF, and then
            ' ew_End is called.
            ew_DeleteTmpImages() ' Delete temp images
            ew_Write("Missing PDF Export extension.")
            ew_End()
        End Sub

#End Region
#Region "Page Class Event"
        ' Page_Load event
        Public Sub Page_Load()
        End Sub

        ' Page_Unload event
        Public Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Public Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        ' Parameters:
        '   msg - MessageText
        ' type - MessageType: "success" / "failure"
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        ' Page Data Rendering event
        Public Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Public Sub Page_DataRendered(ByRef footer As String)
        End Sub

        ' Form Custom Validate event
        Public Function Form_CustomValidate(ByRef CustomError As String) As Boolean
            ' Return error message in CustomError
            Return True
        End Function

        ' ListOptions Load event
        Public Sub ListOptions_Load()
        End Sub

        ' ListOptions Rendered event
        Public Sub ListOptions_Rendered()
        End Sub

#End Region
    End Class

#End Region

End Class
