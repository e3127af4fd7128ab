Partial Public Class CompanyFAQDictionaryadd
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public CompanyFAQDictionary_add As cCompanyFAQDictionary_add

#Region "Page_Load"

    '
    ' Page load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        CompanyFAQDictionary_add = New cCompanyFAQDictionary_add(Me)
        CurrentPage = CompanyFAQDictionary_add
        ' Page_Init runs the login and add-permission checks; a failed check redirects and ends
        ' the response, so Page_Main is not reached.
        CompanyFAQDictionary_add.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        CompanyFAQDictionary_add.Page_Main()
    End Sub

    '
    ' Page unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        If Not CompanyFAQDictionary_add Is Nothing Then
            CompanyFAQDictionary_add.Dispose()
        End If
    End Sub
#End Region

#Region "Page Class"

    '
    ' Page class
    '
    Class cCompanyFAQDictionary_add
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

        ' Table object (CompanyFAQDictionary)
        Public Property CompanyFAQDictionary() As cCompanyFAQDictionary
            Get
                Return ParentPage.CompanyFAQDictionary
            End Get
            Set(ByVal v As cCompanyFAQDictionary)
                ParentPage.CompanyFAQDictionary = v
            End Set
        End Property

        ' Page main
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "add"
            m_PageObjName = "CompanyFAQDictionary_add"
            m_PageObjTypeName = "cCompanyFAQDictionary_add"

            ' Language object
            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If

            ' Table object (CompanyFAQDictionary)
            If CompanyFAQDictionary Is Nothing Then
                CompanyFAQDictionary = New cCompanyFAQDictionary(Me)
            End If

            ' Initialize table object
            m_TableName = "CompanyFAQDictionary"
            m_Table = CompanyFAQDictionary
            CurrentTable = CompanyFAQDictionary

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
                Page_Terminate("CompanyFAQDictionarylist.aspx")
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
            CompanyFAQDictionary.Dispose()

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
                CompanyFAQDictionary.CurrentAction = ObjForm.GetValue("a_add") ' Get form action
                LoadFormValues() ' Load form values

                ' Validate form
                If Not ValidateForm() Then
                    ' Resetting to "I" skips the insert; the form is shown again with the posted
                    ' values and the errors.
                    CompanyFAQDictionary.CurrentAction = "I" ' Form error, reset action
                    CompanyFAQDictionary.EventCancelled = True
                    FailureMessage = gsFormError ' Set form error message
                End If
            Else ' Not post back
                CompanyFAQDictionary.CurrentAction = "I" ' Display blank record
            End If

            ' Perform action based on action code
            Select Case CompanyFAQDictionary.CurrentAction
                Case "I" ' Blank record, no action required
                Case "A" ' Add new record
                    CompanyFAQDictionary.SendEmail = True ' Send email on add success
                    If AddRow() Then ' Add successful
                        SuccessMessage = Language.Phrase("AddSuccess") ' Set up success message
                        Page_Terminate(CompanyFAQDictionary.ReturnUrl) ' Return to caller
                    Else
                        CompanyFAQDictionary.EventCancelled = True ' Event cancelled
                    End If
            End Select

            ' Render row
            CompanyFAQDictionary.RowType = EW_ROWTYPE_ADD ' Render add type
            CompanyFAQDictionary.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Sub LoadFormValues()
            If Not CompanyFAQDictionary.FAQID.FldIsDetailKey Then
                CompanyFAQDictionary.FAQID.FormValue = ObjForm.GetValue("x_FAQID")
            End If
            If Not CompanyFAQDictionary.LanguageID.FldIsDetailKey Then
                CompanyFAQDictionary.LanguageID.FormValue = ObjForm.GetValue("x_LanguageID")
            End If
            If Not CompanyFAQDictionary.Question.FldIsDetailKey Then
                CompanyFAQDictionary.Question.FormValue = ObjForm.GetValue("x_Question")
            End If
            If Not CompanyFAQDictionary.Answer.FldIsDetailKey Then
                CompanyFAQDictionary.Answer.FormValue = ObjForm.GetValue("x_Answer")
            End If
        End Sub

        ' Render row values based on field settings
        Sub RenderRow()

            ' Call Row Rendering event
            CompanyFAQDictionary.Row_Rendering()

            ' Add row
            If CompanyFAQDictionary.RowType = EW_ROWTYPE_ADD Then

                ' FAQID
                CompanyFAQDictionary.FAQID.EditCustomAttributes = ""
                ' A master FAQ kept in the session is the value; the page then posts it from a
                ' hidden field.
                If ew_NotEmpty(CompanyFAQDictionary.FAQID.SessionValue) Then
                    CompanyFAQDictionary.FAQID.CurrentValue = CompanyFAQDictionary.FAQID.SessionValue
                Else
                    CompanyFAQDictionary.FAQID.EditValue = ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue)
                End If

                ' LanguageID
                CompanyFAQDictionary.LanguageID.EditCustomAttributes = ""
                ' Options {0: value, 1: caption} from the languages; the page writes the caption
                ' as it is, so it is encoded here.
                sSqlWrk = "SELECT [LanguageID], [LanguageName] FROM [dbo].[Languages] ORDER BY [LanguageID]"
                drWrk = Conn.GetTempDataReader(sSqlWrk)
                alwrk = New ArrayList
                Do While drWrk.Read()
                    odwrk = New System.Collections.Specialized.OrderedDictionary
                    odwrk.Add("0", drWrk("LanguageID"))
                    odwrk.Add("1", ew_HtmlEncode(drWrk("LanguageName")))
                    alwrk.Add(odwrk)
                Loop
                Conn.CloseTempDataReader()
                CompanyFAQDictionary.LanguageID.EditValue = alwrk

                ' Question
                CompanyFAQDictionary.Question.EditCustomAttributes = ""
                CompanyFAQDictionary.Question.EditValue = ew_HtmlEncode(CompanyFAQDictionary.Question.CurrentValue)

                ' Answer
                CompanyFAQDictionary.Answer.EditCustomAttributes = ""
                CompanyFAQDictionary.Answer.EditValue = ew_HtmlEncode(CompanyFAQDictionary.Answer.CurrentValue)
            End If
            If CompanyFAQDictionary.RowType = EW_ROWTYPE_ADD OrElse CompanyFAQDictionary.RowType = EW_ROWTYPE_EDIT OrElse CompanyFAQDictionary.RowType = EW_ROWTYPE_SEARCH Then ' Add/Edit/Search row
                CompanyFAQDictionary.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            CompanyFAQDictionary.Row_Rendered()
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean

            ' Initialize form error message
            gsFormError = ""

            ' The fields the page's script requires in the browser
            If ew_Empty(CompanyFAQDictionary.LanguageID.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyFAQDictionary.LanguageID.FldCaption)
            End If
            If ew_Empty(CompanyFAQDictionary.Question.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyFAQDictionary.Question.FldCaption)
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

                ' FAQID
                CompanyFAQDictionary.FAQID.SetDbValue(row, CompanyFAQDictionary.FAQID.CurrentValue, System.DBNull.Value, False)

                ' LanguageID
                CompanyFAQDictionary.LanguageID.SetDbValue(row, CompanyFAQDictionary.LanguageID.CurrentValue, System.DBNull.Value, False)

                ' Question
                CompanyFAQDictionary.Question.SetDbValue(row, CompanyFAQDictionary.Question.CurrentValue, System.DBNull.Value, False)

                ' Answer
                CompanyFAQDictionary.Answer.SetDbValue(row, CompanyFAQDictionary.Answer.CurrentValue, System.DBNull.Value, False)
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            End Try

            ' Call Row Inserting event
            If CompanyFAQDictionary.Row_Inserting(Nothing, row) Then
                Try
                    CompanyFAQDictionary.Insert(row) ' Insert command
                    AddRow = True
                Catch ex As Exception
                    FailureMessage = ex.Message
                    AddRow = False
                End Try
            Else
                If CompanyFAQDictionary.CancelMessage <> "" Then
                    FailureMessage = CompanyFAQDictionary.CancelMessage
                    CompanyFAQDictionary.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("InsertCancelled")
                End If
                AddRow = False
            End If
            If AddRow Then

                ' Get insert id
                CompanyFAQDictionary.DictionaryID.DbValue = Conn.GetLastInsertId()
                row("DictionaryID") = CompanyFAQDictionary.DictionaryID.DbValue

                ' Call Row Inserted event
                CompanyFAQDictionary.Row_Inserted(Nothing, row)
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
