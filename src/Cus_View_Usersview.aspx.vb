Imports System.Data.SqlClient
Imports System.Collections.Specialized

Public Class Cus_View_Usersview
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public Cus_View_Users_view As cCus_View_Users_view

#Region "Page class"

    Public Class cCus_View_Users_view
        Inherits AspNetMakerPage
        Implements IDisposable

        ' Page URLs
        Public EditUrl As String = ""
        Public ListUrl As String = ""

        ' Export URLs
        Public ExportPrintUrl As String = ""

        ' Message
        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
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
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" + sMessage + "</p>")
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If

            ' Success Message
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" + sSuccessMessage + "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If

            ' Failure Message
            Dim sErrorMessage As String = FailureMessage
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

        ' Table object (Cus_View_Users)
        Public Property Cus_View_Users() As cCus_View_Users
            Get
                Return ParentPage.Cus_View_Users
            End Get
            Set(ByVal v As cCus_View_Users)
                ParentPage.Cus_View_Users = v
            End Set
        End Property

        '
        ' Class initialize
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me

            ' Page ID (for backward compatibility only)
            m_PageID = "view"

            ' Page object name
            m_PageObjName = "Cus_View_Users_view"

            ' Page object type name
            m_PageObjTypeName = "cCus_View_Users_view"

            ' Initialize other table object
            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If
            If Cus_View_Users Is Nothing Then
                Cus_View_Users = New cCus_View_Users(Me)
            End If

            ' Table object (Cus_View_Users)
            m_TableName = "Cus_View_Users"
            m_Table = Cus_View_Users

            ' Initialize table object
            CurrentTable = Cus_View_Users

            ' Initialize URLs: the export link refers to the same record
            Dim sKeyUrl As String = ""
            If ew_NotEmpty(ew_Get("UserID")) Then
                RecKey("UserID") = ew_Get("UserID")
                sKeyUrl = sKeyUrl & "&UserID=" & ew_UrlEncode(RecKey("UserID"))
            End If
            ExportPrintUrl = ew_CurrentPage() + "?export=print" + sKeyUrl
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
            Security = New cAdvancedSecurity(Me)

            ' Security
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If

            ' Table Permission
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            If Not Security.CanView Then
                Security.SaveLastUrl()
                Page_Terminate("Cus_View_Userslist.aspx") ' Return to list
            End If
            Security.UserID_Loading()
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Setup export options
            If ew_Get("export") <> "" Then
                Cus_View_Users.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                Cus_View_Users.Export = ew_Post("exporttype")
            End If
            gsExport = Cus_View_Users.Export ' Get export parameter, used in header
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
            Conn.Dispose()

            ' Clean up
            Cus_View_Users.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        '
        ' -- CurrentPage entry point
        '
        Public Sub Page_Main()
            Dim sReturnUrl As String = ""

            ' Get key: without one no row matches, and the user returns to the list
            If ew_Get("UserID") <> "" Then
                Cus_View_Users.UserID.QueryStringValue = ew_Get("UserID")
                RecKey("UserID") = Cus_View_Users.UserID.QueryStringValue
            End If
            Cus_View_Users.CurrentAction = "I" ' Display form
            If Not LoadRow() Then
                If ew_Empty(SuccessMessage) AndAlso ew_Empty(FailureMessage) Then
                    FailureMessage = Language.Phrase("NoRecord") ' No record found
                End If
                sReturnUrl = "Cus_View_Userslist.aspx" ' No matching record, return to list
            End If
            If sReturnUrl <> "" Then
                Page_Terminate(sReturnUrl)
            End If

            ' Render row
            Cus_View_Users.RowType = EW_ROWTYPE_VIEW
            Cus_View_Users.ResetAttrs()
            RenderRow()
        End Sub
        Public RecKey As New Hashtable

        '
        ' Load row based on key values
        '
        Public Function LoadRow() As Boolean
            Dim sFilter As String = Cus_View_Users.KeyFilter

            ' Call Row Selecting event
            Cus_View_Users.Row_Selecting(sFilter)

            ' Load SQL based on filter
            Cus_View_Users.CurrentFilter = sFilter
            Dim sSql As String = Cus_View_Users.SQL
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
            If dr Is Nothing Then
                Exit Sub
            End If

            ' Call Row Selected event
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            Cus_View_Users.Row_Selected(row)
            Cus_View_Users.UserID.DbValue = row("UserID")
            Cus_View_Users.FullName.DbValue = row("FullName")
            Cus_View_Users.JobTitle.DbValue = row("JobTitle")
            Cus_View_Users.zEmail.DbValue = row("Email")
            Cus_View_Users.Mobile.DbValue = row("Mobile")
            Cus_View_Users.Username.DbValue = row("Username")
            Cus_View_Users.Password.DbValue = row("Password")
        End Sub

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()

            ' Initialize URLs
            EditUrl = Cus_View_Users.EditUrl
            ListUrl = Cus_View_Users.ListUrl

            ' Call Row Rendering event
            Cus_View_Users.Row_Rendering()

            '-------------
            '  View Row
            '-------------

            If Cus_View_Users.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' FullName, JobTitle, Email, Mobile, Username, Password
                For Each fld As cField In New cField() {Cus_View_Users.FullName, Cus_View_Users.JobTitle, Cus_View_Users.zEmail, Cus_View_Users.Mobile, Cus_View_Users.Username, Cus_View_Users.Password}
                    fld.ViewValue = fld.CurrentValue
                Next
            End If

            ' Call Row Rendered event
            If Cus_View_Users.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                Cus_View_Users.Row_Rendered()
            End If
        End Sub
        Public ExportOptions As cListOptions ' Export options

        ' Setup export options: the printer-friendly page only
        Sub SetupExportOptions()
            Dim item As cListOption
            item = ExportOptions.Add("print")
            item.Body = "<a href=""" + ExportPrintUrl + """>" + Language.Phrase("PrinterFriendly") + "</a>"
            item.Visible = True

            ' Hide all options
            If ew_NotEmpty(Cus_View_Users.Export) Then ExportOptions.HideAllOptions()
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

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cus_View_Users_view = New cCus_View_Users_view(Me)
        CurrentPage = Cus_View_Users_view

        ' Page Init
        Cus_View_Users_view.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ew_Header(False)
        Cus_View_Users_view.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If Cus_View_Users_view IsNot Nothing Then
            Cus_View_Users_view.Dispose()
        End If
    End Sub
End Class
