' Drives the add form for the UserType table, run by Page_Init and then Page_Main from the hosting
' page. Page_Init checks login and add permission, redirecting to login.aspx or UserTypelist.aspx
' on failure, and creates the form reader. Page_Main picks an action code: the posted a_add value,
' or on first load "C" to copy the row whose UserTypeID is in the query string, otherwise "I" for
' a blank form. Posted values pass through LoadFormValues, ValidateForm and AddRow, and RenderRow
' then prepares the values the form shows. The table objects and connection are held by the parent
' page, and messages wait in session until ShowMessage writes them once.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UserTypeadd
''' <summary>
''' Worker behind the add page. Its table, language and connection objects are reached through the
''' parent page, so New creates each of them only when the parent has none yet.
''' </summary>
Public Class cUserType_add
    Inherits AspNetMaker9_Travel_System_Centralized.AspNetMakerPage
    Implements IDisposable
    Private RsWrk As System.Collections.ArrayList
    Private drWrk As System.Data.Common.DbDataReader
    Private sSqlWrk As String
    Private sWhereWrk As String
    Private sFilterWrk As String
    Private arwrk() As String
    ''' <summary>
    ''' Scratch collections that RenderRow rebuilds on each add-row render to hold the option list
    ''' for the Show field.
    ''' </summary>
    Private alwrk As System.Collections.ArrayList
    Private odwrk As System.Collections.Specialized.OrderedDictionary
    Private armultiwrk() As String

    Public PageHeader As String = ""
    Public PageFooter As String = ""

    Public DbMasterFilter As String
    Public DbDetailFilter As String
    Public Priv As Integer
    ''' <summary>
    ''' Reader filled by LoadOldRecord, or set to Nothing when there is no key. Page_Main passes it
    ''' to Conn.GetRow to supply the old row that AddRow hands to the Row_Inserting and Row_Inserted
    ''' events.
    ''' </summary>
    Public OldRecordset As System.Data.SqlClient.SqlDataReader = Nothing
    ''' <summary>
    ''' Set to True on first load when a UserTypeID is in the query string; on postback it takes the
    ''' result of LoadOldRecord.
    ''' </summary>
    Public CopyRecord As Boolean

    ' Message
    Public Property Message() As String
        Get
            Return ew_Session("Travel_System_Centralized_Message")
        End Get
        Set(ByVal v As String)
            ' The setter does not replace the stored text. It reads the current session value,
            ' merges the new text in through ew_AddMessage and writes the result back, so several
            ' assignments in one request build up until ShowMessage clears them.
            Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
            ew_AddMessage(sv, v)
            ew_Session("Travel_System_Centralized_Message") = sv
        End Set
    End Property

    Public Property FailureMessage() As String
        Get
            Return ew_Session("Travel_System_Centralized_Failure_Message")
        End Get
        Set(ByVal v As String)
            ' Same merge-into-session pattern as Message, under its own session key.
            Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
            ew_AddMessage(sv, v)
            ew_Session("Travel_System_Centralized_Failure_Message") = sv
        End Set
    End Property

    Public Property SuccessMessage() As String
        Get
            Return ew_Session("Travel_System_Centralized_Success_Message")
        End Get
        Set(ByVal v As String)
            ' Same merge-into-session pattern, kept apart so ShowMessage can give success text its
            ' own CSS class.
            Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
            ew_AddMessage(sv, v)
            ew_Session("Travel_System_Centralized_Success_Message") = sv
        End Set
    End Property

    ''' <summary>
    ''' Writes the general, success and failure messages in that order. Each one passes first
    ''' through the Message_Showing hook, which receives it ByRef and may change it. A session entry
    ''' is cleared only when its text is still non-empty after the hook, so a message the hook
    ''' blanks stays stored.
    ''' </summary>
    Sub ShowMessage()
        Dim sMessage As String
        sMessage = Message

        ' Message Showing event
        Message_Showing(sMessage, "")
        If ew_NotEmpty(sMessage) Then
            ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
            ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
        End If
        Dim sSuccessMessage As String
        sSuccessMessage = SuccessMessage

        ' Message Showing event
        Message_Showing(sSuccessMessage, "success")
        If ew_NotEmpty(sSuccessMessage) Then
            ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
            ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
        End If
        Dim sErrorMessage As String
        sErrorMessage = FailureMessage

        ' Message Showing event
        Message_Showing(sErrorMessage, "failure")
        If ew_NotEmpty(sErrorMessage) Then
            ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
            ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
        End If
    End Sub

    ' -----------------
    '  Page URLs
    ' 

    Public ReadOnly Property PageUrl() As String
        Get
            ' Builds a base URL ending in "?" or "&" so callers can add query parameters straight
            ' after it. With page tokens off, the result is only the current page followed by "?".
            Dim Url As String
            Url = ew_CurrentPage() & "?"
            If UserType.UseTokenInUrl Then Url = Url & "t=" & UserType.TableVar & "&" ' Add page token 
            Return Url
        End Get
    End Property

    Sub ShowPageHeader()
        Dim sHeader As String
        sHeader = PageHeader
        ' Page_DataRendering gets the header ByRef and may replace or blank it before the empty
        ' check.
        Page_DataRendering(sHeader)
        If ew_NotEmpty(sHeader) Then ' Header exists, display
            ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
        End If
    End Sub

    Sub ShowPageFooter()
        Dim sFooter As String
        sFooter = PageFooter
        ' Page_DataRendered gets the footer ByRef and may replace or blank it before the empty
        ' check.
        Page_DataRendered(sFooter)
        If ew_NotEmpty(sFooter) Then ' Footer exists, display
            ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
        End If
    End Sub

    ' -----------------------------------
    ' Validate Page Request
    ' -----------------------------------
    Public Function IsPageRequest() As Boolean
        ' With page tokens in use, the request belongs to this page only if its "t" value equals
        ' TableVar. A non-empty query-string "t" overrides the posted one, and a request carrying
        ' neither gives False.
        If UserType.UseTokenInUrl Then
            Dim bPageRequest As Boolean = False
            If Not ObjForm Is Nothing Then
                bPageRequest = (UserType.TableVar = ObjForm.GetValue("t"))
            End If
            If ew_Get("t") <> "" Then
                bPageRequest = (UserType.TableVar = ew_Get("t"))
            End If
            Return bPageRequest
        Else
            Return True
        End If
    End Function

    ' Get page object
    Public ReadOnly Property AspNetPage() As UserTypeadd
        Get
            ' DirectCast throws if the parent page is not a UserTypeadd.
            Return DirectCast(m_ParentPage, UserTypeadd)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member and delegates to the parent page, so this worker and the parent
    ''' always share one table object.
    ''' </summary>
    Public Shadows Property UserType() As cUserType
        Get
            Return Me.ParentPage.UserType
        End Get
        Set(ByVal value As cUserType)
            Me.ParentPage.UserType = value
        End Set
    End Property

    Public Shadows Property Users() As cUsers
        Get
            Return Me.ParentPage.Users
        End Get
        Set(ByVal value As cUsers)
            Me.ParentPage.Users = value
        End Set
    End Property


    ''' <summary>
    ''' Must run before Page_Init. Pointing m_Table and CurrentTable at UserType makes the base page
    ''' helpers work on this table.
    ''' </summary>
    Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
        m_ParentPage = APage
        m_Page = Me
        m_PageID = "add"
        m_PageObjName = "UserType_add"
        m_PageObjTypeName = "cUserType_add"

        If Language Is Nothing Then
            Language = New cLanguage(Me)
        End If
        If UserType Is Nothing Then
            UserType = New cUserType(Me)
        End If

        If Users Is Nothing Then
            Users = New cUsers(Me)
        End If
        m_TableName = "UserType"
        m_Table = UserType
        CurrentTable = UserType

        ' Connect to database
        If Conn Is Nothing Then
            Conn = New cConnection()
        End If
    End Sub

    '
    ' Page_Init
    '
    Public Sub Page_Init()

        ' Security
        Security = New cAdvancedSecurity(Me)
        ' An automatic login is tried first. Response.Redirect with one argument ends the
        ' response, so each Page_Terminate call with a URL stops the checks that follow it.
        If (Not Security.IsLoggedIn()) Then Security.AutoLogin()
        If (Not Security.IsLoggedIn()) Then
            Security.SaveLastUrl()
            Page_Terminate("login.aspx")
        End If
        ' The current user level is loaded for this table between the Loading and Loaded hooks,
        ' and the login check is then repeated before add permission is tested.
        Security.TablePermission_Loading()
        Security.LoadCurrentUserLevel(TableName)
        Security.TablePermission_Loaded()
        If (Not Security.IsLoggedIn()) Then
            Security.SaveLastUrl()
            Page_Terminate("login.aspx")
        End If
        If (Not Security.CanAdd) Then
            Security.SaveLastUrl()
            Page_Terminate("UserTypelist.aspx")
        End If
        Security.UserID_Loading()
        ' A user ID is loaded only for a logged-in user, while both hooks around it always run.
        If Security.IsLoggedIn() Then Security.LoadUserID()
        Security.UserID_Loaded()

        ' Create form object
        ObjForm = New cFormObj
        ' ObjForm must exist before Page_Main reads the posted values; the parent's Page_Loading
        ' and the local Page_Load hook run after all security checks have passed.
        ParentPage.Page_Loading()
        Page_Load()
    End Sub

    '
    ' Page_Unload
    '
    Public Sub Dispose() Implements IDisposable.Dispose
        ' An empty URL makes Page_Terminate run the unload hooks and dispose the connection and
        ' table objects without redirecting.
        Page_Terminate("") ' Page terminate
    End Sub

    '
    ' Page_Terminate
    '
    Public Sub Page_Terminate(ByVal url As String)
        ' Order matters: the unload hooks run first, then Page_Redirecting may rewrite the target
        ' ByRef, then the connection and table objects are disposed, and a redirect happens only
        ' if the final URL is non-empty.
        Page_Unload()
        Me.ParentPage.Page_Unloaded()

        Dim sUrl As String
        sUrl = url
        Page_Redirecting(sUrl)

        ' Close connection
        Conn.Dispose()
        UserType.Dispose()

        Users.Dispose()
        ' Redirect
        If ew_NotEmpty(sUrl) Then
            HttpContext.Current.Response.Clear()
            HttpContext.Current.Response.Redirect(sUrl)
        End If
    End Sub
    '
    ' Page Main
    '
    Sub Page_Main()

        ' Process form if post back
        If (ew_NotEmpty(ObjForm.GetValue("a_add"))) Then
            ' A postback is recognised by a non-empty a_add value; its value becomes the action
            ' code used by the Select below.
            UserType.CurrentAction = ObjForm.GetValue("a_add") ' Get form action
            CopyRecord = LoadOldRecord() ' Load old recordset
            LoadFormValues() ' Load form values

            ' Validate form
            If Not ValidateForm() Then
                ' Resetting the action to "I" stops the Select from inserting. The posted values
                ' are restored so the user sees the input again next to the error text.
                UserType.CurrentAction = "I" ' Form error, reset action
                UserType.EventCancelled = True
                RestoreFormValues()
                FailureMessage = gsFormError
            End If
        Else ' Not post back
            ' On first load a UserTypeID in the query string means copy mode: it becomes the table
            ' key and the row is loaded in the "C" branch. Without it the key is cleared and the
            ' default values are shown.
            CopyRecord = True ' Assume copy record
            If ew_Get("UserTypeID") <> "" Then
                UserType.UserTypeID.QueryStringValue = ew_Get("UserTypeID") ' Get key from QueryString
                UserType.SetKey("UserTypeID", UserType.UserTypeID.CurrentValue) ' Set up key
            Else
                UserType.SetKey("UserTypeID", "") ' Clear key
                CopyRecord = False
            End If
            If CopyRecord Then
                UserType.CurrentAction = "C" ' Copy record
            Else
                UserType.CurrentAction = "I" ' Display blank record
                LoadDefaultValues() ' Load default values
            End If
        End If

        ' Perform action based on action code
        Select Case UserType.CurrentAction
            ' Any other action code falls through with no action and simply renders the form.
            Case "I" ' Blank record, no action required
            Case "C" ' Copy an existing record
                If Not LoadRow() Then ' Load record based on key
                    FailureMessage = Language.Phrase("NoRecord") ' No record found
                    Page_Terminate("UserTypelist.aspx") ' No matching record, return to list
                End If
            Case "A" ' Add new record
                UserType.SendEmail = True ' Send email on add success
                ' When AddRow succeeds it sets the new identity on UserTypeID before the redirect.
                ' If the caller was the view page, the table's ViewUrl is used instead of the
                ' stored ReturnUrl.
                If AddRow(Conn.GetRow(OldRecordset)) Then ' Add successful
                    SuccessMessage = Language.Phrase("AddSuccess") ' Set up success message
                    Dim sReturnUrl As String
                    sReturnUrl = UserType.ReturnUrl
                    If (ew_GetPageName(sReturnUrl) = "UserTypeview.aspx") Then
                        sReturnUrl = UserType.ViewUrl ' View page, return to view page with keyurl directly
                    End If
                    Page_Terminate(sReturnUrl) ' Return to caller
                Else
                    UserType.EventCancelled = True ' Event cancelled
                    RestoreFormValues() ' Add failed, restore form values
                End If
        End Select

        ' Render row
        UserType.RowType = EW_ROWTYPE_ADD ' Render add type
        ' Every path that gets here renders as an add row, whatever the action was, with the
        ' attributes reset first.
        UserType.ResetAttrs()
        RenderRow()
    End Sub

    ''' <summary>
    ''' Moves ObjForm to index 0 to read a_confirm and then puts the previous index back, so later
    ''' form reads are not affected.
    ''' </summary>
    Sub GetUploadFiles()
        Dim inx As Integer = ObjForm.Index
        ObjForm.Index = 0
        Dim bConfirmPage As Boolean = ew_NotEmpty(ObjForm.GetValue("a_confirm"))
        ObjForm.Index = inx
    End Sub

    ''' <summary>
    ''' Each editable field starts as DBNull with OldValue equal to it, so a blank form shows no
    ''' changes; UserTypeID is left alone.
    ''' </summary>
    Sub LoadDefaultValues()
        UserType.UserTypeName.CurrentValue = System.DBNull.Value
        UserType.UserTypeName.OldValue = UserType.UserTypeName.CurrentValue
        UserType.Sort.CurrentValue = System.DBNull.Value
        UserType.Sort.OldValue = UserType.Sort.CurrentValue
        UserType.Show.CurrentValue = System.DBNull.Value
        UserType.Show.OldValue = UserType.Show.CurrentValue
    End Sub

    ''' <summary>
    ''' Fields flagged as detail keys keep their current values instead of taking posted data.
    ''' Posted inputs use the "x_" prefix.
    ''' </summary>
    Sub LoadFormValues()

        ' Load from form
        If Not UserType.UserTypeName.FldIsDetailKey Then
            UserType.UserTypeName.FormValue = ObjForm.GetValue("x_UserTypeName")
        End If
        If Not UserType.Sort.FldIsDetailKey Then
            UserType.Sort.FormValue = ObjForm.GetValue("x_Sort")
        End If
        If Not UserType.Show.FldIsDetailKey Then
            UserType.Show.FormValue = ObjForm.GetValue("x_Show")
        End If
    End Sub

    Sub RestoreFormValues()
        ' LoadOldRecord runs first and may load database values into the fields. The posted
        ' FormValues, including UserTypeID, then overwrite CurrentValue so the form shows what was
        ' typed.
        LoadOldRecord()
        UserType.UserTypeName.CurrentValue = UserType.UserTypeName.FormValue
        UserType.Sort.CurrentValue = UserType.Sort.FormValue
        UserType.Show.CurrentValue = UserType.Show.FormValue
        UserType.UserTypeID.CurrentValue = UserType.UserTypeID.FormValue
    End Sub

    Public Function LoadRow() As Boolean
        Dim rs As System.Data.SqlClient.SqlDataReader = Nothing
        ' The key filter is passed to Row_Selecting before it becomes the current filter. A
        ' missing row or any exception gives False, and the Finally block closes the temp reader
        ' on every path.
        Dim sFilter As String = UserType.KeyFilter
        UserType.Row_Selecting(sFilter)

        ' Call Row Selecting event
        UserType.CurrentFilter = sFilter
        Dim sSql As String = UserType.SQL
        Try
            rs = Conn.GetTempDataReader(sSql)
            If Not rs.Read() Then
                Return False
            Else
                LoadRowValues(rs) ' Load row values
            End If
            Return True
        Catch
            Return False
        Finally
            Conn.CloseTempDataReader()
        End Try
    End Function

    ' Load Row Values
    Public Sub LoadRowValues(ByRef dr As System.Data.SqlClient.SqlDataReader)

        ' Call Row Selected event
        If dr Is Nothing Then Exit Sub
        ' The reader's current row becomes a dictionary that Row_Selected sees before the field
        ' values are copied from it.
        Dim row As System.Collections.Specialized.OrderedDictionary = Conn.GetRow(dr)
        UserType.Row_Selected(row)

        UserType.UserTypeID.DbValue = row("UserTypeID")
        UserType.UserTypeName.DbValue = row("UserTypeName")
        UserType.Sort.DbValue = row("Sort")
        ' Show is stored as "1" or "0" so it matches the option values built in RenderRow and the
        ' "1" test used for view rows.
        UserType.Show.DbValue = IIf(ew_ConvertToBool(row("Show")), "1", "0")
    End Sub

    ' Load old record
    Function LoadOldRecord() As Boolean

        ' Load key values from QueryString
        Dim bValidKey As Boolean = True
        ' The key comes from the table's stored key, which Page_Main set from the query string on
        ' first load.
        If ew_NotEmpty(UserType.GetKey("UserTypeID")) Then
            UserType.UserTypeID.CurrentValue = UserType.GetKey("UserTypeID") ' UserTypeID
        Else
            bValidKey = False
        End If

        ' Load old recordset
        If bValidKey Then
            UserType.CurrentFilter = UserType.KeyFilter
            Dim sSql As String = UserType.SQL
            ' The temp reader is left open here because Page_Main later reads it through
            ' Conn.GetRow. With a valid key but no matching row, the method still returns True
            ' without loading any values.
            OldRecordset = Conn.GetTempDataReader(sSql)
            If Not OldRecordset Is Nothing Then
                If OldRecordset.Read() Then
                    LoadRowValues(OldRecordset) ' Load row values
                    Return True
                End If
            End If
        Else
            OldRecordset = Nothing
        End If
        Return bValidKey
    End Function

    ''' <summary>
    ''' Calls the Row_Rendering hook first. View rows copy the current values into the display
    ''' values, and add rows HTML-encode the text fields and build the option list for Show.
    ''' </summary>
    Sub RenderRow()
        UserType.Row_Rendering()

        ' Render view codes

        If UserType.RowType = EW_ROWTYPE_VIEW Then ' View row

            ' UserTypeID
            UserType.UserTypeID.ViewValue = UserType.UserTypeID.CurrentValue
            UserType.UserTypeID.ViewCustomAttributes = ""

            ' UserTypeName
            UserType.UserTypeName.ViewValue = UserType.UserTypeName.CurrentValue
            UserType.UserTypeName.ViewCustomAttributes = ""

            ' Sort
            UserType.Sort.ViewValue = UserType.Sort.CurrentValue
            UserType.Sort.ViewCustomAttributes = ""

            ' Show
            If System.Convert.ToString(UserType.Show.CurrentValue) = "1" Then
                ' Caption 1 belongs to the value "1" and caption 2 to every other value; an empty
                ' caption falls back to "Y" or "N".
                UserType.Show.ViewValue = IIf(UserType.Show.FldTagCaption(1) <> "", UserType.Show.FldTagCaption(1), "Y")
            Else
                UserType.Show.ViewValue = IIf(UserType.Show.FldTagCaption(2) <> "", UserType.Show.FldTagCaption(2), "N")
            End If
            UserType.Show.ViewCustomAttributes = ""

            ' UserTypeName
            UserType.UserTypeName.LinkCustomAttributes = ""
            UserType.UserTypeName.HrefValue = ""
            UserType.UserTypeName.TooltipValue = ""

            ' Sort
            UserType.Sort.LinkCustomAttributes = ""
            UserType.Sort.HrefValue = ""
            UserType.Sort.TooltipValue = ""

            ' Show
            UserType.Show.LinkCustomAttributes = ""
            UserType.Show.HrefValue = ""
            UserType.Show.TooltipValue = ""

        ElseIf UserType.RowType = EW_ROWTYPE_ADD Then ' Add row

            ' UserTypeName
            UserType.UserTypeName.EditCustomAttributes = ""
            UserType.UserTypeName.EditValue = ew_HtmlEncode(UserType.UserTypeName.CurrentValue)

            ' Sort
            UserType.Sort.EditCustomAttributes = ""
            UserType.Sort.EditValue = ew_HtmlEncode(UserType.Sort.CurrentValue)

            ' Show
            UserType.Show.EditCustomAttributes = ""
            ' Each option is an OrderedDictionary whose key "0" holds the stored value and whose
            ' key "1" holds the caption. With no captions set, EditValue becomes
            ' [{"0":"1","1":"Yes"},{"0":"0","1":"No"}].
            alwrk = New System.Collections.ArrayList
            odwrk = New System.Collections.Specialized.OrderedDictionary
            odwrk.Add("0", "1")
            odwrk.Add("1", IIf(ew_NotEmpty(UserType.Show.FldTagCaption(1)), UserType.Show.FldTagCaption(1), "Yes"))
            alwrk.Add(odwrk)
            odwrk = New System.Collections.Specialized.OrderedDictionary
            odwrk.Add("0", "0")
            odwrk.Add("1", IIf(ew_NotEmpty(UserType.Show.FldTagCaption(2)), UserType.Show.FldTagCaption(2), "No"))
            alwrk.Add(odwrk)
            UserType.Show.EditValue = alwrk

            ' Edit refer script
            ' UserTypeName

            UserType.UserTypeName.HrefValue = ""

            ' Sort
            UserType.Sort.HrefValue = ""

            ' Show
            UserType.Show.HrefValue = ""
        End If
        ' Field titles are set up only for the add, edit and search row types.
        If UserType.RowType = EW_ROWTYPE_ADD OrElse UserType.RowType = EW_ROWTYPE_EDIT OrElse UserType.RowType = EW_ROWTYPE_SEARCH Then ' Add / Edit row
            UserType.SetupFieldTitles()
        End If

        ' Row Rendered event
        If UserType.RowType <> EW_ROWTYPE_AGGREGATEINIT Then ' Not for the aggregate row
            ' Row_Rendered is skipped only for aggregate-initialisation rows.
            UserType.Row_Rendered()
        End If
    End Sub

    ' Validate form
    Function ValidateForm() As Boolean

        ' Initialize form error message
        gsFormError = ""

        ' Sort is the only field checked here. For example, Sort "abc" fails ew_CheckInteger, its
        ' error text goes into gsFormError, and the method returns False.
        If Not ew_CheckInteger(UserType.Sort.FormValue) Then
            ew_AddMessage(gsFormError, UserType.Sort.FldErrMsg)
        End If

        ' Return validate result
        Dim bValidateForm As Boolean = ew_Empty(gsFormError)

        ' Call Form_CustomValidate event
        Dim sFormCustomError As String = ""
        ' AndAlso skips Form_CustomValidate whenever a built-in check has already failed; any text
        ' the hook returns is still merged into gsFormError.
        bValidateForm = bValidateForm AndAlso Form_CustomValidate(sFormCustomError)

        ' Set up error message
        ew_AddMessage(gsFormError, sFormCustomError)
        Return bValidateForm

    End Function

    ' Add record
    Function AddRow(ByVal RsOld As System.Collections.Specialized.OrderedDictionary) As Boolean
        Dim bInsertRow As Boolean = False
        Dim rs As System.Data.SqlClient.SqlDataReader
        Dim rsnew As System.Collections.Specialized.OrderedDictionary = New System.Collections.Specialized.OrderedDictionary
        Dim sFilter As String = ""
        rs = Nothing
        Try

            ' Field UserTypeName
            UserType.UserTypeName.SetDbValue(rsnew, UserType.UserTypeName.CurrentValue, System.DBNull.Value, False)

            ' Field Sort
            UserType.Sort.SetDbValue(rsnew, UserType.Sort.CurrentValue, System.DBNull.Value, False)

            ' Field Show
            UserType.Show.SetDbValue(rsnew, ew_ConvertToBool(UserType.Show.CurrentValue), System.DBNull.Value, False)
        Catch ex As Exception
            FailureMessage = ex.Message
            Return False
        End Try

        ' Call Row Inserting event
        If UserType.Row_Inserting(RsOld, rsnew) Then
            Try
                UserType.Insert(rsnew) ' Insert
                bInsertRow = True ' Insert successful
            Catch ex As Exception
                FailureMessage = ex.Message
                bInsertRow = False
            End Try
        Else
            If UserType.CancelMessage <> "" Then
                FailureMessage = UserType.CancelMessage
                UserType.CancelMessage = ""
            Else
                FailureMessage = Language.Phrase("InsertCancelled")
            End If
            bInsertRow = False
        End If
        If bInsertRow Then
            ' The new identity is stored on the field and in rsnew, so Row_Inserted and the later
            ' return URL see the key.
            UserType.UserTypeID.DbValue = Conn.GetLastInsertId()
            rsnew("UserTypeID") = UserType.UserTypeID.DbValue
        End If

        ' Call Row Inserted event
        If bInsertRow Then
            UserType.Row_Inserted(RsOld, rsnew)
        End If
        Return bInsertRow
    End Function

    ''' <summary>
    ''' Empty hook called at the end of Page_Init.
    ''' </summary>
    Sub Page_Load()
    End Sub

    Sub Page_Unload()
    End Sub

    ''' <summary>
    ''' Empty hook; the URL arrives ByRef, so code placed here could change or blank the redirect
    ''' target.
    ''' </summary>
    Sub Page_Redirecting(ByRef url As String)
    End Sub

    Sub Message_Showing(ByRef msg As String, ByVal type As String)
    End Sub

    Sub Page_DataRendering(ByRef header As String)
    End Sub

    Sub Page_DataRendered(ByRef footer As String)
    End Sub

    ' Form Custom Validate event
    Function Form_CustomValidate(ByRef CustomError As String) As Boolean

        ' Return error message in CustomError
        Return True
    End Function
End Class
End Class
