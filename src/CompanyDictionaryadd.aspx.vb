Partial Public Class CompanyDictionaryadd
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public CompanyDictionary_add As cCompanyDictionary_add

#Region "Page_Load"

    '
    ' Page load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        CompanyDictionary_add = New cCompanyDictionary_add(Me)
        CurrentPage = CompanyDictionary_add
        ' Page_Init runs the login and add-permission checks; a failed check redirects and ends
        ' the response, so Page_Main is not reached.
        CompanyDictionary_add.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        CompanyDictionary_add.Page_Main()
    End Sub

    '
    ' Page unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        If Not CompanyDictionary_add Is Nothing Then
            CompanyDictionary_add.Dispose()
        End If
    End Sub
#End Region

#Region "Page Class"

    '
    ' Page class
    '
    Class cCompanyDictionary_add
        Inherits AspNetMakerPage
        Implements IDisposable

        ' Private members
        Private drWrk As System.Data.Common.DbDataReader
        Private sSqlWrk As String
        Private alwrk As ArrayList
        Private odwrk As System.Collections.Specialized.OrderedDictionary

        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Message
        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sv, v)
                ew_Session("Travel_System_Centralized_Message") = sv
            End Set
        End Property

        ' Failure message
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sv, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sv
            End Set
        End Property

        ' Success message
        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                Dim sv As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sv, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sv
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            Dim msg As String = Message
            Message_Showing(msg, "")
            If ew_NotEmpty(msg) Then
                ew_Write("<p class=""ewMessage"">" & msg & "</p>")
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

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ' Table object (CompanyDictionary)
        Public Property CompanyDictionary() As cCompanyDictionary
            Get
                Return ParentPage.CompanyDictionary
            End Get
            Set(ByVal v As cCompanyDictionary)
                ParentPage.CompanyDictionary = v
            End Set
        End Property

        ' Page main
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "add"
            m_PageObjName = "CompanyDictionary_add"
            m_PageObjTypeName = "cCompanyDictionary_add"

            ' Language object
            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If

            ' Table object (CompanyDictionary)
            If CompanyDictionary Is Nothing Then
                CompanyDictionary = New cCompanyDictionary(Me)
            End If

            ' Initialize table object
            m_TableName = "CompanyDictionary"
            m_Table = CompanyDictionary
            CurrentTable = CompanyDictionary

            ' Open Connection
            If Conn Is Nothing Then Conn = New cConnection
        End Sub

        ' Page_Init
        Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' Users without add permission go to the list page, not the login page.
            If Not Security.CanAdd Then
                Security.SaveLastUrl()
                Page_Terminate("CompanyDictionarylist.aspx")
            End If
            Security.UserID_Loading()
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New cFormObj

            ' Page Load event
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ' Destructor
        Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("") ' Clean up page
        End Sub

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
            CompanyDictionary.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' Page main processing
        Sub Page_Main()

            ' Process form if post back
            If ew_NotEmpty(ObjForm.GetValue("a_add")) Then
                CompanyDictionary.CurrentAction = ObjForm.GetValue("a_add") ' Get form action
                LoadFormValues() ' Load form values

                ' Validate form
                If Not ValidateForm() Then
                    ' Resetting to "I" skips the insert; the form is shown again with the posted
                    ' values and the errors.
                    CompanyDictionary.CurrentAction = "I" ' Form error, reset action
                    CompanyDictionary.EventCancelled = True
                    FailureMessage = gsFormError ' Set form error message
                End If
            Else ' Not post back
                CompanyDictionary.CurrentAction = "I" ' Display blank record
            End If

            ' Perform action based on action code
            Select Case CompanyDictionary.CurrentAction
                Case "I" ' Blank record, no action required
                Case "A" ' Add new record
                    CompanyDictionary.SendEmail = True ' Send email on add success
                    If AddRow() Then ' Add successful
                        SuccessMessage = Language.Phrase("AddSuccess") ' Set up success message
                        Page_Terminate(CompanyDictionary.ReturnUrl) ' Return to caller
                    Else
                        CompanyDictionary.EventCancelled = True ' Event cancelled
                    End If
            End Select

            ' Render row
            CompanyDictionary.RowType = EW_ROWTYPE_ADD ' Render add type
            CompanyDictionary.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Sub LoadFormValues()
            If Not CompanyDictionary.CompanyID.FldIsDetailKey Then
                CompanyDictionary.CompanyID.FormValue = ObjForm.GetValue("x_CompanyID")
            End If
            If Not CompanyDictionary.LanguageID.FldIsDetailKey Then
                CompanyDictionary.LanguageID.FormValue = ObjForm.GetValue("x_LanguageID")
            End If
            If Not CompanyDictionary.zName.FldIsDetailKey Then
                CompanyDictionary.zName.FormValue = ObjForm.GetValue("x_zName")
            End If
            If Not CompanyDictionary.Address.FldIsDetailKey Then
                CompanyDictionary.Address.FormValue = ObjForm.GetValue("x_Address")
            End If
        End Sub

        ' Render row values based on field settings
        Sub RenderRow()

            ' Call Row Rendering event
            CompanyDictionary.Row_Rendering()

            ' Add row
            If CompanyDictionary.RowType = EW_ROWTYPE_ADD Then

                ' CompanyID
                CompanyDictionary.CompanyID.EditCustomAttributes = ""
                ' A master company kept in the session is the value; the page then shows it and
                ' posts it from a hidden field.
                If ew_NotEmpty(CompanyDictionary.CompanyID.SessionValue) Then
                    CompanyDictionary.CompanyID.CurrentValue = CompanyDictionary.CompanyID.SessionValue
                    CompanyDictionary.CompanyID.ViewValue = CompanyDictionary.CompanyID.CurrentValue
                    CompanyDictionary.CompanyID.ViewCustomAttributes = ""
                Else
                    ' Options {0: value, 1: caption} from the companies
                    sSqlWrk = "SELECT [CompanyID], [CompanyName] FROM [dbo].[Company] ORDER BY [CompanyName]"
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    alwrk = New ArrayList
                    Do While drWrk.Read()
                        odwrk = New System.Collections.Specialized.OrderedDictionary
                        odwrk.Add("0", drWrk("CompanyID"))
                        odwrk.Add("1", drWrk("CompanyName"))
                        alwrk.Add(odwrk)
                    Loop
                    Conn.CloseTempDataReader()
                    CompanyDictionary.CompanyID.EditValue = alwrk
                End If

                ' LanguageID
                CompanyDictionary.LanguageID.EditCustomAttributes = ""
                ' Options {0: value, 1: caption} from the languages
                sSqlWrk = "SELECT [LanguageID], [LanguageName] FROM [dbo].[Languages] ORDER BY [LanguageID]"
                drWrk = Conn.GetTempDataReader(sSqlWrk)
                alwrk = New ArrayList
                Do While drWrk.Read()
                    odwrk = New System.Collections.Specialized.OrderedDictionary
                    odwrk.Add("0", drWrk("LanguageID"))
                    odwrk.Add("1", drWrk("LanguageName"))
                    alwrk.Add(odwrk)
                Loop
                Conn.CloseTempDataReader()
                CompanyDictionary.LanguageID.EditValue = alwrk

                ' Name
                CompanyDictionary.zName.EditCustomAttributes = ""
                CompanyDictionary.zName.EditValue = ew_HtmlEncode(CompanyDictionary.zName.CurrentValue)

                ' Address
                CompanyDictionary.Address.EditCustomAttributes = ""
                CompanyDictionary.Address.EditValue = ew_HtmlEncode(CompanyDictionary.Address.CurrentValue)
            End If
            If CompanyDictionary.RowType = EW_ROWTYPE_ADD OrElse CompanyDictionary.RowType = EW_ROWTYPE_EDIT OrElse CompanyDictionary.RowType = EW_ROWTYPE_SEARCH Then ' Add/Edit/Search row
                CompanyDictionary.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            CompanyDictionary.Row_Rendered()
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean

            ' Initialize form error message
            gsFormError = ""

            ' The fields the page's script requires in the browser
            If ew_Empty(CompanyDictionary.CompanyID.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyDictionary.CompanyID.FldCaption)
            End If
            If ew_Empty(CompanyDictionary.LanguageID.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyDictionary.LanguageID.FldCaption)
            End If
            If ew_Empty(CompanyDictionary.zName.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyDictionary.zName.FldCaption)
            End If
            If ew_Empty(CompanyDictionary.Address.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyDictionary.Address.FldCaption)
            End If

            ' Return validate result
            ValidateForm = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            ValidateForm = ValidateForm AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)
        End Function

        ' Add record
        Function AddRow() As Boolean
            Dim row As New System.Collections.Specialized.OrderedDictionary

            ' Set up common fields
            Try

                ' CompanyID
                CompanyDictionary.CompanyID.SetDbValue(row, CompanyDictionary.CompanyID.CurrentValue, System.DBNull.Value, False)

                ' LanguageID
                CompanyDictionary.LanguageID.SetDbValue(row, CompanyDictionary.LanguageID.CurrentValue, System.DBNull.Value, False)

                ' Name
                CompanyDictionary.zName.SetDbValue(row, CompanyDictionary.zName.CurrentValue, System.DBNull.Value, False)

                ' Address
                CompanyDictionary.Address.SetDbValue(row, CompanyDictionary.Address.CurrentValue, System.DBNull.Value, False)
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            End Try

            ' Call Row Inserting event
            If CompanyDictionary.Row_Inserting(Nothing, row) Then
                Try
                    CompanyDictionary.Insert(row) ' Insert command
                    AddRow = True
                Catch ex As Exception
                    FailureMessage = ex.Message
                    AddRow = False
                End Try
            Else
                If CompanyDictionary.CancelMessage <> "" Then
                    FailureMessage = CompanyDictionary.CancelMessage
                    CompanyDictionary.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("InsertCancelled")
                End If
                AddRow = False
            End If
            If AddRow Then

                ' Get insert id
                CompanyDictionary.DictionaryID.DbValue = Conn.GetLastInsertId()
                row("DictionaryID") = CompanyDictionary.DictionaryID.DbValue

                ' Call Row Inserted event
                CompanyDictionary.Row_Inserted(Nothing, row)
            End If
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

        ' Form Custom Validate event
        Function Form_CustomValidate(ByRef CustomError As String) As Boolean

            '   Return error message in CustomError
            Return True
        End Function

#End Region

    End Class
#End Region

End Class
