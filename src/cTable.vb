Imports System.Data.SqlClient
Imports System.Collections.Specialized

Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' ADO field types that the table classes use
    Public Const EW_FIELD_INTEGER As Integer = 3
    ''' <summary>
    ''' FldType holds one of these values. ToDbValue converts INTEGER, BOOLEAN and DATETIME, and
    ''' treats STRING, MEMO and any other value as text; SortUrl gives MEMO fields no sort link.
    ''' </summary>
    Public Const EW_FIELD_BOOLEAN As Integer = 11
    Public Const EW_FIELD_DATETIME As Integer = 135
    Public Const EW_FIELD_STRING As Integer = 202
    Public Const EW_FIELD_MEMO As Integer = 203

    '
    ' Uploaded file of a field (the stored file name)
    '
    Public Class cUpload
        ''' <summary>
        ''' Starts as DBNull.Value, so a field with no uploaded file holds a database null and not
        ''' Nothing.
        ''' </summary>
        Public DbValue As Object = DBNull.Value
    End Class

    '
    ' Field of a table
    '
    Public Class cField
        ''' <summary>
        ''' TblVar is used only to build the session keys of SessionValue and Sort. That keeps a
        ''' field name such as "Sort" from sharing state across tables.
        ''' </summary>
        Public TblVar As String
        Public FldName As String
        Public FldVar As String
        ''' <summary>
        ''' FldExpression is the bracketed column name used in WHERE, ORDER BY, SET and INSERT
        ''' column lists.
        ''' </summary>
        Public FldExpression As String
        Public FldType As Integer
        Public FldCaption As String
        Public FldErrMsg As String = ""
        ''' <summary>
        ''' FldTagCaption indexes this array directly, so only indexes 0 to 2 are valid.
        ''' </summary>
        Public FldTagCaptions() As String = New String() {"", "", ""}
        Public FldIsPrimaryKey As Boolean
        Public FldIsDetailKey As Boolean
        Public Visible As Boolean = True
        Public [ReadOnly] As Boolean
        Public Upload As New cUpload
        Public UploadPath As String = EW_UPLOAD_DEST_PATH
        ''' <summary>
        ''' CurrentValue is the value that KeyFilter, KeyUrl and KeyWhere read. Setting FormValue,
        ''' QueryStringValue or DbValue also overwrites it, so whichever is set last wins.
        ''' </summary>
        Public CurrentValue As Object
        Public OldValue As Object
        Public ViewValue As Object
        Public EditValue As Object
        Public HrefValue As Object = ""
        Public TooltipValue As String = ""
        Public CustomMsg As String = ""
        Public EditCustomAttributes As String = ""
        Public ViewCustomAttributes As String = ""
        Public LinkCustomAttributes As String = ""
        Public CellAttrs As New cAttributes
        Public EditAttrs As New cAttributes
        Public ViewAttrs As New cAttributes
        Public LinkAttrs As New cAttributes
        Private m_FormValue As Object
        Private m_QueryStringValue As Object
        Private m_DbValue As Object

        ''' <summary>
        ''' For the column "Name", FldVar becomes "x_Name" and FldExpression becomes "[Name]".
        ''' </summary>
        Public Sub New(ByVal sTblVar As String, ByVal sFldName As String, ByVal iFldType As Integer, ByVal sCaption As String)
            TblVar = sTblVar
            FldName = sFldName
            FldVar = "x_" & sFldName
            FldExpression = "[" & sFldName & "]"
            FldType = iFldType
            FldCaption = sCaption
        End Sub

        Public ReadOnly Property FldTagCaption(ByVal i As Integer) As String
            Get
                Return FldTagCaptions(i)
            End Get
        End Property

        Public Property FormValue() As Object
            Get
                Return m_FormValue
            End Get
            Set(ByVal value As Object)
                m_FormValue = value
                CurrentValue = value
            End Set
        End Property

        Public Property QueryStringValue() As Object
            Get
                Return m_QueryStringValue
            End Get
            Set(ByVal value As Object)
                m_QueryStringValue = value
                CurrentValue = value
            End Set
        End Property

        Public Property DbValue() As Object
            Get
                Return m_DbValue
            End Get
            Set(ByVal value As Object)
                m_DbValue = value
                CurrentValue = value
            End Set
        End Property

        ' Master key value kept in the session
        Public Property SessionValue() As Object
            Get
                ' The key is built from the project name, TblVar and FldVar, as in
                ' "<project>_ApplicationDetails_x_ApplicationID_SessionValue". Convert.ToString
                ' turns a missing entry into "", which ApplicationFilter reads as no master key.
                Return Convert.ToString(ew_Session(EW_PROJECT_NAME & "_" & TblVar & "_" & FldVar & "_SessionValue"))
            End Get
            Set(ByVal value As Object)
                ew_Session(EW_PROJECT_NAME & "_" & TblVar & "_" & FldVar & "_SessionValue") = value
            End Set
        End Property

        ' Sort order of the field ("ASC", "DESC" or "") kept in the session
        Public Property Sort() As String
            Get
                ' Uses the same key scheme with the suffix "_Sort". An unset value reads as "",
                ' which UpdateSort and SortUrl treat as not ascending.
                Return Convert.ToString(ew_Session(EW_PROJECT_NAME & "_" & TblVar & "_" & FldVar & "_Sort"))
            End Get
            Set(ByVal value As String)
                ew_Session(EW_PROJECT_NAME & "_" & TblVar & "_" & FldVar & "_Sort") = value
            End Set
        End Property

        ' Put a value into a row to save, unless skipped; an empty value saves the default
        Public Sub SetDbValue(ByVal rs As OrderedDictionary, ByVal value As Object, ByVal def As Object, ByVal skip As Boolean)
            ' When skip is set, rs is left untouched, so the field is missing from the column list
            ' that Insert or Update builds.
            If skip Then Exit Sub
            ' Nothing, or a string that is blank after trimming, becomes def. For example, "  "
            ' with def DBNull.Value stores DBNull. Values that are not strings, such as 0, are
            ' kept as they are.
            If IsNothing(value) OrElse (TypeOf value Is String AndAlso Convert.ToString(value).Trim() = "") Then value = def
            ' The entry is keyed by FldName, the name that Insert, Update and GetParams look up in
            ' Fields.
            rs(FldName) = value
        End Sub

        ' Value as the database column takes it
        Public Function ToDbValue(ByVal value As Object) As Object
            ' Empty values become DBNull before any conversion, so the cases below only ever see
            ' values that are not empty.
            If ew_Empty(value) Then Return DBNull.Value
            Select Case FldType
                ' "12" becomes 12, and text that is not numeric throws a FormatException from
                ' Convert.ToInt32.
                Case EW_FIELD_INTEGER : Return Convert.ToInt32(value)
                Case EW_FIELD_BOOLEAN : Return ew_ConvertToBool(value)
                Case EW_FIELD_DATETIME : Return Convert.ToDateTime(ew_UnformatDateTime(value, 5), System.Globalization.CultureInfo.InvariantCulture)
                ' String fields, memo fields and any other type are saved as their string form.
                Case Else : Return Convert.ToString(value)
            End Select
        End Function

        Public ReadOnly Property ListViewValue() As String
            Get
                ' "&nbsp;" keeps an empty list cell from rendering with nothing in it.
                If ew_Empty(ViewValue) Then Return "&nbsp;"
                Return Convert.ToString(ViewValue)
            End Get
        End Property

        Public ReadOnly Property CellAttributes() As String
            Get
                Return CellAttrs.ToString()
            End Get
        End Property

        Public ReadOnly Property EditAttributes() As String
            Get
                ' The custom attribute text is added after a single space, and only when it is not
                ' empty.
                Return EditAttrs.ToString() & IIf(ew_NotEmpty(EditCustomAttributes), " " & EditCustomAttributes, "")
            End Get
        End Property

        Public ReadOnly Property ViewAttributes() As String
            Get
                Return ViewAttrs.ToString() & IIf(ew_NotEmpty(ViewCustomAttributes), " " & ViewCustomAttributes, "")
            End Get
        End Property

        ' Attributes of the field's link; empty when the field has no link
        Public ReadOnly Property LinkAttributes() As String
            Get
                ' With no HrefValue the caller gets "", so no href or link attributes are written
                ' at all.
                If ew_Empty(HrefValue) Then Return ""
                ' HrefValue is HTML-encoded inside the quotes. LinkAttrs and the custom link text
                ' follow it.
                Return " href=""" & ew_HtmlEncode(HrefValue) & """" & LinkAttrs.ToString() & IIf(ew_NotEmpty(LinkCustomAttributes), " " & LinkCustomAttributes, "")
            End Get
        End Property

        ''' <summary>
        ''' Clears every attribute set on this field. cTable.ResetAttrs calls this for each field so
        ''' that one row's attributes do not remain for the next.
        ''' </summary>
        Public Sub ResetAttrs()
            CellAttrs.Clear()
            EditAttrs.Clear()
            ViewAttrs.Clear()
            LinkAttrs.Clear()
            EditCustomAttributes = ""
            ViewCustomAttributes = ""
            LinkCustomAttributes = ""
        End Sub
    End Class

    '
    ' Table: fields, SQL, keys, session state and URLs. Each table class adds its fields.
    '
    Public Class cTable
        Implements IDisposable

        ''' <summary>
        ''' The page whose Conn runs every statement that LoadRs, Insert, Update and Delete issue.
        ''' </summary>
        Protected m_Page As AspNetMakerPage
        ''' <summary>
        ''' TableVar and TableName get the same value in the constructor. TableVar prefixes session
        ''' keys and page URLs, while TableName goes into the SQL text.
        ''' </summary>
        Public TableVar As String
        Public TableName As String
        Public TableCaption As String
        ''' <summary>
        ''' Fields is keyed by FldName in the order fields are added. Every key of a row passed to
        ''' Insert, Update or GetParams must be a name registered here, or the lookup yields
        ''' Nothing.
        ''' </summary>
        Public Fields As New OrderedDictionary
        Public UseTokenInUrl As Boolean = False
        Public CurrentAction As String = ""
        Public CurrentMode As String = ""
        Public EventCancelled As Boolean
        Public SendEmail As Boolean
        Public CancelMessage As String = ""
        Public Export As String = ""
        Public ExportAll As Boolean = True
        Public GridAddRowCount As Integer = 5
        Public AllowAddDeleteRow As Boolean = True
        Public RowType As Integer
        Public CssClass As String = ""
        Public RowAttrs As New cAttributes
        Public TableCustomInnerHtml As String = ""
        ''' <summary>
        ''' LoadRs sets this, and SQL, ListSQL and SelectCountSQL read it, so the last filter given
        ''' stays in effect for later calls.
        ''' </summary>
        Public CurrentFilter As String = ""
        Public CurrentOrder As String = ""
        Public CurrentOrderType As String = ""
        Public SqlSelect As String
        Public SqlOrderBy As String = ""

        Public Sub New(ByVal APage As AspNetMakerPage, ByVal sTableName As String, ByVal sCaption As String)
            m_Page = APage
            TableVar = sTableName
            TableName = sTableName
            TableCaption = sCaption
            ' Every statement that BuildSql produces starts with this text, which SelectCountSQL
            ' relies on.
            SqlSelect = "SELECT * FROM [dbo].[" & sTableName & "]"
        End Sub

        ' Add a field to the table
        Protected Function NewField(ByVal sFldName As String, ByVal iFldType As Integer, ByVal sCaption As String, Optional ByVal bPrimaryKey As Boolean = False) As cField
            ' The field gets this table's TableVar, which scopes its session keys.
            ' OrderedDictionary.Add throws if the same field name is added twice.
            Dim fld As New cField(TableVar, sFldName, iFldType, sCaption)
            fld.FldIsPrimaryKey = bPrimaryKey
            Fields.Add(sFldName, fld)
            Return fld
        End Function

        ''' <summary>
        ''' Returns the key fields in Fields order. When no field was added with bPrimaryKey True
        ''' the list is empty, and KeyFilter, KeyUrl and KeyWhere then all return "".
        ''' </summary>
        Protected Function KeyFields() As List(Of cField)
            Dim list As New List(Of cField)
            For Each fld As cField In Fields.Values
                If fld.FldIsPrimaryKey Then list.Add(fld)
            Next
            Return list
        End Function

        ''' <summary>
        ''' Session entries are named "&lt;project&gt;_&lt;TableVar&gt;_&lt;name&gt;", so each table
        ''' keeps its own list state.
        ''' </summary>
        Private Property TableSession(ByVal name As String) As Object
            Get
                Return ew_Session(EW_PROJECT_NAME & "_" & TableVar & "_" & name)
            End Get
            Set(ByVal value As Object)
                ew_Session(EW_PROJECT_NAME & "_" & TableVar & "_" & name) = value
            End Set
        End Property

        ' Record key kept in the session
        Public Sub SetKey(ByVal name As String, ByVal value As Object)
            ' For example, SetKey("DetailsID", 12) stores 12 under
            ' "<project>_<TableVar>_Key_DetailsID", and GetKey reads the same entry.
            TableSession("Key_" & name) = value
        End Sub

        Public Function GetKey(ByVal name As String) As Object
            Return TableSession("Key_" & name)
        End Function

        ' Filter on the key fields' current values
        Public ReadOnly Property KeyFilter() As String
            Get
                ' With a key DetailsID whose value is 12, the result is "[DetailsID] = 12". Two
                ' keys are joined by ew_AddFilter in Fields order.
                Dim sFilter As String = ""
                For Each fld As cField In KeyFields()
                    Dim sValue As String
                    If fld.FldType = EW_FIELD_INTEGER Then
                        ' The method returns at once, so a single bad integer key makes the whole
                        ' filter "0=1" even when the other keys are valid.
                        If Not IsNumeric(fld.CurrentValue) Then Return "0=1" ' Invalid key
                        sValue = ew_AdjustSql(fld.CurrentValue)
                    Else
                        ' Keys that are not integers are quoted after ew_AdjustSql.
                        sValue = "'" & ew_AdjustSql(fld.CurrentValue) & "'"
                    End If
                    ew_AddFilter(sFilter, fld.FldExpression & " = " & sValue)
                Next
                Return sFilter
            End Get
        End Property

        ' Key of the current row as a query string
        Public ReadOnly Property KeyUrl() As String
            Get
                ' Yields "DetailsID=12", with several keys joined by "&". The values are
                ' URL-encoded and the names are not.
                Dim sUrl As String = ""
                For Each fld As cField In KeyFields()
                    If sUrl <> "" Then sUrl &= "&"
                    sUrl &= fld.FldName & "=" & ew_UrlEncode(fld.CurrentValue)
                Next
                Return sUrl
            End Get
        End Property

        ''' <summary>
        ''' Each part is added only when it is not empty, for example "SELECT * FROM [dbo].[Users]
        ''' WHERE [UserID] = 3 ORDER BY [FullName] ASC".
        ''' </summary>
        Protected Function BuildSql(ByVal sWhere As String, ByVal sOrderBy As String) As String
            Dim sSql As String = SqlSelect
            If ew_NotEmpty(sWhere) Then sSql &= " WHERE " & sWhere
            If ew_NotEmpty(sOrderBy) Then sSql &= " ORDER BY " & sOrderBy
            Return sSql
        End Function

        ' SQL of the current filter
        Public ReadOnly Property SQL() As String
            Get
                Return BuildSql(CurrentFilter, SqlOrderBy)
            End Get
        End Property

        ' List SQL: session filter and current filter, session order
        Public ReadOnly Property ListSQL() As String
            Get
                ' The filter combines the session WHERE with CurrentFilter. The order comes from
                ' SessionOrderBy, not from SqlOrderBy.
                Dim sFilter As String = SessionWhere
                ew_AddFilter(sFilter, CurrentFilter)
                Return BuildSql(sFilter, SessionOrderBy)
            End Get
        End Property

        Public ReadOnly Property SelectCountSQL() As String
            Get
                Dim sFilter As String = SessionWhere
                ew_AddFilter(sFilter, CurrentFilter)
                ' The statement is built without an order, and its SqlSelect prefix is swapped for
                ' a COUNT select on the same table.
                Return BuildSql(sFilter, "").Replace(SqlSelect, "SELECT COUNT(*) FROM [dbo].[" & TableName & "]")
            End Get
        End Property

        ' Reader on the rows of a filter, Nothing if there are none
        Public Function LoadRs(ByVal sFilter As String) As SqlDataReader
            ' Setting CurrentFilter here is a side effect: SQL, ListSQL and SelectCountSQL keep
            ' using this filter afterwards.
            CurrentFilter = sFilter
            Dim dr As SqlDataReader = m_Page.Conn.GetDataReader(SQL)
            ' The open reader is handed to the caller, who must close it. On an empty result it is
            ' closed here, so callers test for Nothing and not HasRows.
            If dr.HasRows Then Return dr
            dr.Close()
            Return Nothing
        End Function

        ' Column/parameter lists of a row to save
        Private Function GetParams(ByVal rs As OrderedDictionary, ByVal sPrefix As String) As OrderedDictionary
            ' Parameter names are sPrefix plus FldName, and the values pass through ToDbValue. For
            ' example, {"Sort": "3"} on an integer field gives {"Sort": 3}.
            Dim Params As New OrderedDictionary
            For Each entry As DictionaryEntry In rs
                Dim fld As cField = Fields(entry.Key)
                Params(sPrefix & fld.FldName) = fld.ToDbValue(entry.Value)
            Next
            Return Params
        End Function

        Public Sub Insert(ByVal rs As OrderedDictionary)
            Dim sNames As String = "", sValues As String = ""
            For Each sName As String In rs.Keys
                ' In a single-line If, both statements after the colon belong to Then, so the
                ' column list and the value list get their commas together.
                If sNames <> "" Then sNames &= ", " : sValues &= ", "
                sNames &= CType(Fields(sName), cField).FldExpression
                ' The parameter names match GetParams with an empty prefix. For example, {Sort,
                ' Show} gives "([Sort], [Show]) VALUES (@Sort, @Show)".
                sValues &= "@" & sName
            Next
            m_Page.Conn.Execute("INSERT INTO [dbo].[" & TableName & "] (" & sNames & ") VALUES (" & sValues & ")", GetParams(rs, ""))
        End Sub

        ' Where clause on the key values of a row (or of the key fields), as parameters
        Private Function KeyWhere(ByVal rsold As OrderedDictionary, ByVal Params As OrderedDictionary) As String
            Dim sWhere As String = ""
            For Each fld As cField In KeyFields()
                Dim value As Object = fld.CurrentValue
                ' The old row's key wins when it holds the field, so an update that changes the
                ' key still finds the row by its former value.
                If rsold IsNot Nothing AndAlso rsold.Contains(fld.FldName) Then value = rsold(fld.FldName)
                ' The "k_" prefix keeps key parameters apart from SET parameters of the same
                ' field, as in "SET [TypeID] = @TypeID WHERE [TypeID] = @k_TypeID".
                Params("k_" & fld.FldName) = fld.ToDbValue(value)
                ew_AddFilter(sWhere, fld.FldExpression & " = @k_" & fld.FldName)
            Next
            Return sWhere
        End Function

        ' Update the row with the old key values (or the key fields' values); returns rows updated
        Public Function Update(ByVal rs As OrderedDictionary, Optional ByVal rsold As OrderedDictionary = Nothing) As Integer
            ' An empty row returns 0 at once and issues no statement.
            If rs.Count = 0 Then Return 0
            Dim Params As OrderedDictionary = GetParams(rs, "")
            Dim sSet As String = ""
            For Each sName As String In rs.Keys
                If sSet <> "" Then sSet &= ", "
                sSet &= CType(Fields(sName), cField).FldExpression & " = @" & sName
            Next
            ' Params holds the SET values from GetParams and then the "k_" key values that
            ' KeyWhere adds to the same dictionary.
            Return m_Page.Conn.Execute("UPDATE [dbo].[" & TableName & "] SET " & sSet & " WHERE " & KeyWhere(rsold, Params), Params)
        End Function

        ' Delete the row with the key values of rs; returns rows deleted
        Public Function Delete(ByVal rs As OrderedDictionary) As Integer
            Dim Params As New OrderedDictionary
            ' rs serves as the source of old keys. Any key that rs lacks falls back to that
            ' field's CurrentValue.
            Return m_Page.Conn.Execute("DELETE FROM [dbo].[" & TableName & "] WHERE " & KeyWhere(rs, Params), Params)
        End Function

        ' Session state of lists
        Public Property SessionWhere() As String
            Get
                ' An unset entry reads as "", which ListSQL and SelectCountSQL treat as no session
                ' filter.
                Return Convert.ToString(TableSession("Where"))
            End Get
            Set(ByVal value As String)
                TableSession("Where") = value
            End Set
        End Property

        Public Property SessionOrderBy() As String
            Get
                Return Convert.ToString(TableSession("OrderBy"))
            End Get
            Set(ByVal value As String)
                TableSession("OrderBy") = value
            End Set
        End Property

        Public Property StartRecordNumber() As Integer
            Get
                Return ew_ConvertToInt(TableSession("Start"))
            End Get
            Set(ByVal value As Integer)
                TableSession("Start") = value
            End Set
        End Property

        Public Property RecordsPerPage() As Integer
            Get
                Return ew_ConvertToInt(TableSession("RecPerPage"))
            End Get
            Set(ByVal value As Integer)
                TableSession("RecPerPage") = value
            End Set
        End Property

        ''' <summary>
        ''' ApplicationDetails reads this in ApplicationFilter. Any value other than "Application",
        ''' including "", turns its master filter off.
        ''' </summary>
        Public Property CurrentMasterTable() As String
            Get
                Return Convert.ToString(TableSession("MasterTable"))
            End Get
            Set(ByVal value As String)
                TableSession("MasterTable") = value
            End Set
        End Property

        Public Property ExportReturnUrl() As String
            Get
                Return Convert.ToString(TableSession("ExportReturnUrl"))
            End Get
            Set(ByVal value As String)
                TableSession("ExportReturnUrl") = value
            End Set
        End Property

        ' Master/detail filters; tables with a master table override them
        Public Overridable ReadOnly Property MasterFilter() As String
            Get
                ' The default "" means no filtering. cApplicationDetails overrides both
                ' properties.
                Return ""
            End Get
        End Property

        Public Overridable ReadOnly Property DetailFilter() As String
            Get
                Return ""
            End Get
        End Property

        ' Sort by a field: the order asked for, or the reverse of the field's current order
        Public Sub UpdateSort(ByVal fld As cField)
            ' Only the field being ordered gets a sort mark. Any other field passed in has its
            ' mark cleared, so calling this for each field leaves one marked field.
            If CurrentOrder = fld.FldName Then
                ' UCase lets "asc" and "desc" count as well.
                Dim sThisSort As String = UCase(CurrentOrderType)
                ' When no valid order type is given, the field's stored order is reversed. For
                ' example, stored "ASC" becomes "DESC", and "" becomes "ASC".
                If sThisSort <> "ASC" AndAlso sThisSort <> "DESC" Then sThisSort = IIf(fld.Sort = "ASC", "DESC", "ASC")
                fld.Sort = sThisSort
                ' The order is saved in the session, where ListSQL picks it up.
                SessionOrderBy = fld.FldExpression & " " & sThisSort
            Else
                fld.Sort = ""
            End If
        End Sub

        Public Function SortUrl(ByVal fld As cField) As String
            ' No sort link is given while an action or an export is active, or for a memo field.
            If ew_NotEmpty(CurrentAction) OrElse ew_NotEmpty(Export) OrElse fld.FldType = EW_FIELD_MEMO Then Return ""
            ' The link asks for the opposite of the stored order. For example, fld.Sort "ASC"
            ' gives "?order=Sort&ordertype=DESC", and "" gives "ASC".
            Return ew_CurrentPage() & "?order=" & ew_UrlEncode(fld.FldName) & "&ordertype=" & IIf(fld.Sort = "ASC", "DESC", "ASC")
        End Function

        ' Page URLs
        Public Property ReturnUrl() As String
            Get
                ' A stored return URL wins. Otherwise the list page is used, such as
                ' "Userslist.aspx".
                If ew_NotEmpty(TableSession("ReturnUrl")) Then Return TableSession("ReturnUrl")
                Return ListUrl
            End Get
            Set(ByVal value As String)
                TableSession("ReturnUrl") = value
            End Set
        End Property

        Public ReadOnly Property ListUrl() As String
            Get
                Return TableVar & "list.aspx"
            End Get
        End Property

        Public ReadOnly Property AddUrl() As String
            Get
                Return TableVar & "add.aspx"
            End Get
        End Property

        Public ReadOnly Property ViewUrl() As String
            Get
                ' The URL depends on the key fields' current values, for example
                ' "ApplicationDetailsview.aspx?DetailsID=12".
                Return TableVar & "view.aspx?" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property EditUrl() As String
            Get
                Return TableVar & "edit.aspx?" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property InlineEditUrl() As String
            Get
                ' The inline URLs point back at the current page, with "a=edit" or "a=copy" and
                ' the key.
                Return ew_CurrentPage() & "?a=edit&" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property CopyUrl() As String
            Get
                ' The add page, with the current row's key as its query string.
                Return TableVar & "add.aspx?" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property InlineCopyUrl() As String
            Get
                Return ew_CurrentPage() & "?a=copy&" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property DeleteUrl() As String
            Get
                Return TableVar & "delete.aspx?" & KeyUrl
            End Get
        End Property

        ' Attributes of the current row
        Public ReadOnly Property RowAttributes() As String
            Get
                Dim sAtt As String = RowAttrs.ToString()
                ' CssClass is added as a class attribute after the row attributes, and only when
                ' it is not empty.
                If ew_NotEmpty(CssClass) Then sAtt &= " class=""" & CssClass & """"
                Return sAtt
            End Get
        End Property

        ''' <summary>
        ''' Clears the row's class and attributes and then each field's, before the next row is
        ''' rendered.
        ''' </summary>
        Public Sub ResetAttrs()
            CssClass = ""
            RowAttrs.Clear()
            For Each fld As cField In Fields.Values
                fld.ResetAttrs()
            Next
        End Sub

        ' Field titles are the captions' tooltips of input fields
        Public Sub SetupFieldTitles()
            For Each fld As cField In Fields.Values
                ' Only fields with a tooltip get a title. A title set by an earlier call stays
                ' until ResetAttrs clears EditAttrs.
                If ew_NotEmpty(fld.TooltipValue) Then fld.EditAttrs("title") = fld.TooltipValue
            Next
        End Sub

        ' Table events
        Public Overridable Sub Recordset_Selecting(ByRef filter As String)
        End Sub

        Public Overridable Sub Recordset_Selected(ByVal rs As SqlDataReader)
        End Sub

        ''' <summary>
        ''' filter is passed ByRef, so an override can change the clause its caller then uses.
        ''' </summary>
        Public Overridable Sub Row_Selecting(ByRef filter As String)
        End Sub

        Public Overridable Sub Row_Selected(ByVal rs As OrderedDictionary)
        End Sub

        Public Overridable Sub Row_Rendering()
        End Sub

        Public Overridable Sub Row_Rendered()
        End Sub

        ''' <summary>
        ''' The default handlers do nothing, and the three "...ing" functions return True. An
        ''' overriding class may return False.
        ''' </summary>
        Public Overridable Function Row_Inserting(ByVal rsold As OrderedDictionary, ByVal rsnew As OrderedDictionary) As Boolean
            Return True
        End Function

        Public Overridable Sub Row_Inserted(ByVal rsold As OrderedDictionary, ByVal rsnew As OrderedDictionary)
        End Sub

        Public Overridable Function Row_Updating(ByVal rsold As OrderedDictionary, ByVal rsnew As OrderedDictionary) As Boolean
            Return True
        End Function

        Public Overridable Sub Row_Updated(ByVal rsold As OrderedDictionary, ByVal rsnew As OrderedDictionary)
        End Sub

        Public Overridable Function Row_Deleting(ByVal rs As OrderedDictionary) As Boolean
            Return True
        End Function

        Public Overridable Sub Row_Deleted(ByVal rs As OrderedDictionary)
        End Sub

        ''' <summary>
        ''' Nothing is released here. Readers returned by LoadRs are not tracked by the table and
        ''' must be closed by their callers.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Class
