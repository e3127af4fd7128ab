Partial Public Class CompanyVideosTypeedit
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public CompanyVideosType_edit As cCompanyVideosType_edit

#Region "Page_Load"

    '
    ' Page load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        CompanyVideosType_edit = New cCompanyVideosType_edit(Me)
        CurrentPage = CompanyVideosType_edit
        CompanyVideosType_edit.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        CompanyVideosType_edit.Page_Main()
    End Sub

    '
    ' Page unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        If Not CompanyVideosType_edit Is Nothing Then
            CompanyVideosType_edit.Dispose()
        End If
    End Sub
#End Region

#Region "Page Class"

    '
    ' Page class
    '
    Class cCompanyVideosType_edit
        Inherits AspNetMakerPage
        Implements IDisposable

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

        ' Table object (CompanyVideosType)
        Public Property CompanyVideosType() As cCompanyVideosType
            Get
                Return ParentPage.CompanyVideosType
            End Get
            Set(ByVal v As cCompanyVideosType)
                ParentPage.CompanyVideosType = v
            End Set
        End Property

        ' Page main
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"
            m_PageObjName = "CompanyVideosType_edit"
            m_PageObjTypeName = "cCompanyVideosType_edit"

            ' Language object
            If Language Is Nothing Then Language = New cLanguage(Me)

            ' Table object (CompanyVideosType)
            If CompanyVideosType Is Nothing Then CompanyVideosType = New cCompanyVideosType(Me)

            ' Initialize table object
            m_TableName = "CompanyVideosType"
            m_Table = CompanyVideosType
            CurrentTable = CompanyVideosType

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
            ' Users without edit permission go to the list page, not the login page.
            If Not Security.CanEdit Then
                Security.SaveLastUrl()
                Page_Terminate("CompanyVideosTypelist.aspx")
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

        ' Form Custom Validate event
        Function Form_CustomValidate(ByRef CustomError As String) As Boolean

            '   Return error message in CustomError
            Return True
        End Function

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
            CompanyVideosType.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' Page main processing
        Sub Page_Main()

            ' Load key from QueryString
            If ew_Get("TypeID") <> "" Then
                CompanyVideosType.TypeID.QueryStringValue = ew_Get("TypeID")
            End If

            ' Process form if post back; the key then comes from the posted x_TypeID
            If ew_NotEmpty(ObjForm.GetValue("a_edit")) Then
                CompanyVideosType.CurrentAction = ObjForm.GetValue("a_edit") ' Get action code
                LoadFormValues() ' Get form values
            Else
                CompanyVideosType.CurrentAction = "I" ' Default action is display
            End If

            ' Check if valid key
            If ew_Empty(CompanyVideosType.TypeID.CurrentValue) Then Page_Terminate("CompanyVideosTypelist.aspx") ' Invalid key, return to list

            ' Validate form if post back
            If ew_NotEmpty(ObjForm.GetValue("a_edit")) Then
                If Not ValidateForm() Then
                    CompanyVideosType.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    CompanyVideosType.EventCancelled = True ' Event cancelled
                    RestoreFormValues() ' Restore form values if validate failed
                End If
            End If

            ' Perform action based on action code
            Select Case CompanyVideosType.CurrentAction
                Case "I" ' Get a record to display
                    If Not LoadRow() Then ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                        Page_Terminate("CompanyVideosTypelist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    CompanyVideosType.SendEmail = True ' Send email on update success
                    If EditRow() Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        Page_Terminate(CompanyVideosType.ReturnUrl) ' Return to caller
                    Else
                        CompanyVideosType.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render the record
            CompanyVideosType.RowType = EW_ROWTYPE_EDIT ' Render as edit
            CompanyVideosType.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Sub LoadFormValues()
            CompanyVideosType.TypeName.FormValue = ObjForm.GetValue("x_TypeName")
            CompanyVideosType.Sort.FormValue = ObjForm.GetValue("x_Sort")
            CompanyVideosType.Show.FormValue = ObjForm.GetValue("x_Show")
            CompanyVideosType.TypeID.FormValue = ObjForm.GetValue("x_TypeID")
        End Sub

        ' Restore form values
        Sub RestoreFormValues()
            CompanyVideosType.TypeID.CurrentValue = CompanyVideosType.TypeID.FormValue
            CompanyVideosType.TypeName.CurrentValue = CompanyVideosType.TypeName.FormValue
            CompanyVideosType.Sort.CurrentValue = CompanyVideosType.Sort.FormValue
            CompanyVideosType.Show.CurrentValue = CompanyVideosType.Show.FormValue
        End Sub

        ' Load row values
        Function LoadRow() As Boolean
            Dim sFilter As String = CompanyVideosType.KeyFilter

            ' Call Row Selecting event
            CompanyVideosType.Row_Selecting(sFilter)

            ' Set up filter (SQL WHERE clause) and get return SQL
            CompanyVideosType.CurrentFilter = sFilter
            Dim sSql As String = CompanyVideosType.SQL

            ' Load Row
            Try
                Dim dr As System.Data.SqlClient.SqlDataReader = Conn.GetTempDataReader(sSql)
                If Not dr.Read() Then Return False ' No record
                LoadRowValues(dr)
                Return True
            Catch
                Return False
            Finally
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Load row values
        Sub LoadRowValues(ByRef dr As System.Data.SqlClient.SqlDataReader)
            If dr Is Nothing Then Exit Sub

            ' Call Row Selected event
            Dim row As System.Collections.Specialized.OrderedDictionary = Conn.GetRow(dr)
            CompanyVideosType.Row_Selected(row)
            CompanyVideosType.TypeID.DbValue = row("TypeID")
            CompanyVideosType.TypeName.DbValue = row("TypeName")
            CompanyVideosType.Sort.DbValue = row("Sort")
            CompanyVideosType.Show.DbValue = IIf(ew_ConvertToBool(row("Show")), "1", "0")
        End Sub

        ' Render row values based on field settings
        Sub RenderRow()

            ' Call Row Rendering event
            CompanyVideosType.Row_Rendering()

            ' Edit row
            If CompanyVideosType.RowType = EW_ROWTYPE_EDIT Then

                ' TypeName
                CompanyVideosType.TypeName.EditCustomAttributes = ""
                CompanyVideosType.TypeName.EditValue = ew_HtmlEncode(CompanyVideosType.TypeName.CurrentValue)

                ' Sort
                CompanyVideosType.Sort.EditCustomAttributes = ""
                CompanyVideosType.Sort.EditValue = ew_HtmlEncode(CompanyVideosType.Sort.CurrentValue)

                ' Show
                CompanyVideosType.Show.EditCustomAttributes = ""
                CompanyVideosType.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            CompanyVideosType.Row_Rendered()
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean

            ' Initialize form error message
            gsFormError = ""

            ' The checks of the page's script: TypeName and Sort required, Sort an integer
            If ew_Empty(CompanyVideosType.TypeName.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyVideosType.TypeName.FldCaption)
            End If
            If ew_Empty(CompanyVideosType.Sort.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyVideosType.Sort.FldCaption)
            End If
            If Not ew_CheckInteger(CompanyVideosType.Sort.FormValue) Then
                ew_AddMessage(gsFormError, CompanyVideosType.Sort.FldErrMsg)
            End If

            ' Return validate result
            ValidateForm = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            ValidateForm = ValidateForm AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)
        End Function

        ' Update record based on key values
        Function EditRow() As Boolean
            Dim RsOld As System.Collections.Specialized.OrderedDictionary
            Dim RsNew As New System.Collections.Specialized.OrderedDictionary
            CompanyVideosType.CurrentFilter = CompanyVideosType.KeyFilter
            Try
                Dim dr As System.Data.SqlClient.SqlDataReader = Conn.GetTempDataReader(CompanyVideosType.SQL)
                If Not dr.Read() Then ' No record
                    FailureMessage = Language.Phrase("NoRecord")
                    Return False
                End If
                RsOld = Conn.GetRow(dr)

                ' TypeName
                CompanyVideosType.TypeName.SetDbValue(RsNew, CompanyVideosType.TypeName.CurrentValue, System.DBNull.Value, CompanyVideosType.TypeName.ReadOnly)

                ' Sort
                CompanyVideosType.Sort.SetDbValue(RsNew, CompanyVideosType.Sort.CurrentValue, System.DBNull.Value, CompanyVideosType.Sort.ReadOnly)

                ' Show
                CompanyVideosType.Show.SetDbValue(RsNew, ew_ConvertToBool(CompanyVideosType.Show.CurrentValue), System.DBNull.Value, CompanyVideosType.Show.ReadOnly)
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            Finally
                Conn.CloseTempDataReader()
            End Try

            ' Update only the fields that changed
            For Each sName As String In New ArrayList(RsNew.Keys)
                If ew_SameStr(RsNew(sName), RsOld(sName)) Then RsNew.Remove(sName)
            Next

            ' Call Row Updating event
            If CompanyVideosType.Row_Updating(RsOld, RsNew) Then
                Try
                    CompanyVideosType.Update(RsNew, RsOld)
                    EditRow = True
                Catch ex As Exception
                    FailureMessage = ex.Message
                    EditRow = False
                End Try
            Else
                If CompanyVideosType.CancelMessage <> "" Then
                    FailureMessage = CompanyVideosType.CancelMessage
                    CompanyVideosType.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("UpdateCancelled")
                End If
                EditRow = False
            End If

            ' Call Row Updated event
            If EditRow Then CompanyVideosType.Row_Updated(RsOld, RsNew)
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
