' Runs the add form for BookingClients records, which hold a ClientMail value under a
' BookingClientID key. Page_Load builds the inner page object, and Page_Init checks login and add
' permission, redirecting on failure. Page_Main then picks an action code: the posted "a_add"
' value on postback, "C" to copy a row named by a BookingClientID query value, or "I" for a blank
' form. On "A", posted values pass through LoadFormValues and ValidateForm, AddRow inserts them,
' and the request redirects. Messages pile up in three session entries until ShowMessage writes
' and clears them, and Page_Terminate releases the connection and table objects.
Imports System.Data.Common

Partial Public Class BookingClientsadd
    Inherits AspNetMaker9_Travel_System_Centralized
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Created fresh on every Page_Load and made CurrentPage, so shared page helpers act on this
    ''' instance for the rest of the request.
    ''' </summary>
    Public BookingClients_add As cBookingClients_add

    '
    ' Page_Load
    '
    Protected Sub Page_Load(sender As Object, e As System.EventArgs)
        BookingClients_add = New cBookingClients_add(Me)
        CurrentPage = BookingClients_add
        ' Page_Init may redirect to the login or list page; a one-argument Response.Redirect ends
        ' the response, so Page_Main then never runs.
        BookingClients_add.Page_Init()
        ' Buffering lets Page_Terminate clear any output already written before it redirects.
        Response.Buffer = True

        ' Header
        ew_Header(False)

        ' Page main
        BookingClients_add.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(sender As Object, e As System.EventArgs)
        ' The inner object can still be Nothing if Page_Load stopped before assigning it; Dispose
        ' calls Page_Terminate with an empty URL, so cleanup happens without a redirect.
        If Not BookingClients_add Is Nothing Then
            BookingClients_add.Dispose()
        End If
    End Sub

    Partial Public Class cBookingClients_add
        Inherits AspNetMakerPage
        Implements IDisposable

        Private RsWrk As ArrayList
        Private drWrk As DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        Private arwrk() As String
        Private alwrk As ArrayList
        Private odwrk As System.Collections.Specialized.OrderedDictionary
        Private armultiwrk() As String

        Public Property Message() As String
            Set(msg As String)
                ' The setter appends instead of replacing: it reads the stored text, adds msg
                ' through ew_AddMessage and writes it back, so several assignments in one request
                ' pile up until ShowMessage clears them; the getter can return Nothing when the
                ' entry was never set.
                Dim sMsg As String = System.Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMsg, msg)
                ew_Session("Travel_System_Centralized_Message") = sMsg
            End Set
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
        End Property

        ''' <summary>
        ''' Uses the same append-to-session scheme under its own key; validation errors, insert
        ''' exceptions and Row_Inserting cancellations all land here.
        ''' </summary>
        Public Property FailureMessage() As String
            Set(msg As String)
                Dim sMsg As String = System.Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMsg, msg)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMsg
            End Set
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
        End Property

        ''' <summary>
        ''' Lives in session like the other messages, so the success text set before AddRow's
        ''' redirect is still there for the page that follows.
        ''' </summary>
        Public Property SuccessMessage() As String
            Set(msg As String)
                Dim sMsg As String = System.Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMsg, msg)
                ew_Session("Travel_System_Centralized_Success_Message") = sMsg
            End Set
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
        End Property

        Public Sub ShowMessage()
            ' Each of the three messages goes through Message_Showing by reference before it is
            ' written, so the hook can rewrite or blank it.
            Dim sMsg As String = Message
            Message_Showing(sMsg, "")
            If ew_NotEmpty(sMsg) Then
                ew_Write("<p class=""ewMessage"">" & sMsg & "</p>")
                ' The session entry is reset only when text was actually shown; if the hook blanks
                ' the message, the stored entry stays as it was.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message
            End If
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message
            End If
            Dim sErrorMessage As String = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message
            End If
        End Sub

        Public ReadOnly Property PageUrl() As String
            Get
                ' Ends in "?" so callers can append parameters directly; with tokens on, "t=" plus
                ' TableVar and "&" follow, giving e.g. "page.aspx?t=<TableVar>&".
                Dim sPageUrl As String = ew_CurrentPage() & "?"
                If BookingClients.UseTokenInUrl Then sPageUrl &= "t=" & BookingClients.TableVar & "&"
                Return sPageUrl
            End Get
        End Property

        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            ' Page_DataRendering may replace the header by reference; nothing is written when the
            ' result is empty.
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
        End Sub

        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            ' The same applies to the footer through Page_DataRendered.
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
        End Sub

        ' -----------------------------------------------------------------------------
        ' Validate page request
        ' -----------------------------------------------------------------------------
        Function IsPageRequest() As Boolean
            ' With URL tokens on, a request belongs to this page only when "t" matches TableVar; a
            ' non-empty query-string "t" overrides the posted one, and with neither present the
            ' result is False. Without tokens, every request counts.
            If BookingClients.UseTokenInUrl Then
                Dim blnPageRequest As Boolean = False
                If Not (ObjForm Is Nothing) Then
                    blnPageRequest = (BookingClients.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    blnPageRequest = (BookingClients.TableVar = ew_Get("t"))
                End If
                Return blnPageRequest
            Else
                Return True
            End If
        End Function

        ' -----------------------------------------------------------------------------
        ' Property for current table
        ' -----------------------------------------------------------------------------

        Public ReadOnly Property AspNetPage() As BookingClientsadd
            Get
                Return m_ParentPage
            End Get
        End Property

        Public Property BookingClients() As cBookingClients
            Get
                ' Both table objects are stored on the parent page, so the outer page and this
                ' object share one instance each.
                Return Me.ParentPage.BookingClients
            End Get
            Set(value As cBookingClients)
                Me.ParentPage.BookingClients = value
            End Set
        End Property

        Public Property Users() As cUsers
            Get
                Return Me.ParentPage.Users
            End Get
            Set(value As cUsers)
                Me.ParentPage.Users = value
            End Set
        End Property

        ' Page header/footer
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        Public DbMasterFilter As String
        Public DbDetailFilter As String
        Public Priv As Integer
        ''' <summary>
        ''' Holds the reader opened by LoadOldRecord; Page_Main turns its current row into a
        ''' dictionary with Conn.GetRow and hands it to AddRow as the old record for the insert
        ''' hooks.
        ''' </summary>
        Public OldRecordset As System.Data.SqlClient.SqlDataReader = Nothing
        ''' <summary>
        ''' True while copying an existing record; on postback it takes LoadOldRecord's result.
        ''' </summary>
        Public CopyRecord As Boolean

        '' <summary>
        '' Constructor
        '' </summary>
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent must be set first, because the BookingClients and Users properties read
            ' through ParentPage; Language, the tables and Conn are then created only when still
            ' absent.
            m_ParentPage = APage ' ParentPage
            m_Page = Me ' Page
            m_PageID = "add" ' Page ID
            m_PageObjName = "BookingClients_add" ' Page object name
            m_PageObjTypeName = "cBookingClients_add"

            ' Language object
            If Language Is Nothing Then Language = New cLanguage(Me)

            ' Initialize table object
            If BookingClients Is Nothing Then BookingClients = New cBookingClients(Me)

            ' Initialize table object
            If Users Is Nothing Then Users = New cUsers(Me)

            ' Table object (BookingClients)
            m_TableName = "BookingClients"
            ' m_Table and CurrentTable point at the same shared BookingClients object, so
            ' table-level helpers work on this table.
            m_Table = BookingClients
            CurrentTable = BookingClients

            ' Open connection
            If Conn Is Nothing Then Conn = New cConnection
        End Sub

        ' Page_Init
        Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' One auto-login attempt is made; if the user is still not logged in, the current URL
            ' is saved so the login page can return here.
            If Not Security.IsLoggedIn Then Security.AutoLogin()
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' Permissions for this table load between the two hook calls. Login is then checked
            ' again, and add permission is required, or the user goes to the list page.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            If Not Security.CanAdd Then
                Security.SaveLastUrl()
                Page_Terminate("BookingClientslist.aspx")
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for a logged-in user, though both hooks run either way.
            If Security.IsLoggedIn Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New cFormObj

            ' Global Page Loading event
            ParentPage.Page_Loading()

            ' Page Load event
            Page_Load()
        End Sub

        Public Sub Dispose() _
            Implements IDisposable.Dispose
            ' Cleanup goes through Page_Terminate with an empty URL, so disposal never redirects.
            Page_Terminate("")
        End Sub

        '' <summary>
        '' Page Terminate
        '' </summary>
        Sub Page_Terminate(ByVal Url As String)

            ' Page unload hook
            Page_Unload()

            ' Global page unloaded
            ParentPage.Page_Unloaded()

            ' Page Redirecting event
            Page_Redirecting(Url)

            ' Close connection
            Conn.Dispose()

            ' Close recordsets
            BookingClients.Dispose()

            ' Close recordsets
            Users.Dispose()
            ' This runs after Page_Unload, the parent's Page_Unloaded, Page_Redirecting and the
            ' disposal of the connection and both tables. Page_Redirecting gets Url by reference,
            ' so it can change or blank the target before this check.
            If ew_NotEmpty(Url) Then
                ' Clear drops buffered output, so only the redirect goes back to the browser.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(Url)
            End If
        End Sub

        ' -----------------------------------------------------------------------------
        ' Page Main
        ' -----------------------------------------------------------------------------
        Sub Page_Main()
            Dim sReturnUrl As String

            ' Process form if post back
            If ew_NotEmpty(ObjForm.GetValue("a_add")) Then
                ' A non-empty "a_add" marks a postback and becomes the action code. LoadOldRecord
                ' reads the key from session rather than the form, so a copy source chosen on the
                ' first request survives the round trip.
                BookingClients.CurrentAction = ObjForm.GetValue("a_add") ' Get form action
                CopyRecord = LoadOldRecord() ' Load old recordset
                LoadFormValues() ' Get form values
                If Not ValidateForm() Then
                    ' After a validation failure, action "I" makes the Select below do nothing, so
                    ' the form is shown again with the posted values and gsFormError copied into
                    ' FailureMessage.
                    BookingClients.CurrentAction = "I" ' Form error, reset action
                    BookingClients.EventCancelled = True ' Event cancelled
                    RestoreFormValues()
                    FailureMessage = gsFormError
                End If
            Else ' Not post back

                ' Load key values from QueryString
                CopyRecord = True
                ' For example, "?BookingClientID=5" stores key 5 and sets action "C", so the form
                ' is prefilled from that row; with no parameter, the key is cleared to "" and
                ' defaults are loaded instead.
                If ew_Get("BookingClientID") <> "" Then
                    BookingClients.BookingClientID.QueryStringValue = ew_Get("BookingClientID")
                    BookingClients.SetKey("BookingClientID", BookingClients.BookingClientID.CurrentValue) ' Set up key
                Else
                    BookingClients.SetKey("BookingClientID", "") ' Clear key
                    CopyRecord = False
                End If
                If CopyRecord Then
                    BookingClients.CurrentAction = "C" ' Copy record
                Else
                    BookingClients.CurrentAction = "I" ' Display blank record
                    LoadDefaultValues() ' Load default values
                End If
            End If

            ' Perform action based on action code
            Select Case BookingClients.CurrentAction
                Case "I" ' Blank record, no action required
                Case "C" ' Copy an existing record

                    ' If the copy source row cannot be read, the failure text goes into session
                    ' and the user returns to the list page.
                    If Not LoadRow() Then ' Load row
                        FailureMessage = Language.Phrase("NoRecord") ' Set no record message
                        Page_Terminate("BookingClientslist.aspx") ' No matching record, return to list

                    End If
                Case "A" ' Add new record
                    BookingClients.SendEmail = True ' Send email on add success
                    ' Conn.GetRow turns OldRecordset's current row into the RsOld dictionary. On
                    ' success the user goes to ReturnUrl, or to ViewUrl when that return page is
                    ' the view page; on failure the form is shown again with the posted values.
                    If AddRow(Conn.GetRow(OldRecordset)) Then ' Add new record
                        SuccessMessage = Language.Phrase("AddSuccess") ' Set up success message
                        sReturnUrl = BookingClients.ReturnUrl
                        If ew_GetPageName(sReturnUrl) = "BookingClientsview.aspx" Then
                            sReturnUrl = BookingClients.ViewUrl ' View paging, return to view page with keyurl directly
                        End If
                        Page_Terminate(sReturnUrl) ' Clean up and return
                    Else
                        BookingClients.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Add failed, restore form values
                    End If
            End Select

            ' Render row based on row type
            BookingClients.RowType = EW_ROWTYPE_ADD ' Render add type

            ' Render row
            BookingClients.ResetAttrs()
            RenderRow()
        End Sub

        ' Get upload files
        Sub GetUploadFiles()
            Dim bConfirmPage As Boolean
            ' The index is saved, set to 0 to read "a_confirm", and restored, so later indexed
            ' form reads see the index they expect.
            Dim oldIndex As Integer = ObjForm.Index ' Save form index
            ObjForm.Index = 0

            ' Get upload data
            bConfirmPage = ew_NotEmpty(ObjForm.GetValue("a_confirm"))
            ObjForm.Index = oldIndex ' Restore form index
        End Sub

        ' Load default values
        Sub LoadDefaultValues()
            ' The blank form starts ClientMail as DBNull, and OldValue mirrors it, so there is no
            ' original value to compare against.
            BookingClients.ClientMail.CurrentValue = System.DBNull.Value
            BookingClients.ClientMail.OldValue = BookingClients.ClientMail.CurrentValue
        End Sub

        ' Load form values
        Sub LoadFormValues()

            ' Load from form
            If Not BookingClients.ClientMail.FldIsDetailKey Then
                ' The posted "x_ClientMail" value is taken only when the field is not a detail
                ' key.
                BookingClients.ClientMail.FormValue = ObjForm.GetValue("x_ClientMail")
            End If
        End Sub

        ' Restore form values
        Sub RestoreFormValues()
            ' The old record is reloaded first; the posted values then overwrite CurrentValue, so
            ' the form shows what the user typed rather than the copied row.
            LoadOldRecord()
            BookingClients.ClientMail.CurrentValue = BookingClients.ClientMail.FormValue
            BookingClients.BookingClientID.CurrentValue = BookingClients.BookingClientID.FormValue
        End Sub

        ' Load row
        Function LoadRow() As Boolean
            ' Row_Selecting may change the key filter by reference before it becomes
            ' CurrentFilter. Only the first row is loaded; no row or any exception gives False,
            ' and the temporary reader is closed in every case.
            Dim rs As System.Data.SqlClient.SqlDataReader = Nothing
            Dim sFilter As String = BookingClients.KeyFilter

            ' Call Row Selecting event
            BookingClients.Row_Selecting(sFilter)

            ' Load SQL based on filter
            BookingClients.CurrentFilter = sFilter
            Dim sSql As String = BookingClients.SQL
            Dim res As Boolean = False
            Try
                rs = Conn.GetTempDataReader(sSql)
                If rs.Read Then
                    LoadRowValues(rs) ' Load row values
                    res = True
                Else
                    res = False ' Return false
                End If
            Catch
                res = False ' Return false
            Finally
                Conn.CloseTempDataReader()
            End Try
            Return res
        End Function

        ' Load row values from recordset
        Sub LoadRowValues(ByRef dr As System.Data.SqlClient.SqlDataReader)
            ' A Nothing reader is ignored. Row_Selected receives the row dictionary before its
            ' values are copied into the two fields' DbValue, so it can alter them.
            If dr Is Nothing Then Exit Sub
            Dim row As System.Collections.Specialized.OrderedDictionary
            row = Conn.GetRow(dr)

            ' Call Row Selected event
            BookingClients.Row_Selected(row)
            BookingClients.BookingClientID.DbValue = row("BookingClientID")
            BookingClients.ClientMail.DbValue = row("ClientMail")
        End Sub

        ' Load old recordset
        Function LoadOldRecord() As Boolean

            ' Load key values from Session
            Dim bValidKey As Boolean = True
            ' The key comes from session through GetKey. An empty key returns False with
            ' OldRecordset set to Nothing; a set key with no matching row still returns True, and
            ' a found row is loaded into the fields.
            If ew_NotEmpty(BookingClients.GetKey("BookingClientID")) Then
                BookingClients.BookingClientID.CurrentValue = BookingClients.GetKey("BookingClientID")
            Else
                bValidKey = False
            End If

            ' Load old recordset
            If bValidKey Then
                BookingClients.CurrentFilter = BookingClients.KeyFilter
                Dim sSql As String = BookingClients.SQL
                ' This reader is kept in OldRecordset rather than closed here, because Page_Main
                ' later reads its current row for AddRow.
                OldRecordset = Conn.GetTempDataReader(sSql)
                If Not OldRecordset Is Nothing AndAlso OldRecordset.Read Then
                    LoadRowValues(OldRecordset) ' Load row values
                    Return True
                End If
            Else
                OldRecordset = Nothing
            End If
            Return bValidKey
        End Function

        ' Render row
        Sub RenderRow()

            ' Call Row Rendering event
            BookingClients.Row_Rendering()

            ' In view mode the mailto link uses the view value, or the raw value when that is
            ' empty, and opens in a new window; during export it becomes a full URL, and a DBNull
            ' address gets an empty link.
            If (BookingClients.RowType = EW_ROWTYPE_VIEW) Then ' View row

                ' ClientMail
                BookingClients.ClientMail.ViewValue = BookingClients.ClientMail.CurrentValue
                BookingClients.ClientMail.ViewCustomAttributes = ""

                ' ClientMail
                BookingClients.ClientMail.LinkCustomAttributes = ""
                If Not IsDBNull(BookingClients.ClientMail.CurrentValue) Then
                    BookingClients.ClientMail.HrefValue = "mailto:" & IIf(ew_NotEmpty(BookingClients.ClientMail.ViewValue), System.Convert.ToString(BookingClients.ClientMail.ViewValue), System.Convert.ToString(BookingClients.ClientMail.CurrentValue)) ' Add prefix/suffix
                    BookingClients.ClientMail.LinkAttrs("target") = "_blank" ' Add target
                    If Not (BookingClients.Export = "") Then BookingClients.ClientMail.HrefValue = ew_ConvertFullUrl(System.Convert.ToString(BookingClients.ClientMail.HrefValue))
                Else
                    BookingClients.ClientMail.HrefValue = ""
                End If
                BookingClients.ClientMail.TooltipValue = ""
            ElseIf (BookingClients.RowType = EW_ROWTYPE_ADD) Then ' Add row

                ' ClientMail
                BookingClients.ClientMail.EditCustomAttributes = ""
                BookingClients.ClientMail.EditValue = ew_HtmlEncode(BookingClients.ClientMail.CurrentValue) ' Edit Value

                ' Edit refer script
                ' ClientMail

                If Not IsDBNull(BookingClients.ClientMail.CurrentValue) Then
                    BookingClients.ClientMail.HrefValue = "mailto:" & IIf(ew_NotEmpty(BookingClients.ClientMail.EditValue), System.Convert.ToString(BookingClients.ClientMail.EditValue), System.Convert.ToString(BookingClients.ClientMail.CurrentValue)) ' Add prefix/suffix
                    BookingClients.ClientMail.LinkAttrs("target") = "_blank" ' Add target
                    If Not (BookingClients.Export = "") Then BookingClients.ClientMail.HrefValue = ew_ConvertFullUrl(System.Convert.ToString(BookingClients.ClientMail.HrefValue))
                Else
                    BookingClients.ClientMail.HrefValue = ""
                End If
            End If
            ' Field titles are set up only for add, edit and search rows.
            If (BookingClients.RowType = EW_ROWTYPE_ADD OrElse BookingClients.RowType = EW_ROWTYPE_EDIT OrElse BookingClients.RowType = EW_ROWTYPE_SEARCH) Then ' Add / Edit / Search row
                BookingClients.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If (BookingClients.RowType <> EW_ROWTYPE_AGGREGATEINIT) Then
                ' Row_Rendered is skipped only for aggregate-init rows.
                BookingClients.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean

            ' Initialize form error message
            gsFormError = ""

            ' Validate ClientMail
            If Not ew_CheckEmail(BookingClients.ClientMail.FormValue) Then
                ' gsFormError is reset at the start of every call, so only this submission's
                ' errors count; a value failing ew_CheckEmail adds the field's error message.
                ew_AddMessage(gsFormError, BookingClients.ClientMail.FldErrMsg)
            End If

            ' Return validate result
            Dim bValid As Boolean = ew_Empty(gsFormError)

            ' Call Form Custom Validate event
            Dim sFormCustomError As String = ""
            ' AndAlso runs Form_CustomValidate only when the built-in check passed; its error text
            ' is appended in either case and is empty when the hook did not run.
            bValid = bValid AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)
            Return bValid
        End Function

        ' Add record
        Function AddRow(ByVal RsOld As System.Collections.Specialized.OrderedDictionary) As Boolean
            Dim RsNew As System.Collections.Specialized.OrderedDictionary
            Dim bAdded As Boolean = False
            Dim insertRow As Boolean

            ' Get new record
            RsNew = New System.Collections.Specialized.OrderedDictionary

            ' ClientMail
            Try
                ' A conversion failure sets FailureMessage and returns False before Row_Inserting
                ' is ever called.
                BookingClients.ClientMail.SetDbValue(RsNew, BookingClients.ClientMail.CurrentValue, "", False)
            Catch e As Exception
                FailureMessage = e.Message
                Return False
            End Try

            ' Call Row Inserting event
            insertRow = BookingClients.Row_Inserting(RsOld, RsNew)
            If insertRow Then
                Try
                    BookingClients.Insert(RsNew)
                    bAdded = True
                Catch e As Exception
                    ' Insert exceptions are turned into FailureMessage text instead of being
                    ' thrown to the page.
                    FailureMessage = e.Message
                    bAdded = False
                End Try
            Else
                If BookingClients.CancelMessage <> "" Then
                    FailureMessage = BookingClients.CancelMessage
                    BookingClients.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("InsertCancelled")
                End If
                bAdded = False
            End If
            If bAdded Then

                ' Get insert id if necessary
                BookingClients.BookingClientID.DbValue = Conn.GetLastInsertId
                ' The generated key from GetLastInsertId goes into both the field and RsNew, so
                ' Row_Inserted and the redirect that follows see the new record's ID.
                RsNew("BookingClientID") = BookingClients.BookingClientID.DbValue
            End If

            ' Call Row Inserted event
            If bAdded Then
                ' Row_Inserted runs only after a successful insert and receives the same old and
                ' new dictionaries that Row_Inserting saw.
                BookingClients.Row_Inserted(RsOld, RsNew)
            End If
            Return bAdded
        End Function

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

        ' Form Custom Validate event
        Function Form_CustomValidate(ByRef CustomError As String) As Boolean

            ' Return error message in CustomError
            Return True
        End Function
    End Class
End Class
