Imports System.Data.SqlClient
Imports System.Collections.Specialized

Public Class CompanyFAQview
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public CompanyFAQ_view As cCompanyFAQ_view

#Region "Page class"

    Public Class cCompanyFAQ_view
        Inherits AspNetMakerPage
        Implements IDisposable

        ' Page URLs
        Public AddUrl As String = ""
        Public EditUrl As String = ""
        Public DeleteUrl As String = ""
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

        ' Table object (CompanyFAQ)
        Public Property CompanyFAQ() As cCompanyFAQ
            Get
                Return ParentPage.CompanyFAQ
            End Get
            Set(ByVal v As cCompanyFAQ)
                ParentPage.CompanyFAQ = v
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
            m_PageObjName = "CompanyFAQ_view"

            ' Page object type name
            m_PageObjTypeName = "cCompanyFAQ_view"

            ' Initialize other table object
            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If
            If CompanyFAQ Is Nothing Then
                CompanyFAQ = New cCompanyFAQ(Me)
            End If

            ' Table object (CompanyFAQ)
            m_TableName = "CompanyFAQ"
            m_Table = CompanyFAQ

            ' Initialize table object
            CurrentTable = CompanyFAQ

            ' Initialize URLs: the export link refers to the same record
            Dim sKeyUrl As String = ""
            If ew_NotEmpty(ew_Get("FAQID")) Then
                RecKey("FAQID") = ew_Get("FAQID")
                sKeyUrl = sKeyUrl & "&FAQID=" & ew_UrlEncode(RecKey("FAQID"))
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
                Page_Terminate("CompanyFAQlist.aspx") ' Return to list
            End If
            Security.UserID_Loading()
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Setup export options
            If ew_Get("export") <> "" Then
                CompanyFAQ.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                CompanyFAQ.Export = ew_Post("exporttype")
            End If
            gsExport = CompanyFAQ.Export ' Get export parameter, used in header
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
            CompanyFAQ.Dispose()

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
            If ew_Get("FAQID") <> "" Then
                CompanyFAQ.FAQID.QueryStringValue = ew_Get("FAQID")
                RecKey("FAQID") = CompanyFAQ.FAQID.QueryStringValue
            End If
            CompanyFAQ.CurrentAction = "I" ' Display form
            If Not LoadRow() Then
                If ew_Empty(SuccessMessage) AndAlso ew_Empty(FailureMessage) Then
                    FailureMessage = Language.Phrase("NoRecord") ' No record found
                End If
                sReturnUrl = "CompanyFAQlist.aspx" ' No matching record, return to list
            End If
            If sReturnUrl <> "" Then
                Page_Terminate(sReturnUrl)
            End If

            ' Render row
            CompanyFAQ.RowType = EW_ROWTYPE_VIEW
            CompanyFAQ.ResetAttrs()
            RenderRow()
        End Sub
        Public RecKey As New Hashtable

        '
        ' Load row based on key values
        '
        Public Function LoadRow() As Boolean
            Dim sFilter As String = CompanyFAQ.KeyFilter

            ' Call Row Selecting event
            CompanyFAQ.Row_Selecting(sFilter)

            ' Load SQL based on filter
            CompanyFAQ.CurrentFilter = sFilter
            Dim sSql As String = CompanyFAQ.SQL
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
            CompanyFAQ.Row_Selected(row)
            CompanyFAQ.FAQID.DbValue = row("FAQID")
            CompanyFAQ.FAQName_Unused.DbValue = row("FAQName_Unused")
            CompanyFAQ.Sort.DbValue = row("Sort")
            ' Show is held as the string "1" or "0", the value the page compares with
            CompanyFAQ.Show.DbValue = IIf(ew_ConvertToBool(row("Show")), "1", "0")
            CompanyFAQ.ApplicationIDs.DbValue = row("ApplicationIDs")
            CompanyFAQ.UserID_Add.DbValue = row("UserID_Add")
            CompanyFAQ.Date_Add.DbValue = row("Date_Add")
            CompanyFAQ.UserID_Edit.DbValue = row("UserID_Edit")
            CompanyFAQ.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        ' Full name of a user, or the user ID when no user has it
        Function UserFullName(ByVal UserID As Object) As Object
            If ew_Empty(UserID) Then Return DBNull.Value
            Dim Params As New OrderedDictionary
            Params("UserID") = UserID
            Dim sName As Object = Conn.ExecuteScalar("SELECT [FullName] FROM [dbo].[Users] WHERE [UserID] = @UserID", Params)
            Return IIf(sName Is Nothing, UserID, sName)
        End Function

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()

            ' Initialize URLs
            AddUrl = CompanyFAQ.AddUrl
            EditUrl = CompanyFAQ.EditUrl
            DeleteUrl = CompanyFAQ.DeleteUrl
            ListUrl = CompanyFAQ.ListUrl

            ' Call Row Rendering event
            CompanyFAQ.Row_Rendering()

            '-------------
            '  View Row
            '-------------

            If CompanyFAQ.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' FAQName_Unused, Sort, ApplicationIDs
                For Each fld As cField In New cField() {CompanyFAQ.FAQName_Unused, CompanyFAQ.Sort, CompanyFAQ.ApplicationIDs}
                    fld.ViewValue = fld.CurrentValue
                Next

                ' Show
                If Convert.ToString(CompanyFAQ.Show.CurrentValue) = "1" Then
                    CompanyFAQ.Show.ViewValue = IIf(CompanyFAQ.Show.FldTagCaption(1) <> "", CompanyFAQ.Show.FldTagCaption(1), "Y")
                Else
                    CompanyFAQ.Show.ViewValue = IIf(CompanyFAQ.Show.FldTagCaption(2) <> "", CompanyFAQ.Show.FldTagCaption(2), "N")
                End If

                ' UserID_Add, Date_Add, UserID_Edit, Date_Edit
                CompanyFAQ.UserID_Add.ViewValue = UserFullName(CompanyFAQ.UserID_Add.CurrentValue)
                CompanyFAQ.Date_Add.ViewValue = ew_FormatDateTime(CompanyFAQ.Date_Add.CurrentValue, 11)
                CompanyFAQ.UserID_Edit.ViewValue = UserFullName(CompanyFAQ.UserID_Edit.CurrentValue)
                CompanyFAQ.Date_Edit.ViewValue = ew_FormatDateTime(CompanyFAQ.Date_Edit.CurrentValue, 11)
            End If

            ' Call Row Rendered event
            If CompanyFAQ.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                CompanyFAQ.Row_Rendered()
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
            If ew_NotEmpty(CompanyFAQ.Export) Then ExportOptions.HideAllOptions()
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
        CompanyFAQ_view = New cCompanyFAQ_view(Me)
        CurrentPage = CompanyFAQ_view

        ' Page Init
        CompanyFAQ_view.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ew_Header(False)
        CompanyFAQ_view.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If CompanyFAQ_view IsNot Nothing Then
            CompanyFAQ_view.Dispose()
        End If
    End Sub
End Class
