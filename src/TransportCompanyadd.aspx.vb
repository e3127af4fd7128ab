' Handles the add form for TransportCompany records. The outer page builds a cTransportCompany_add
' object on load, which checks login and add permission. The form then starts blank, starts
' pre-filled from an existing record named by the TransportCompanyID query value (copy mode), or,
' when the form posts an a_add action, reads, validates and inserts the posted values. The chosen
' action lives in TransportCompany.CurrentAction ("I" blank, "C" copy, "A" add); Page_Main
' dispatches on it, and RenderRow then turns field values into edit values for the form. Status
' text travels between requests in three session entries, and Page_Terminate is the one cleanup
' path: it runs the unload hooks, disposes the connection and table objects, and redirects when
' given a URL.
#Region "Imports"
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
#End Region

Partial Public Class TransportCompanyadd
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public TransportCompany_add As cTransportCompany_add

#Region "Page_Load"

    '
    ' Page load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Order matters here. The page object must exist and be registered as CurrentPage before
        ' Page_Init, because Page_Init may redirect to the login or list page. Page_Main runs only
        ' after buffering and the header are set up.
        TransportCompany_add = New cTransportCompany_add(Me)
        CurrentPage = TransportCompany_add
        TransportCompany_add.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        TransportCompany_add.Page_Main()
    End Sub

    '
    ' Page unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        ' The page object can be Nothing if Page_Load never ran. Dispose goes through
        ' Page_Terminate with an empty URL, so cleanup happens without a redirect.
        If Not TransportCompany_add Is Nothing Then
            TransportCompany_add.Dispose()
        End If
    End Sub
#End Region

#Region "Page Class"

    '
    ' Page class
    '
    Class cTransportCompany_add
        Inherits AspNetMakerPage
        Implements IDisposable

        ' Private members
        Private RsWrk As ArrayList
        ''' <summary>
        ''' Scratch fields for the page object; RenderRow reuses alwrk and odwrk to build the option
        ''' list for the Show field.
        ''' </summary>
        Private drWrk As DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        Private arwrk() As String
        Private alwrk As ArrayList
        Private odwrk As OrderedDictionary
        Private armultiwrk() As String

        ' Message
        Public Shadows Property Message() As String
            Get
                ' The getter returns the raw session entry, which is Nothing until something has
                ' been stored under this key.
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                ' The setter does not assign v directly. It reads the stored text, hands it
                ' together with v to ew_AddMessage, and stores the resulting sv back, so the
                ' session entry becomes whatever ew_AddMessage makes of both.
                Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sv, v)
                ew_Session("Travel_System_Centralized_Message") = sv
            End Set
        End Property

        ' Failure message
        Public Shadows Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                ' Same pattern as Message, but for the failure entry, which ShowMessage prints
                ' last with the ewErrorMessage class.
                Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sv, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sv
            End Set
        End Property

        ' Success message
        Public Shadows Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                ' Same pattern as Message, for the success entry that is set after a successful
                ' insert and shown on the page the user is redirected to.
                Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sv, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sv
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            ' Messages are handled in a fixed order: general, then success, then failure. Each is
            ' first passed to the Message_Showing hook with its type, and because msg is passed
            ' ByRef the hook can rewrite or blank it.
            Dim msg As String = Message
            Message_Showing(msg, "")
            If ew_NotEmpty(msg) Then
                ew_Write("<p class=""ewMessage"">" & msg & "</p>")
                ' A session entry is cleared only after its text was written, so each message is
                ' shown once. An empty message leaves its entry untouched.
                ew_Session("Travel_System_Centralized_Message") = ""
            End If
            Dim okmsg As String = SuccessMessage
            Message_Showing(okmsg, "success")
            If ew_NotEmpty(okmsg) Then
                ew_Write("<p class=""ewSuccessMessage"">" & okmsg & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = ""
            End If
            Dim errmsg As String = FailureMessage
            Message_Showing(errmsg, "failure")
            If ew_NotEmpty(errmsg) Then
                ew_Write("<p class=""ewErrorMessage"">" & errmsg & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = ""
            End If
        End Sub

        ' -----------------------
        '  Page Urls
        ' -----------------------
        ' Page URL
        Public ReadOnly Property PageUrl() As String
            Get
                ' Example: with UseTokenInUrl on and TableVar equal to V, the result is the
                ' current page name followed by "?t=V&", ready for more parameters. With it off
                ' the result simply ends in "?".
                Dim sUrl As String = ew_CurrentPage() & "?"
                If TransportCompany.UseTokenInUrl Then sUrl &= "t=" & TransportCompany.TableVar & "&" ' Add page token
                Return sUrl
            End Get
        End Property

#Region "Page Common Routines"

        ' Show Page Header
        Public Sub ShowPageHeader()
            ' PageHeader starts empty, so nothing is written unless the Page_DataRendering hook or
            ' other code fills it in.
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            ' Mirrors ShowPageHeader, using PageFooter and the Page_DataRendered hook instead.
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ' Validate page request
        Public Function IsPageRequest() As Boolean
            ' Without token mode every request counts as valid.
            If TransportCompany.UseTokenInUrl Then
                Dim bValidRequest As Boolean = False
                If Not ObjForm Is Nothing Then
                    ' The posted "t" value is checked first, then a non-empty query-string "t"
                    ' overrides it. A form value that matches TableVar still fails if the query
                    ' string carries a different token, and with neither present the result stays
                    ' False.
                    bValidRequest = (TransportCompany.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    bValidRequest = (TransportCompany.TableVar = ew_Get("t"))
                End If
                Return bValidRequest
            Else
                Return True
            End If
        End Function

#End Region

        Public Shadows ReadOnly Property AspNetPage() As TransportCompanyadd
            Get
                ' m_ParentPage is set from the constructor argument, so this cast succeeds only
                ' when that argument really is a TransportCompanyadd page.
                Return CType(m_ParentPage, TransportCompanyadd)
            End Get
        End Property

        ' Table object (TransportCompany)
        Public Property TransportCompany() As cTransportCompany
            Get
                ' Table objects are stored on the parent page, not on this object, so they are
                ' shared with anything else that reads ParentPage.TransportCompany or
                ' ParentPage.Users.
                Return ParentPage.TransportCompany
            End Get
            Set(ByVal v As cTransportCompany)
                ParentPage.TransportCompany = v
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

        ' Page main
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' Initialize
            MyBase.New()
            ' The page ID "add" and the object names identify this page object to the shared base
            ' class.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "add"
            m_PageObjName = "TransportCompany_add"
            m_PageObjTypeName = "cTransportCompany_add"

            ' Language object
            If Language Is Nothing Then
                ' Language and the two table objects are created only when the parent does not
                ' already hold them, so an existing instance is reused rather than replaced.
                Language = New cLanguage(Me)
            End If

            ' Table object (TransportCompany)
            If TransportCompany Is Nothing Then
                TransportCompany = New cTransportCompany(Me)
            End If

            ' Table object (Users)
            If Users Is Nothing Then
                Users = New cUsers(Me)
            End If

            ' Initialize table object
            m_TableName = "TransportCompany"
            ' Both m_Table and CurrentTable point at the TransportCompany object, which the base
            ' class and the rendering code then work with.
            m_Table = TransportCompany

            ' Initialize table object
            CurrentTable = TransportCompany

            ' Open Connection
            If Conn Is Nothing Then Conn = New cConnection
        End Sub

        ' Page_Init
        Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' AutoLogin gets one try before the request is sent to login.aspx, and SaveLastUrl
            ' records the current URL first.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' The user level for this table is loaded between the two permission hooks. Login is
            ' checked again afterwards because the hooks and the level load run in between.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A logged-in user without add permission is sent to the list page rather than to
            ' login.
            If Not Security.CanAdd Then
                Security.SaveLastUrl()
                Page_Terminate("TransportCompanylist.aspx")
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for a logged-in user, between its two hooks.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New cFormObj

            ' Page Load event
            ParentPage.Page_Loading()
            ' The form object is created before Page_Load, so the hook can already read posted
            ' values.
            Page_Load()
        End Sub

#Region "Form CustomValidate event"

        ' Form Custom Validate event
        Function Form_CustomValidate(ByRef CustomError As String) As Boolean

            '   Return error message in CustomError
            Return True
        End Function
#End Region

        ' Destructor
        Sub Dispose() Implements IDisposable.Dispose
            ' Passing an empty URL runs the full cleanup in Page_Terminate without redirecting.
            Page_Terminate("") ' Clean up page
        End Sub

        ''' <summary>
        ''' Filled in by hooks or other code before ShowPageHeader and ShowPageFooter write them
        ''' out.
        ''' </summary>
        Public PageHeader As String = ""
        Public PageFooter As String = ""
        Public DbMasterFilter As String
        Public DbDetailFilter As String
        Public Priv As Integer

        ' Page_Terminate
        Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event
            ParentPage.Page_Unloaded()

            ' Go To url if specified
            Page_Redirecting(url)

            ' Close Connection
            Conn.Dispose()

            ' Clean up table object
            TransportCompany.Dispose()

            ' Clean up user table object
            Users.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                ' url reaches this point after the Page_Redirecting hook, which receives it ByRef
                ' and so can change or blank the target. Buffered output is cleared so no partial
                ' page reaches the browser, and Response.Redirect with one argument ends the
                ' request, so code after a Page_Terminate call with a URL does not run.
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub
        ' Private members for Add page
        Public OldRecordset As SqlDataReader = Nothing
        ''' <summary>
        ''' True when the page starts from an existing record. On a first request it is set from the
        ''' query-string key; on a post it comes from LoadOldRecord.
        ''' </summary>
        Public CopyRecord As Boolean

        ' Page main processing
        Sub Page_Main()

            ' Process form if post back
            If ew_NotEmpty(ObjForm.GetValue("a_add")) Then
                ' A non-empty a_add marks a post. Its value becomes the action that the Select
                ' Case below acts on.
                TransportCompany.CurrentAction = ObjForm.GetValue("a_add") ' Get form action
                ' LoadOldRecord runs before LoadFormValues, so the fields are first filled from
                ' the stored record and the posted values are then read on top.
                CopyRecord = LoadOldRecord() ' Load old recordset
                LoadFormValues() ' Load form values

                ' Validate form
                If Not ValidateForm() Then
                    ' Resetting the action to "I" makes the Select Case do nothing. The same form
                    ' is then rendered again with the posted values and the collected validation
                    ' error.
                    TransportCompany.CurrentAction = "I" ' Form error, reset action
                    TransportCompany.EventCancelled = True
                    RestoreFormValues() ' Restore form values
                    FailureMessage = gsFormError ' Set form error message
                End If
            Else ' Not post back

                ' Load key values from QueryString
                CopyRecord = True
                ' Example: a request with TransportCompanyID=5 stores 5 as the key and enters copy
                ' mode, so the form opens pre-filled from record 5. Without the parameter the key
                ' is cleared and a blank form with default values is shown.
                If ew_Get("TransportCompanyID") <> "" Then
                    TransportCompany.TransportCompanyID.QueryStringValue = ew_Get("TransportCompanyID")
                    TransportCompany.SetKey("TransportCompanyID", TransportCompany.TransportCompanyID.CurrentValue) ' Set up key
                Else
                    TransportCompany.SetKey("TransportCompanyID", "") ' Clear key
                    CopyRecord = False
                End If
                If CopyRecord Then
                    TransportCompany.CurrentAction = "C" ' Copy record
                Else
                    TransportCompany.CurrentAction = "I" ' Display blank record
                    LoadDefaultValues() ' Load default values
                End If
            End If

            ' Perform action based on action code
            Select Case TransportCompany.CurrentAction
                Case "I" ' Blank record, no action required
                Case "C" ' Copy an existing record
                    ' A key that matches no row sends the user back to the list page with the
                    ' NoRecord message.
                    If Not LoadRow() Then ' Load row
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                        Page_Terminate("TransportCompanylist.aspx") ' No matching record, return to list
                    End If
                Case "A" ' Add new record
                    TransportCompany.SendEmail = True ' Send email on add success
                    ' The record loaded by LoadOldRecord is turned into a row dictionary and
                    ' passed to AddRow, which hands it to the insert hooks.
                    If AddRow(Conn.GetRow(OldRecordset)) Then ' Add successful
                        SuccessMessage = Language.Phrase("AddSuccess") ' Set up success message
                        Dim sReturnUrl As String = TransportCompany.ReturnUrl
                        ' On success Page_Terminate redirects, so the rendering below never runs
                        ' after a completed add. A return address that names the view page is
                        ' swapped for ViewUrl.
                        If ew_GetPageName(sReturnUrl) = "TransportCompanyview.aspx" Then
                            sReturnUrl = TransportCompany.ViewUrl ' View paging, return to view page with keyurl directly
                        End If
                        Page_Terminate(sReturnUrl) ' Clean up and return
                    Else
                        ' AddRow has already set FailureMessage. The posted values are put back so
                        ' the user can correct and resend them.
                        TransportCompany.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Add failed, restore form values
                    End If
            End Select

            ' Render row based on row type
            TransportCompany.RowType = EW_ROWTYPE_ADD ' Render add type

            ' Render row
            TransportCompany.ResetAttrs()
            ' RowType is set to the add type just before rendering, so RenderRow takes its add
            ' branch whichever action ran.
            RenderRow()
        End Sub

        ' Get upload files
        Sub GetUploadFiles()
            Dim confirmPage As Boolean
            ' The form index is saved and restored, so reading the first row's a_confirm value
            ' does not change which row later reads use.
            Dim oldIndex As Integer = ObjForm.Index

            ' Get upload data
            ObjForm.Index = 0
            confirmPage = ew_NotEmpty(ObjForm.GetValue("a_confirm"))
            ObjForm.Index = oldIndex
        End Sub

        ' Load default values
        Sub LoadDefaultValues()
            ' Every editable field starts as DBNull with its old value equal to the current one,
            ' so a blank form shows empty inputs. TransportCompanyID is not touched here.
            TransportCompany.TransportCompanyName.CurrentValue = System.DBNull.Value
            TransportCompany.TransportCompanyName.OldValue = TransportCompany.TransportCompanyName.CurrentValue
            TransportCompany.Sort.CurrentValue = System.DBNull.Value
            TransportCompany.Sort.OldValue = TransportCompany.Sort.CurrentValue
            TransportCompany.Show.CurrentValue = System.DBNull.Value
            TransportCompany.Show.OldValue = TransportCompany.Show.CurrentValue
            TransportCompany.UserID_Add.CurrentValue = System.DBNull.Value
            TransportCompany.UserID_Add.OldValue = TransportCompany.UserID_Add.CurrentValue
            TransportCompany.Date_Add.CurrentValue = System.DBNull.Value
            TransportCompany.Date_Add.OldValue = TransportCompany.Date_Add.CurrentValue
            TransportCompany.UserID_Edit.CurrentValue = System.DBNull.Value
            TransportCompany.UserID_Edit.OldValue = TransportCompany.UserID_Edit.CurrentValue
            TransportCompany.Date_Edit.CurrentValue = System.DBNull.Value
            TransportCompany.Date_Edit.OldValue = TransportCompany.Date_Edit.CurrentValue
        End Sub

        ' Load form values
        Sub LoadFormValues()
            ' A field marked as a detail key keeps its existing value and is not read from the
            ' form.
            If Not TransportCompany.TransportCompanyName.FldIsDetailKey Then
                TransportCompany.TransportCompanyName.FormValue = ObjForm.GetValue("x_TransportCompanyName")
            End If
            If Not TransportCompany.Sort.FldIsDetailKey Then
                TransportCompany.Sort.FormValue = ObjForm.GetValue("x_Sort")
            End If
            If Not TransportCompany.Show.FldIsDetailKey Then
                TransportCompany.Show.FormValue = ObjForm.GetValue("x_Show")
            End If
            If Not TransportCompany.UserID_Add.FldIsDetailKey Then
                TransportCompany.UserID_Add.FormValue = ObjForm.GetValue("x_UserID_Add")
            End If
            If Not TransportCompany.Date_Add.FldIsDetailKey Then
                TransportCompany.Date_Add.FormValue = ObjForm.GetValue("x_Date_Add")
                ' The date is converted only when the field was actually posted. FormValue is
                ' assigned first and the conversion then works on CurrentValue.
                If ObjForm.HasValue("x_Date_Add") Then
                    TransportCompany.Date_Add.CurrentValue = ew_UnformatDateTime(TransportCompany.Date_Add.CurrentValue, 8) ' ApplicationTime
                End If
            End If
            If Not TransportCompany.UserID_Edit.FldIsDetailKey Then
                TransportCompany.UserID_Edit.FormValue = ObjForm.GetValue("x_UserID_Edit")
            End If
            If Not TransportCompany.Date_Edit.FldIsDetailKey Then
                TransportCompany.Date_Edit.FormValue = ObjForm.GetValue("x_Date_Edit")
                If ObjForm.HasValue("x_Date_Edit") Then
                    TransportCompany.Date_Edit.CurrentValue = ew_UnformatDateTime(TransportCompany.Date_Edit.CurrentValue, 8) ' ApplicationTime
                End If
            End If
        End Sub

        ' Restore form values
        Sub RestoreFormValues()
            ' LoadOldRecord runs first, then every field is overwritten with its posted value, so
            ' the form shows what the user entered. TransportCompanyID is also taken from its
            ' FormValue, which LoadFormValues does not set.
            LoadOldRecord()
            TransportCompany.TransportCompanyName.CurrentValue = TransportCompany.TransportCompanyName.FormValue
            TransportCompany.Sort.CurrentValue = TransportCompany.Sort.FormValue
            TransportCompany.Show.CurrentValue = TransportCompany.Show.FormValue
            TransportCompany.UserID_Add.CurrentValue = TransportCompany.UserID_Add.FormValue
            TransportCompany.Date_Add.CurrentValue = TransportCompany.Date_Add.FormValue
            ' Unlike LoadFormValues, the date conversion here runs whether or not the field was
            ' posted.
            TransportCompany.Date_Add.CurrentValue = ew_UnformatDateTime(TransportCompany.Date_Add.CurrentValue, 8) ' ApplicationTime
            TransportCompany.UserID_Edit.CurrentValue = TransportCompany.UserID_Edit.FormValue
            TransportCompany.Date_Edit.CurrentValue = TransportCompany.Date_Edit.FormValue
            TransportCompany.Date_Edit.CurrentValue = ew_UnformatDateTime(TransportCompany.Date_Edit.CurrentValue, 8) ' ApplicationTime
            TransportCompany.TransportCompanyID.CurrentValue = TransportCompany.TransportCompanyID.FormValue
        End Sub

        ' Load row values
        Function LoadRow() As Boolean

            ' Call Row Selecting event
            Dim dr As SqlDataReader = Nothing
            ' The key filter is handed to the Row_Selecting hook before it becomes CurrentFilter,
            ' and the SQL is then built from that filter.
            Dim sFilter As String = TransportCompany.KeyFilter
            TransportCompany.Row_Selecting(sFilter)

            ' Set up filter (SQL WHERE clause) and get return SQL
            TransportCompany.CurrentFilter = sFilter
            Dim sSql As String = TransportCompany.SQL

            ' Load Row
            Try
                ' Only the first row read is used. Any exception becomes a False result, and the
                ' temporary reader is closed in every case by the Finally block.
                dr = Conn.GetTempDataReader(sSql)
                If Not dr.Read() Then ' No record
                    LoadRow = False
                    Exit Function
                End If
                LoadRowValues(dr)
                LoadRow = True
            Catch
                LoadRow = False
            Finally
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Load row values
        Sub LoadRowValues(ByRef dr As SqlDataReader)
            ' A Nothing reader leaves all field values unchanged.
            If dr Is Nothing Then Exit Sub

            ' Call Row Selected event
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' The Row_Selected hook sees the row before its values are copied into the fields.
            TransportCompany.Row_Selected(row)
            TransportCompany.TransportCompanyID.DbValue = row("TransportCompanyID")
            TransportCompany.TransportCompanyName.DbValue = row("TransportCompanyName")
            TransportCompany.Sort.DbValue = row("Sort")
            ' Show is stored as "1" or "0", which both the view text in RenderRow and the Show
            ' option list compare against.
            TransportCompany.Show.DbValue = IIf(ew_ConvertToBool(row("Show")), "1", "0")
            TransportCompany.UserID_Add.DbValue = row("UserID_Add")
            TransportCompany.Date_Add.DbValue = row("Date_Add")
            TransportCompany.UserID_Edit.DbValue = row("UserID_Edit")
            TransportCompany.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        ' Load old record
        Function LoadOldRecord() As Boolean

            ' Load key values from Session
            Dim bValidKey As Boolean = True
            ' The key comes from what SetKey stored on an earlier request, not from the current
            ' query string.
            If ew_NotEmpty(TransportCompany.GetKey("TransportCompanyID")) Then
                TransportCompany.TransportCompanyID.CurrentValue = TransportCompany.GetKey("TransportCompanyID") ' TransportCompany.TransportCompanyID.Visible = False (do not use)
            Else
                bValidKey = False
            End If

            ' Load old recordset
            If bValidKey Then
                ' Set up filter (SQL WHERE clause) and get return SQL
                TransportCompany.CurrentFilter = TransportCompany.KeyFilter
                Dim sSql As String = TransportCompany.SQL
                OldRecordset = Conn.GetTempDataReader(sSql)
                ' Returns True as soon as a row is found and loaded. If a key exists but no row
                ' matches, bValidKey still makes the result True. Only a missing key gives False,
                ' with OldRecordset set to Nothing.
                If Not OldRecordset Is Nothing AndAlso OldRecordset.Read() Then
                    LoadRowValues(OldRecordset)
                    Return True
                End If
            Else
                OldRecordset = Nothing
            End If
            Return bValidKey
        End Function

        ' Render row values based on field settings
        Sub RenderRow()

            ' Call Row Rendering event
            TransportCompany.Row_Rendering()

            ' View row
            If TransportCompany.RowType = EW_ROWTYPE_VIEW Then

                ' TransportCompanyID
                TransportCompany.TransportCompanyID.ViewValue = TransportCompany.TransportCompanyID.CurrentValue
                TransportCompany.TransportCompanyID.ViewCustomAttributes = ""

                ' TransportCompanyName
                TransportCompany.TransportCompanyName.ViewValue = TransportCompany.TransportCompanyName.CurrentValue
                TransportCompany.TransportCompanyName.ViewCustomAttributes = ""

                ' Sort
                TransportCompany.Sort.ViewValue = TransportCompany.Sort.CurrentValue
                TransportCompany.Sort.ViewCustomAttributes = ""

                ' Show
                If Convert.ToString(TransportCompany.Show.CurrentValue) = "1" Then
                    ' In view mode Show reads as its first tag caption when the value is "1" and
                    ' as its second otherwise, falling back to "Y" and "N". Example: a stored
                    ' False becomes "0" in LoadRowValues and shows "N" when no captions are set.
                    TransportCompany.Show.ViewValue = IIf((TransportCompany.Show.FldTagCaption(1) <> ""), TransportCompany.Show.FldTagCaption(1), "Y")
                Else
                    TransportCompany.Show.ViewValue = IIf((TransportCompany.Show.FldTagCaption(2) <> ""), TransportCompany.Show.FldTagCaption(2), "N")
                End If
                TransportCompany.Show.ViewCustomAttributes = ""

                ' UserID_Add
                TransportCompany.UserID_Add.ViewValue = TransportCompany.UserID_Add.CurrentValue
                TransportCompany.UserID_Add.ViewCustomAttributes = ""

                ' Date_Add
                TransportCompany.Date_Add.ViewValue = TransportCompany.Date_Add.CurrentValue
                TransportCompany.Date_Add.ViewCustomAttributes = ""

                ' UserID_Edit
                TransportCompany.UserID_Edit.ViewValue = TransportCompany.UserID_Edit.CurrentValue
                TransportCompany.UserID_Edit.ViewCustomAttributes = ""

                ' Date_Edit
                TransportCompany.Date_Edit.ViewValue = TransportCompany.Date_Edit.CurrentValue
                TransportCompany.Date_Edit.ViewCustomAttributes = ""

                ' TransportCompanyName
                TransportCompany.TransportCompanyName.LinkCustomAttributes = ""
                TransportCompany.TransportCompanyName.HrefValue = ""
                TransportCompany.TransportCompanyName.TooltipValue = ""

                ' Sort
                TransportCompany.Sort.LinkCustomAttributes = ""
                TransportCompany.Sort.HrefValue = ""
                TransportCompany.Sort.TooltipValue = ""

                ' Show
                TransportCompany.Show.LinkCustomAttributes = ""
                TransportCompany.Show.HrefValue = ""
                TransportCompany.Show.TooltipValue = ""

                ' UserID_Add
                TransportCompany.UserID_Add.LinkCustomAttributes = ""
                TransportCompany.UserID_Add.HrefValue = ""
                TransportCompany.UserID_Add.TooltipValue = ""

                ' Date_Add
                TransportCompany.Date_Add.LinkCustomAttributes = ""
                TransportCompany.Date_Add.HrefValue = ""
                TransportCompany.Date_Add.TooltipValue = ""

                ' UserID_Edit
                TransportCompany.UserID_Edit.LinkCustomAttributes = ""
                TransportCompany.UserID_Edit.HrefValue = ""
                TransportCompany.UserID_Edit.TooltipValue = ""

                ' Date_Edit
                TransportCompany.Date_Edit.LinkCustomAttributes = ""
                TransportCompany.Date_Edit.HrefValue = ""
                TransportCompany.Date_Edit.TooltipValue = ""

            ' Add row
            ElseIf TransportCompany.RowType = EW_ROWTYPE_ADD Then

                ' TransportCompanyName
                TransportCompany.TransportCompanyName.EditCustomAttributes = ""
                ' Text inputs get HTML-encoded current values. In copy mode these are the loaded
                ' record's values; after a failed post they are the user's input.
                TransportCompany.TransportCompanyName.EditValue = ew_HtmlEncode(TransportCompany.TransportCompanyName.CurrentValue)

                ' Sort
                TransportCompany.Sort.EditCustomAttributes = ""
                TransportCompany.Sort.EditValue = ew_HtmlEncode(TransportCompany.Sort.CurrentValue)

                ' Show
                TransportCompany.Show.EditCustomAttributes = ""
                ' Show's edit value is a list of two option dictionaries, each holding the stored
                ' value under key "0" and the caption under key "1". The first is "1" with the
                ' first tag caption or "Yes"; the second is "0" with the second caption or "No",
                ' different fallbacks from the "Y"/"N" of view mode.
                alwrk = New ArrayList
                odwrk = New OrderedDictionary
                odwrk.Add("0", "1")
                odwrk.Add("1", IIf(ew_NotEmpty(TransportCompany.Show.FldTagCaption(1)), TransportCompany.Show.FldTagCaption(1), "Yes"))
                alwrk.Add(odwrk)
                odwrk = New OrderedDictionary
                odwrk.Add("0", "0")
                odwrk.Add("1", IIf(ew_NotEmpty(TransportCompany.Show.FldTagCaption(2)), TransportCompany.Show.FldTagCaption(2), "No"))
                alwrk.Add(odwrk)
                TransportCompany.Show.EditValue = alwrk

                ' UserID_Add
                TransportCompany.UserID_Add.EditCustomAttributes = ""
                TransportCompany.UserID_Add.EditValue = ew_HtmlEncode(TransportCompany.UserID_Add.CurrentValue)

                ' Date_Add
                TransportCompany.Date_Add.EditCustomAttributes = ""
                TransportCompany.Date_Add.EditValue = TransportCompany.Date_Add.CurrentValue

                ' UserID_Edit
                TransportCompany.UserID_Edit.EditCustomAttributes = ""
                TransportCompany.UserID_Edit.EditValue = ew_HtmlEncode(TransportCompany.UserID_Edit.CurrentValue)

                ' Date_Edit
                TransportCompany.Date_Edit.EditCustomAttributes = ""
                TransportCompany.Date_Edit.EditValue = TransportCompany.Date_Edit.CurrentValue

                ' Edit refer script
                ' TransportCompanyName

                TransportCompany.TransportCompanyName.HrefValue = ""

                ' Sort
                TransportCompany.Sort.HrefValue = ""

                ' Show
                TransportCompany.Show.HrefValue = ""

                ' UserID_Add
                TransportCompany.UserID_Add.HrefValue = ""

                ' Date_Add
                TransportCompany.Date_Add.HrefValue = ""

                ' UserID_Edit
                TransportCompany.UserID_Edit.HrefValue = ""

                ' Date_Edit
                TransportCompany.Date_Edit.HrefValue = ""
            End If
            ' Field titles are set up only for input row types. Only the aggregate-init row type
            ' skips the Row_Rendered hook.
            If TransportCompany.RowType = EW_ROWTYPE_ADD OrElse TransportCompany.RowType = EW_ROWTYPE_EDIT OrElse TransportCompany.RowType = EW_ROWTYPE_SEARCH Then ' Add/Edit/Search row
                TransportCompany.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If TransportCompany.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                TransportCompany.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean

            ' Initialize form error message
            gsFormError = ""

            ' Only Sort, UserID_Add and UserID_Edit are checked here, each with ew_CheckInteger.
            ' Every failing field adds its FldErrMsg to gsFormError, so several errors can be
            ' reported in one response.
            If Not ew_CheckInteger(TransportCompany.Sort.FormValue) Then
                ew_AddMessage(gsFormError, TransportCompany.Sort.FldErrMsg)
            End If
            If Not ew_CheckInteger(TransportCompany.UserID_Add.FormValue) Then
                ew_AddMessage(gsFormError, TransportCompany.UserID_Add.FldErrMsg)
            End If
            If Not ew_CheckInteger(TransportCompany.UserID_Edit.FormValue) Then
                ew_AddMessage(gsFormError, TransportCompany.UserID_Edit.FldErrMsg)
            End If

            ' Return validate result
            ValidateForm = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            ' Because of AndAlso, Form_CustomValidate runs only when the built-in checks passed.
            ' Any text it returns is then added to gsFormError, which Page_Main shows as the
            ' failure message.
            ValidateForm = ValidateForm AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)
        End Function

        ' Add record
        Function AddRow(ByVal RsOld As OrderedDictionary) As Boolean

            ' Call Row Inserting event
            Dim bInsertRow As Boolean = False
            ' SetDbValue is called for every field except TransportCompanyID, with DBNull.Value
            ' passed as the default. Show is converted to a Boolean first, so its "1"/"0" form
            ' value goes into the row as True or False.
            Dim row As New OrderedDictionary

            ' Set up common fields
            Try

                ' TransportCompanyName
                TransportCompany.TransportCompanyName.SetDbValue(row, TransportCompany.TransportCompanyName.CurrentValue, System.DBNull.Value, False)

                ' Sort
                TransportCompany.Sort.SetDbValue(row, TransportCompany.Sort.CurrentValue, System.DBNull.Value, False)

                ' Show
                TransportCompany.Show.SetDbValue(row, ew_ConvertToBool(TransportCompany.Show.CurrentValue), System.DBNull.Value, False)

                ' UserID_Add
                TransportCompany.UserID_Add.SetDbValue(row, TransportCompany.UserID_Add.CurrentValue, System.DBNull.Value, False)

                ' Date_Add
                TransportCompany.Date_Add.SetDbValue(row, TransportCompany.Date_Add.CurrentValue, System.DBNull.Value, False)

                ' UserID_Edit
                TransportCompany.UserID_Edit.SetDbValue(row, TransportCompany.UserID_Edit.CurrentValue, System.DBNull.Value, False)

                ' Date_Edit
                TransportCompany.Date_Edit.SetDbValue(row, TransportCompany.Date_Edit.CurrentValue, System.DBNull.Value, False)
            Catch ex As Exception
                ' Any error while building the row stops the add before the Row_Inserting hook
                ' runs.
                FailureMessage = ex.Message
                Return False
            End Try
            ' The Row_Inserting hook receives the old record and the new row, and returning False
            ' from it vetoes the insert.
            bInsertRow = TransportCompany.Row_Inserting(RsOld, row)
            If bInsertRow Then

                ' Insert errors are caught and turned into the failure message, leaving AddRow
                ' False.
                Try

                    ' Insert command
                    TransportCompany.Insert(row)
                    AddRow = True
                Catch ex As Exception
                    FailureMessage = ex.Message
                    AddRow = False
                End Try
            Else
                ' A cancel message set by the hook is shown once and then cleared. Otherwise the
                ' generic InsertCancelled phrase is used.
                If TransportCompany.CancelMessage <> "" Then
                    FailureMessage = TransportCompany.CancelMessage
                    TransportCompany.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("InsertCancelled")
                End If
                AddRow = False
            End If
            ' Only after a successful insert is the generated ID read back from GetLastInsertId
            ' and copied into both the field and the row, so the Row_Inserted hook below receives
            ' the record with its new key.
            If AddRow Then

                ' Get insert id if necessary
                TransportCompany.TransportCompanyID.DbValue = Conn.GetLastInsertId()
                row("TransportCompanyID") = TransportCompany.TransportCompanyID.DbValue ' TransportCompany.TransportCompanyID.Visible = False (do not use)
            End If

            ' Call Row Inserted event
            If AddRow Then Call TransportCompany.Row_Inserted(RsOld, row)
        End Function

#Region "Page Class Event Procedures"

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
        ' type = ""|"success"|"failure"
        Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        ' Page Data Rendering event
        Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Sub Page_DataRendered(ByRef footer As String)
        End Sub

#End Region

    End Class
#End Region

End Class
