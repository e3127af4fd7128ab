Partial Public Class FlightCompanyDictionaryedit
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page class
    '
    Public FlightCompanyDictionary_edit As cFlightCompanyDictionary_edit

#Region "Page_Load"

    '
    ' Page load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        FlightCompanyDictionary_edit = New cFlightCompanyDictionary_edit(Me)
        CurrentPage = FlightCompanyDictionary_edit
        FlightCompanyDictionary_edit.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        FlightCompanyDictionary_edit.Page_Main()
    End Sub

    '
    ' Page unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        If Not FlightCompanyDictionary_edit Is Nothing Then
            FlightCompanyDictionary_edit.Dispose()
        End If
    End Sub
#End Region

#Region "Page Class"

    '
    ' Page class
    '
    Class cFlightCompanyDictionary_edit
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

        ' Table object (FlightCompanyDictionary)
        Public Property FlightCompanyDictionary() As cFlightCompanyDictionary
            Get
                Return ParentPage.FlightCompanyDictionary
            End Get
            Set(ByVal v As cFlightCompanyDictionary)
                ParentPage.FlightCompanyDictionary = v
            End Set
        End Property

        ' Page main
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"
            m_PageObjName = "FlightCompanyDictionary_edit"
            m_PageObjTypeName = "cFlightCompanyDictionary_edit"

            ' Language object
            If Language Is Nothing Then Language = New cLanguage(Me)

            ' Table object (FlightCompanyDictionary)
            If FlightCompanyDictionary Is Nothing Then FlightCompanyDictionary = New cFlightCompanyDictionary(Me)

            ' Initialize table object
            m_TableName = "FlightCompanyDictionary"
            m_Table = FlightCompanyDictionary
            CurrentTable = FlightCompanyDictionary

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
                Page_Terminate("FlightCompanyDictionarylist.aspx")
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
            FlightCompanyDictionary.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' Page main processing
        Sub Page_Main()

            ' Load key from QueryString
            If ew_Get("DictionaryID") <> "" Then
                FlightCompanyDictionary.DictionaryID.QueryStringValue = ew_Get("DictionaryID")
            End If

            ' Process form if post back; the key then comes from the posted x_DictionaryID
            If ew_NotEmpty(ObjForm.GetValue("a_edit")) Then
                FlightCompanyDictionary.CurrentAction = ObjForm.GetValue("a_edit") ' Get action code
                LoadFormValues() ' Get form values
            Else
                FlightCompanyDictionary.CurrentAction = "I" ' Default action is display
            End If

            ' Check if valid key
            If ew_Empty(FlightCompanyDictionary.DictionaryID.CurrentValue) Then Page_Terminate("FlightCompanyDictionarylist.aspx") ' Invalid key, return to list

            ' Validate form if post back
            If ew_NotEmpty(ObjForm.GetValue("a_edit")) Then
                If Not ValidateForm() Then
                    FlightCompanyDictionary.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    FlightCompanyDictionary.EventCancelled = True ' Event cancelled
                    RestoreFormValues() ' Restore form values if validate failed
                End If
            End If

            ' Perform action based on action code
            Select Case FlightCompanyDictionary.CurrentAction
                Case "I" ' Get a record to display
                    If Not LoadRow() Then ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                        Page_Terminate("FlightCompanyDictionarylist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    FlightCompanyDictionary.SendEmail = True ' Send email on update success
                    If EditRow() Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        Page_Terminate(FlightCompanyDictionary.ReturnUrl) ' Return to caller
                    Else
                        FlightCompanyDictionary.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render the record
            FlightCompanyDictionary.RowType = EW_ROWTYPE_EDIT ' Render as edit
            FlightCompanyDictionary.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Sub LoadFormValues()
            FlightCompanyDictionary.FlightCompanyID.FormValue = ObjForm.GetValue("x_FlightCompanyID")
            FlightCompanyDictionary.LanguageID.FormValue = ObjForm.GetValue("x_LanguageID")
            FlightCompanyDictionary.zName.FormValue = ObjForm.GetValue("x_zName")
            FlightCompanyDictionary.DictionaryID.FormValue = ObjForm.GetValue("x_DictionaryID")
        End Sub

        ' Restore form values
        Sub RestoreFormValues()
            FlightCompanyDictionary.DictionaryID.CurrentValue = FlightCompanyDictionary.DictionaryID.FormValue
            FlightCompanyDictionary.FlightCompanyID.CurrentValue = FlightCompanyDictionary.FlightCompanyID.FormValue
            FlightCompanyDictionary.LanguageID.CurrentValue = FlightCompanyDictionary.LanguageID.FormValue
            FlightCompanyDictionary.zName.CurrentValue = FlightCompanyDictionary.zName.FormValue
        End Sub

        ' Load row values
        Function LoadRow() As Boolean
            Dim sFilter As String = FlightCompanyDictionary.KeyFilter

            ' Call Row Selecting event
            FlightCompanyDictionary.Row_Selecting(sFilter)

            ' Set up filter (SQL WHERE clause) and get return SQL
            FlightCompanyDictionary.CurrentFilter = sFilter
            Dim sSql As String = FlightCompanyDictionary.SQL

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
            FlightCompanyDictionary.Row_Selected(row)
            FlightCompanyDictionary.DictionaryID.DbValue = row("DictionaryID")
            FlightCompanyDictionary.FlightCompanyID.DbValue = row("FlightCompanyID")
            FlightCompanyDictionary.LanguageID.DbValue = row("LanguageID")
            FlightCompanyDictionary.zName.DbValue = row("Name")
        End Sub

        ' Render row values based on field settings
        Sub RenderRow()

            ' Call Row Rendering event
            FlightCompanyDictionary.Row_Rendering()

            ' Edit row
            If FlightCompanyDictionary.RowType = EW_ROWTYPE_EDIT Then

                ' LanguageID (a text box on this page)
                FlightCompanyDictionary.LanguageID.EditCustomAttributes = ""
                FlightCompanyDictionary.LanguageID.EditValue = ew_HtmlEncode(FlightCompanyDictionary.LanguageID.CurrentValue)

                ' Name
                FlightCompanyDictionary.zName.EditCustomAttributes = ""
                FlightCompanyDictionary.zName.EditValue = ew_HtmlEncode(FlightCompanyDictionary.zName.CurrentValue)
                FlightCompanyDictionary.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            FlightCompanyDictionary.Row_Rendered()
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean

            ' Initialize form error message
            gsFormError = ""

            ' The checks of the page's script: LanguageID required and an integer
            If ew_Empty(FlightCompanyDictionary.LanguageID.FormValue) Then
                ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & FlightCompanyDictionary.LanguageID.FldCaption)
            End If
            If Not ew_CheckInteger(FlightCompanyDictionary.LanguageID.FormValue) Then
                ew_AddMessage(gsFormError, FlightCompanyDictionary.LanguageID.FldErrMsg)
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
            FlightCompanyDictionary.CurrentFilter = FlightCompanyDictionary.KeyFilter
            Try
                Dim dr As System.Data.SqlClient.SqlDataReader = Conn.GetTempDataReader(FlightCompanyDictionary.SQL)
                If Not dr.Read() Then ' No record
                    FailureMessage = Language.Phrase("NoRecord")
                    Return False
                End If
                RsOld = Conn.GetRow(dr)

                ' FlightCompanyID
                FlightCompanyDictionary.FlightCompanyID.SetDbValue(RsNew, FlightCompanyDictionary.FlightCompanyID.CurrentValue, System.DBNull.Value, FlightCompanyDictionary.FlightCompanyID.ReadOnly)

                ' LanguageID
                FlightCompanyDictionary.LanguageID.SetDbValue(RsNew, FlightCompanyDictionary.LanguageID.CurrentValue, System.DBNull.Value, FlightCompanyDictionary.LanguageID.ReadOnly)

                ' Name
                FlightCompanyDictionary.zName.SetDbValue(RsNew, FlightCompanyDictionary.zName.CurrentValue, System.DBNull.Value, FlightCompanyDictionary.zName.ReadOnly)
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
            If FlightCompanyDictionary.Row_Updating(RsOld, RsNew) Then
                Try
                    FlightCompanyDictionary.Update(RsNew, RsOld)
                    EditRow = True
                Catch ex As Exception
                    FailureMessage = ex.Message
                    EditRow = False
                End Try
            Else
                If FlightCompanyDictionary.CancelMessage <> "" Then
                    FailureMessage = FlightCompanyDictionary.CancelMessage
                    FlightCompanyDictionary.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("UpdateCancelled")
                End If
                EditRow = False
            End If

            ' Call Row Updated event
            If EditRow Then FlightCompanyDictionary.Row_Updated(RsOld, RsNew)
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
