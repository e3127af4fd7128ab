Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (ApplicationDetails)
    Public ApplicationDetails As cApplicationDetails

    '
    ' Table class for ApplicationDetails (detail of Application)
    '
    Public Class cApplicationDetails
        Inherits cTable

        ''' <summary>
        ''' DetailsID is the only field registered as a key, so KeyFilter, KeyUrl and KeyWhere build
        ''' their clauses and query strings from it alone.
        ''' </summary>
        Public DetailsID, ApplicationID, Tittle_AR, Tittle_EN, TabName_AR, TabName_EN, Photo, PhotoCaption_AR, PhotoCaption_EN, Description_AR, Description_EN, Sort, Show, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        ''' <summary>
        ''' The captions read "Title", but the column names keep "Tittle"; FldVar ("x_Tittle_AR")
        ''' and FldExpression ("[Tittle_AR]") come from the column name, so the SQL and form
        ''' variables use the spelling as it stands.
        ''' </summary>
        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "ApplicationDetails", "Application Details")
            DetailsID = NewField("DetailsID", EW_FIELD_INTEGER, "Details ID", True)
            ApplicationID = NewField("ApplicationID", EW_FIELD_INTEGER, "Application")
            Tittle_AR = NewField("Tittle_AR", EW_FIELD_STRING, "Title (AR)")
            Tittle_EN = NewField("Tittle_EN", EW_FIELD_STRING, "Title (EN)")
            TabName_AR = NewField("TabName_AR", EW_FIELD_STRING, "Tab Name (AR)")
            TabName_EN = NewField("TabName_EN", EW_FIELD_STRING, "Tab Name (EN)")
            Photo = NewField("Photo", EW_FIELD_STRING, "Photo")
            PhotoCaption_AR = NewField("PhotoCaption_AR", EW_FIELD_STRING, "Photo Caption (AR)")
            PhotoCaption_EN = NewField("PhotoCaption_EN", EW_FIELD_STRING, "Photo Caption (EN)")
            Description_AR = NewField("Description_AR", EW_FIELD_MEMO, "Description (AR)")
            Description_EN = NewField("Description_EN", EW_FIELD_MEMO, "Description (EN)")
            Sort = NewField("Sort", EW_FIELD_INTEGER, "Sort")
            Show = NewField("Show", EW_FIELD_BOOLEAN, "Show")
            UserID_Add = NewField("UserID_Add", EW_FIELD_INTEGER, "Added By")
            Date_Add = NewField("Date_Add", EW_FIELD_DATETIME, "Date Added")
            UserID_Edit = NewField("UserID_Edit", EW_FIELD_INTEGER, "Edited By")
            Date_Edit = NewField("Date_Edit", EW_FIELD_DATETIME, "Date Edited")
        End Sub

        ' Filter of the master Application row (on Application) and of its details (here)
        Public Overrides ReadOnly Property MasterFilter() As String
            Get
                ' Both properties return the same clause, because the key column is named
                ' ApplicationID in both tables, so one clause serves both.
                Return ApplicationFilter()
            End Get
        End Property

        Public Overrides ReadOnly Property DetailFilter() As String
            Get
                Return ApplicationFilter()
            End Get
        End Property

        ' [ApplicationID] = the master key kept in the session, while Application is the master
        Private Function ApplicationFilter() As String
            ' An empty string means no filtering at all. That happens when another master table is
            ' current, or none is, or when no key is kept. For example, CurrentMasterTable
            ' "Application" with SessionValue "7" goes on to the next checks.
            If CurrentMasterTable <> "Application" OrElse ew_Empty(ApplicationID.SessionValue) Then Return ""
            ' A key that is not an integer gives "0=1", which no row satisfies, so a bad session
            ' key shows no rows instead of every row.
            If Not ew_CheckInteger(ApplicationID.SessionValue) Then Return "0=1" ' Invalid key
            ' With SessionValue "7" the result is "[ApplicationID] = 7". The value passes through
            ' ew_AdjustSql before it is joined into the SQL text.
            Return "[ApplicationID] = " & ew_AdjustSql(ApplicationID.SessionValue)
        End Function
    End Class

End Class
