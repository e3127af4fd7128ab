Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports System.Text.RegularExpressions

'
' Base class of every page of the site: the objects a request shares (language, security,
' connection, tables), the shared ew_* functions, and the classes the page objects are built on.
'
Partial Public Class AspNetMaker9_Travel_System_Centralized
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ' Row types
    Public Const EW_ROWTYPE_VIEW As Integer = 1
    Public Const EW_ROWTYPE_ADD As Integer = 2
    Public Const EW_ROWTYPE_EDIT As Integer = 3
    Public Const EW_ROWTYPE_SEARCH As Integer = 4
    Public Const EW_ROWTYPE_AGGREGATEINIT As Integer = 6

    ' Session key prefix and permission bits
    Public Const EW_PROJECT_NAME As String = "Travel_System_Centralized"
    ''' <summary>
    ''' Permission bits combine by addition or OR. For example, a stored permission of 13 is 1 + 4 +
    ''' 8, which allows add, edit and list.
    ''' </summary>
    Public Const EW_ALLOW_ADD As Integer = 1
    Public Const EW_ALLOW_DELETE As Integer = 2
    Public Const EW_ALLOW_EDIT As Integer = 4
    Public Const EW_ALLOW_LIST As Integer = 8
    Public Const EW_ALLOW_VIEW As Integer = 32
    ''' <summary>
    ''' 63 sets every bit from 1 to 32, so each Can* check passes. GetPermission returns this value
    ''' for the administrator level.
    ''' </summary>
    Public Const EW_ALLOW_ALL As Integer = 63
    ''' <summary>
    ''' This path is relative; ew_UploadPathEx maps it to a disk path only when asked for a physical
    ''' one.
    ''' </summary>
    Public Const EW_UPLOAD_DEST_PATH As String = "uploads/"

    ' Objects shared by the page objects of one request
    Public Language As cLanguage
    Public Security As cAdvancedSecurity
    ''' <summary>
    ''' Page objects reach these three through AspNetMakerPage's properties, so every page object
    ''' built on one parent page shares the same connection and its temporary reader.
    ''' </summary>
    Public Conn As cConnection

    ' Render scratch fields of the page classes
    Public selwrk As String
    Public emptywrk As Boolean
    Public alwrk As ArrayList
    Public odwrk As OrderedDictionary

    ' Per-request globals, kept in the request's items
    Private Shared Property ew_Item(ByVal name As String) As Object
        Get
            ' HttpContext.Items lives only for the current request, so these values are gone when
            ' it ends. The EW_ prefix keeps them apart from other items.
            Return HttpContext.Current.Items("EW_" & name)
        End Get
        Set(ByVal value As Object)
            HttpContext.Current.Items("EW_" & name) = value
        End Set
    End Property

    ''' <summary>
    ''' This holds the page object being processed in this request and returns Nothing until it has
    ''' been assigned.
    ''' </summary>
    Public Shared Property CurrentPage() As AspNetMakerPage
        Get
            Return ew_Item("CurrentPage")
        End Get
        Set(ByVal value As AspNetMakerPage)
            ew_Item("CurrentPage") = value
        End Set
    End Property

    Public Shared Property gsFormError() As String
        Get
            ' Convert.ToString turns a missing item (Nothing) into an empty string, so these
            ' string globals never return Nothing.
            Return Convert.ToString(ew_Item("FormError"))
        End Get
        Set(ByVal value As String)
            ew_Item("FormError") = value
        End Set
    End Property

    Public Shared Property gsExport() As String
        Get
            ' This stays empty unless an export was requested. masterpage_master hides the menu
            ' column while it is non-empty.
            Return Convert.ToString(ew_Item("Export"))
        End Get
        Set(ByVal value As String)
            ew_Item("Export") = value
        End Set
    End Property

    Public Shared Property gsExportFile() As String
        Get
            Return Convert.ToString(ew_Item("ExportFile"))
        End Get
        Set(ByVal value As String)
            ew_Item("ExportFile") = value
        End Set
    End Property

    Public Shared Property gsMasterReturnUrl() As String
        Get
            Return Convert.ToString(ew_Item("MasterReturnUrl"))
        End Get
        Set(ByVal value As String)
            ew_Item("MasterReturnUrl") = value
        End Set
    End Property

    ' Global Page Loading event
    Public Sub Page_Loading()
    End Sub

    ' Global Page Unloaded event
    Public Sub Page_Unloaded()
    End Sub

#Region "Shared functions"

    ''' <summary>
    ''' Session is available because the class implements IRequiresSessionState. cAdvancedSecurity
    ''' adds its own project-name prefix on top of these raw keys.
    ''' </summary>
    Public Shared Property ew_Session(ByVal name As String) As Object
        Get
            Return HttpContext.Current.Session(name)
        End Get
        Set(ByVal value As Object)
            HttpContext.Current.Session(name) = value
        End Set
    End Property

    ' QueryString value ("" if absent)
    Public Shared Function ew_Get(ByVal name As String) As String
        ' A missing key comes back as an empty string rather than Nothing, so callers test the
        ' result with ew_Empty.
        Return Convert.ToString(HttpContext.Current.Request.QueryString(name))
    End Function

    ' Form value ("" if absent)
    Public Shared Function ew_Post(ByVal name As String) As String
        Return Convert.ToString(HttpContext.Current.Request.Form(name))
    End Function

    Public Shared Sub ew_Write(ByVal value As Object)
        HttpContext.Current.Response.Write(value)
    End Sub

    Public Shared Sub ew_End()
        ' Response.End stops the request by raising ThreadAbortException, so code after a call to
        ' ew_End does not run.
        HttpContext.Current.Response.End()
    End Sub

    ' Write the HTTP headers: no caching, UTF-8
    Public Shared Sub ew_Header(ByVal cache As Boolean)
        ' With cache False, NoCache and SetNoStore keep browsers and proxies from storing the
        ' page. With True, only the content type and charset are set.
        Dim Response As HttpResponse = HttpContext.Current.Response
        If Not cache Then
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            Response.Cache.SetNoStore()
        End If
        Response.ContentType = "text/html"
        Response.Charset = "utf-8"
    End Sub

    ' Append a message, separated by a line break
    Public Shared Sub ew_AddMessage(ByRef msg As String, ByVal msgtoadd As String)
        ' Empty additions are dropped. For example, "A" plus "B" gives "A<br />B", and "" plus "B"
        ' gives just "B".
        If ew_NotEmpty(msgtoadd) Then
            If ew_NotEmpty(msg) Then msg &= "<br />"
            msg &= msgtoadd
        End If
    End Sub

    ' Append a filter with AND
    Public Shared Sub ew_AddFilter(ByRef filter As String, ByVal newfilter As String)
        ' Each side is wrapped in parentheses so an OR inside either keeps its meaning. For
        ' example, "a=1 OR a=2" plus "b=3" gives "(a=1 OR a=2) AND (b=3)". An empty newfilter
        ' leaves filter unchanged.
        If ew_Empty(newfilter) Then Exit Sub
        If ew_NotEmpty(filter) Then
            filter = "(" & filter & ") AND (" & newfilter & ")"
        Else
            filter = newfilter
        End If
    End Sub

    Public Shared Function ew_Empty(ByVal value As Object) As Boolean
        ' Nothing, DBNull and whitespace-only text all count as empty. The values 0 and False do
        ' not, because their string forms are not blank.
        Return IsNothing(value) OrElse IsDBNull(value) OrElse Convert.ToString(value).Trim() = ""
    End Function

    Public Shared Function ew_NotEmpty(ByVal value As Object) As Boolean
        Return Not ew_Empty(value)
    End Function

    Public Shared Function ew_HtmlEncode(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(value))
    End Function

    Public Shared Function ew_UrlEncode(ByVal value As Object) As String
        Return HttpUtility.UrlEncode(Convert.ToString(value))
    End Function

    ' Encode a value for a double-quoted JavaScript string
    Public Shared Function ew_JsEncode2(ByVal value As Object) As String
        Dim sValue As String = Convert.ToString(value)
        ' Backslashes are doubled first, so the backslash added before each quote is not doubled
        ' again. Single quotes are left as they are.
        sValue = sValue.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
        Return sValue
    End Function

    Public Shared Function ew_BtnCaption(ByVal caption As String) As String
        Return caption
    End Function

    Public Shared Function ew_CheckInteger(ByVal value As Object) As Boolean
        ' Empty input passes, so a required value must be checked separately. Otherwise the value
        ' must be an optional sign followed only by digits: "-12" passes, while "1.0" and "1e3"
        ' fail.
        If ew_Empty(value) Then Return True
        Return Regex.IsMatch(Convert.ToString(value).Trim(), "^[+-]?\d+$")
    End Function

    Public Shared Function ew_CheckEmail(ByVal value As Object) As Boolean
        If ew_Empty(value) Then Return True
        Return Regex.IsMatch(Convert.ToString(value).Trim(), "^[\w.%+-]+@[\w.-]+\.[A-Za-z]{2,}$")
    End Function

    Public Shared Function ew_SameStr(ByVal v1 As Object, ByVal v2 As Object) As Boolean
        ' Both sides are trimmed and compared ordinally with case kept. Nothing compares as an
        ' empty string.
        Return String.Equals(Convert.ToString(v1).Trim(), Convert.ToString(v2).Trim())
    End Function

    Public Shared Function ew_SameText(ByVal v1 As Object, ByVal v2 As Object) As Boolean
        Return String.Equals(Convert.ToString(v1).Trim(), Convert.ToString(v2).Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function ew_ConvertToInt(ByVal value As Object) As Integer
        ' Empty or non-numeric input gives 0. Numbers pass through Double first, so "3.7" is
        ' accepted. Convert.ToInt32 rounds half to even, so 3.7 gives 4 and 2.5 gives 2. Values
        ' outside the Integer range throw OverflowException.
        If ew_Empty(value) OrElse Not IsNumeric(value) Then Return 0
        Return Convert.ToInt32(Convert.ToDouble(value))
    End Function

    Public Shared Function ew_ConvertToBool(ByVal value As Object) As Boolean
        ' The checks run in order. Empty is False, a Boolean is returned as is, and any number is
        ' True unless it is zero ("0" is False, "2" is True). Other text is True only for true, y
        ' or yes, in any case.
        If ew_Empty(value) Then Return False
        If TypeOf value Is Boolean Then Return CBool(value)
        If IsNumeric(value) Then Return Convert.ToDouble(value) <> 0
        Dim sValue As String = Convert.ToString(value).Trim()
        Return ew_SameText(sValue, "true") OrElse ew_SameText(sValue, "y") OrElse ew_SameText(sValue, "yes")
    End Function

    ' Escape a value for a quoted SQL literal
    Public Shared Function ew_AdjustSql(ByVal value As Object) As String
        ' Doubling single quotes keeps a value inside a '...' literal, so O'Neil becomes O''Neil.
        ' The value is also trimmed, so leading and trailing spaces are lost.
        Return Convert.ToString(value).Trim().Replace("'", "''")
    End Function

    Public Shared Function ew_IsArrayList(ByVal value As Object) As Boolean
        Return TypeOf value Is ArrayList
    End Function

    ' Format a date: 5 yyyy/MM/dd, 6 MM/dd/yyyy, 7 dd/MM/yyyy, 9/10/11 the same with time, else general
    Public Shared Function ew_FormatDateTime(ByVal value As Object, ByVal namedformat As Integer) As Object
        ' Empty or non-date values come back unchanged as the original object, not as strings.
        If ew_Empty(value) OrElse Not IsDate(value) Then Return value
        Dim dt As DateTime = Convert.ToDateTime(value)
        Dim sFormat As String
        Select Case namedformat
            Case 5, 9 : sFormat = "yyyy/MM/dd"
            Case 6, 10 : sFormat = "MM/dd/yyyy"
            Case 7, 11 : sFormat = "dd/MM/yyyy"
            ' Any number not listed above, 5 and 9 aside, gives the full yyyy/MM/dd HH:mm:ss form.
            Case Else : sFormat = "yyyy/MM/dd HH:mm:ss"
        End Select
        ' Formats 9 to 11 take the date part chosen above and add the time, so 11 gives dd/MM/yyyy
        ' HH:mm:ss.
        If namedformat >= 9 AndAlso namedformat <= 11 Then sFormat &= " HH:mm:ss"
        ' InvariantCulture keeps "/" as the separator. Under the current culture, "/" would be
        ' replaced by that culture's date separator.
        Return dt.ToString(sFormat, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ' Turn a date entered in the named format back into yyyy/MM/dd HH:mm:ss
    Public Shared Function ew_UnformatDateTime(ByVal value As Object, ByVal namedformat As Integer) As Object
        If ew_Empty(value) Then Return value
        Dim sFormats() As String
        Select Case namedformat
            Case 6, 10 : sFormats = New String() {"MM/dd/yyyy HH:mm:ss", "MM/dd/yyyy"}
            Case 7, 11 : sFormats = New String() {"dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy"}
            ' Format 5, 9 and any other number accept slash or dash date forms, including the T
            ' between date and time.
            Case Else : sFormats = New String() {"yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss"}
        End Select
        Dim dt As DateTime
        ' TryParseExact accepts the first pattern of the list that fits. On success the result is
        ' always yyyy/MM/dd HH:mm:ss, with 00:00:00 when only a date was given. Text that fits no
        ' pattern comes back unchanged.
        If DateTime.TryParseExact(Convert.ToString(value).Trim(), sFormats, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dt) Then
            Return dt.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return value
    End Function

    ' Current page name, e.g. UserTypeadd.aspx
    Public Shared Function ew_CurrentPage() As String
        Return ew_GetPageName(HttpContext.Current.Request.Path)
    End Function

    Public Shared Function ew_CurrentUrl() As String
        Return HttpContext.Current.Request.RawUrl
    End Function

    ' Page name of a URL, without path and query string
    Public Shared Function ew_GetPageName(ByVal url As String) As String
        Dim sUrl As String = Convert.ToString(url)
        ' The query string is cut first so a slash inside it cannot move the split:
        ' "/admin/x.aspx?r=a/b" gives "x.aspx". With no slash at all, LastIndexOf gives -1 and
        ' Substring(0) keeps the whole string.
        If sUrl.Contains("?") Then sUrl = sUrl.Substring(0, sUrl.IndexOf("?"))
        Return sUrl.Substring(sUrl.LastIndexOf("/") + 1)
    End Function

    ' Absolute URL of a path relative to the current page
    Public Shared Function ew_ConvertFullUrl(ByVal url As String) As String
        If ew_Empty(url) Then Return ""
        ' The URL is resolved against the request URL as a browser would resolve it, so
        ' "list.aspx" requested from /admin/add.aspx becomes the absolute .../admin/list.aspx. An
        ' already absolute URL is kept.
        Return New Uri(HttpContext.Current.Request.Url, url).AbsoluteUri
    End Function

    ' Upload folder, relative (physical = False) or on disk
    Public Shared Function ew_UploadPathEx(ByVal physical As Boolean, ByVal path As String) As String
        ' MapPath turns the virtual path into a disk path. With physical False, the path is
        ' returned exactly as passed.
        If physical Then Return HttpContext.Current.Server.MapPath(path)
        Return path
    End Function

    ' Temporary images are written only by exports that are not in this site
    Public Shared Sub ew_DeleteTmpImages()
    End Sub

    ' Set attributes from name/value pairs
    Public Shared Sub ew_SetAttr(ByVal attrs As cAttributes, ByVal pairs As String(,))
        For i As Integer = 0 To pairs.GetUpperBound(0)
            ' A later pair with the same name replaces the earlier value, because the
            ' NameValueCollection indexer setter overwrites.
            attrs(pairs(i, 0)) = pairs(i, 1)
        Next
    End Sub

    ' Key values as a JSON object for an HTML attribute
    Public Shared Function ew_ArrayToJsonAttr(ByVal values As Object) As String
        Dim sJson As String = ""
        ' values is late bound, so any object with Keys and a default indexer works, such as an
        ' OrderedDictionary. Keys and values are JS-escaped inside single quotes, so {id: 5}
        ' becomes {'id':'5'}, and the whole text is then HTML-encoded to sit inside an attribute.
        For Each key As Object In values.Keys
            If sJson <> "" Then sJson &= ","
            sJson &= "'" & ew_JsEncode2(key) & "':'" & ew_JsEncode2(values(key)) & "'"
        Next
        Return ew_HtmlEncode("{" & sJson & "}")
    End Function

#End Region

    '
    ' HTML attributes written as name="value" pairs
    '
    Public Class cAttributes
        Inherits NameValueCollection

        Public Overrides Function ToString() As String
            Dim sAttrs As String = ""
            ' Each non-empty attribute is written with a leading space and an HTML-encoded value,
            ' so class=ewTable gives ' class="ewTable"'. Empty values are skipped, so setting one
            ' to "" drops it from the output.
            For Each sName As String In Me.AllKeys
                If ew_NotEmpty(Me(sName)) Then sAttrs &= " " & sName & "=""" & ew_HtmlEncode(Me(sName)) & """"
            Next
            Return sAttrs
        End Function
    End Class

    '
    ' Base of the page objects (c<Table>_<action>)
    '
    Public Class AspNetMakerPage
        ''' <summary>
        ''' This must be set before Language, Security or Conn are used, since those properties
        ''' forward to it.
        ''' </summary>
        Protected m_ParentPage As AspNetMaker9_Travel_System_Centralized
        Protected m_Page As AspNetMakerPage
        Protected m_PageID As String
        Protected m_PageObjName As String
        Protected m_PageObjTypeName As String
        Protected m_TableName As String
        Protected m_Table As cTable
        Public ObjForm As cFormObj
        Public CurrentTable As cTable

        Public ReadOnly Property ParentPage() As AspNetMaker9_Travel_System_Centralized
            Get
                Return m_ParentPage
            End Get
        End Property

        Public ReadOnly Property PageID() As String
            Get
                Return m_PageID
            End Get
        End Property

        Public ReadOnly Property PageObjName() As String
            Get
                Return m_PageObjName
            End Get
        End Property

        Public ReadOnly Property TableName() As String
            Get
                Return m_TableName
            End Get
        End Property

        ''' <summary>
        ''' Language, Security and Conn keep no state of their own. They read and write the parent
        ''' page's fields, so all page objects on one parent page share them.
        ''' </summary>
        Public Property Language() As cLanguage
            Get
                Return m_ParentPage.Language
            End Get
            Set(ByVal value As cLanguage)
                m_ParentPage.Language = value
            End Set
        End Property

        Public Property Security() As cAdvancedSecurity
            Get
                Return m_ParentPage.Security
            End Get
            Set(ByVal value As cAdvancedSecurity)
                m_ParentPage.Security = value
            End Set
        End Property

        Public Property Conn() As cConnection
            Get
                Return m_ParentPage.Conn
            End Get
            Set(ByVal value As cConnection)
                m_ParentPage.Conn = value
            End Set
        End Property
    End Class

    '
    ' Connection over SqlConnection. Temporary readers (lookups, single rows) use a second
    ' connection, so they can be opened while a list reader is still open.
    '
    Public Class cConnection
        Implements IDisposable

        Private m_Conn As SqlConnection
        Private m_TempConn As SqlConnection
        Private m_TempDataReader As SqlDataReader

        Public Shared ReadOnly Property ConnectionString() As String
            Get
                ' The string is read from configuration on every call. When SQL_PORT is set in the
                ' environment, the server becomes the local loopback host on that port and all
                ' other settings are kept.
                Dim sConn As String = System.Configuration.ConfigurationManager.ConnectionStrings("Travel_System_Centralized").ConnectionString
                Dim sPort As String = Environment.GetEnvironmentVariable("SQL_PORT")
                If ew_NotEmpty(sPort) Then
                    Dim builder As New SqlConnectionStringBuilder(sConn)
                    builder.DataSource = "127.0.0.1," & sPort
                    sConn = builder.ConnectionString
                End If
                Return sConn
            End Get
        End Property

        ''' <summary>
        ''' The connection is opened lazily. The ByRef field is filled and opened on first use, and
        ''' later calls return the same object, so a cConnection holds at most one main and one
        ''' temporary connection.
        ''' </summary>
        Private Shared Function OpenConnection(ByRef conn As SqlConnection) As SqlConnection
            If conn Is Nothing Then
                conn = New SqlConnection(ConnectionString)
                conn.Open()
            End If
            Return conn
        End Function

        ' Command with named parameters (name without @ => value)
        Private Shared Function GetCommand(ByVal conn As SqlConnection, ByVal Sql As String, ByVal Params As OrderedDictionary) As SqlCommand
            Dim cmd As New SqlCommand(Sql, conn)
            If Params IsNot Nothing Then
                For Each entry As DictionaryEntry In Params
                    ' Keys are given without @. Nothing becomes DBNull.Value so the parameter is
                    ' sent as SQL NULL. IIf evaluates both branches, which is harmless here
                    ' because both are plain values.
                    cmd.Parameters.AddWithValue("@" & entry.Key, IIf(entry.Value Is Nothing, DBNull.Value, entry.Value))
                Next
            End If
            Return cmd
        End Function

        Public Function GetDataReader(ByVal Sql As String, Optional ByVal Params As OrderedDictionary = Nothing) As SqlDataReader
            ' The caller owns the returned reader and must close it. SqlConnection allows one open
            ' reader per connection unless multiple active result sets are enabled, which is why
            ' temporary readers use the second connection.
            Return GetCommand(OpenConnection(m_Conn), Sql, Params).ExecuteReader()
        End Function

        Public Function GetTempDataReader(ByVal Sql As String, Optional ByVal Params As OrderedDictionary = Nothing) As SqlDataReader
            ' Only one temporary reader exists at a time. Opening a new one closes the previous
            ' one, so a caller must finish reading before starting the next lookup.
            CloseTempDataReader()
            m_TempDataReader = GetCommand(OpenConnection(m_TempConn), Sql, Params).ExecuteReader()
            Return m_TempDataReader
        End Function

        Public Sub CloseTempDataReader()
            If m_TempDataReader IsNot Nothing Then
                m_TempDataReader.Close()
                m_TempDataReader = Nothing
            End If
        End Sub

        Public Function ExecuteScalar(ByVal Sql As String, Optional ByVal Params As OrderedDictionary = Nothing) As Object
            Return GetCommand(OpenConnection(m_Conn), Sql, Params).ExecuteScalar()
        End Function

        ' Run a statement, return the rows affected
        Public Function Execute(ByVal Sql As String, Optional ByVal Params As OrderedDictionary = Nothing) As Integer
            Return GetCommand(OpenConnection(m_Conn), Sql, Params).ExecuteNonQuery()
        End Function

        ' Identity of the last insert on this connection
        Public Function GetLastInsertId() As Object
            ' @@IDENTITY is read on m_Conn, the same connection Execute uses for inserts, so it
            ' must follow the insert on this object.
            Return ExecuteScalar("SELECT @@IDENTITY")
        End Function

        ' Current row of a reader as name => value (empty if there is none)
        Public Function GetRow(ByVal dr As SqlDataReader) As OrderedDictionary
            Dim row As New OrderedDictionary
            ' A reader that is Nothing or closed gives an empty dictionary. If reading a column
            ' throws, as before the first Read, the partial row is cleared so the caller never
            ' gets half a row.
            If dr Is Nothing OrElse dr.IsClosed Then Return row
            Try
                For i As Integer = 0 To dr.FieldCount - 1
                    row(dr.GetName(i)) = dr.GetValue(i)
                Next
            Catch
                row.Clear()
            End Try
            Return row
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The temporary reader is closed before its connection. Both fields are reset, so a
            ' later query opens fresh connections and a second Dispose does nothing.
            CloseTempDataReader()
            If m_TempConn IsNot Nothing Then m_TempConn.Close()
            If m_Conn IsNot Nothing Then m_Conn.Close()
            m_TempConn = Nothing
            m_Conn = Nothing
        End Sub
    End Class

    '
    ' Phrases, read from App_Data/english.xml
    '
    Public Class cLanguage
        ''' <summary>
        ''' The document is shared, so it is loaded once per application domain and reused by every
        ''' request. Edits to the file are seen only after the application restarts.
        ''' </summary>
        Private Shared m_Doc As System.Xml.XmlDocument

        Public Sub New(ByVal APage As AspNetMakerPage)
            If m_Doc Is Nothing Then
                Dim doc As New System.Xml.XmlDocument
                doc.Load(HttpContext.Current.Server.MapPath("~/App_Data/english.xml"))
                m_Doc = doc
            End If
        End Sub

        Private Function GetValue(ByVal xpath As String) As String
            Dim node As System.Xml.XmlNode = m_Doc.SelectSingleNode(xpath)
            ' A missing phrase yields an empty string. A node that matches must carry a value
            ' attribute.
            If node Is Nothing Then Return ""
            Return node.Attributes("value").Value
        End Function

        Public Function Phrase(ByVal Id As String) As String
            ' Ids are lowercased before lookup, so the ids in the XML must be lowercase:
            ' Phrase("Login") reads the phrase with id login.
            Return GetValue("/ew-language/global/phrase[@id='" & Id.ToLowerInvariant() & "']")
        End Function

        Public Function TablePhrase(ByVal TblVar As String, ByVal Id As String) As String
            ' This looks under the table's own node, so TablePhrase("UserType", "TblCaption")
            ' reads table usertype, phrase tblcaption.
            Return GetValue("/ew-language/project/table[@id='" & TblVar.ToLowerInvariant() & "']/phrase[@id='" & Id.ToLowerInvariant() & "']")
        End Function
    End Class

    '
    ' Posted form values
    '
    Public Class cFormObj
        Public Index As Integer = 0

        Public Function GetValue(ByVal name As String) As String
            ' Unlike ew_Post, this returns Nothing for a field that was not posted. HasValue tells
            ' a missing field apart from one posted empty.
            Return HttpContext.Current.Request.Form(name)
        End Function

        Public Function HasValue(ByVal name As String) As Boolean
            Return HttpContext.Current.Request.Form(name) IsNot Nothing
        End Function
    End Class

    '
    ' Signed-in user and the rights of the user's level on the current table
    '
    Public Class cAdvancedSecurity
        Private m_Page As AspNetMakerPage
        ''' <summary>
        ''' These are the permission bits for the table last passed to LoadCurrentUserLevel. The
        ''' value is 0 until then, so every Can* property is False before loading.
        ''' </summary>
        Public CurrentUserLevel As Integer

        Public Sub New(ByVal APage As AspNetMakerPage)
            m_Page = APage
        End Sub

        Private Shared Property SessionValue(ByVal name As String) As Object
            Get
                ' Every key gets the project name as a prefix, so Status is stored as
                ' Travel_System_Centralized_Status.
                Return ew_Session(EW_PROJECT_NAME & "_" & name)
            End Get
            Set(ByVal value As Object)
                ew_Session(EW_PROJECT_NAME & "_" & name) = value
            End Set
        End Property

        Public Function IsLoggedIn() As Boolean
            ' This is True only after ValidateUser has stored "login". Session.Clear or an expired
            ' session makes it False.
            Return ew_SameStr(SessionValue("Status"), "login")
        End Function

        Public ReadOnly Property CurrentUserLevelID() As Integer
            Get
                ' A missing or non-numeric level reads as 0.
                Return ew_ConvertToInt(SessionValue("UserLevel"))
            End Get
        End Property

        Public ReadOnly Property IsAdmin() As Boolean
            Get
                ' Level -1 is the administrator level. It gets every right without any table
                ' lookup.
                Return IsLoggedIn() AndAlso CurrentUserLevelID = -1
            End Get
        End Property

        ' No remembered sign-in: the user signs in on login.aspx
        Public Function AutoLogin() As Boolean
            Return False
        End Function

        Public Sub SaveLastUrl()
            ' RawUrl keeps the query string, so returning to LastUrl repeats the same request URL.
            SessionValue("LastUrl") = HttpContext.Current.Request.RawUrl
        End Sub

        Public ReadOnly Property LastUrl() As String
            Get
                Return Convert.ToString(SessionValue("LastUrl"))
            End Get
        End Property

        ' Check the user name and password against Users and sign the user in
        Public Function ValidateUser(ByVal usr As String, ByVal pwd As String) As Boolean
            Dim Params As New OrderedDictionary
            Params("UserName") = usr
            Dim dr As SqlDataReader = m_Page.Conn.GetDataReader("SELECT [UserID], [Password], [UserLevel] FROM [dbo].[Users] WHERE [UserName] = @UserName", Params)
            Try
                ' The check succeeds only when a row exists, the password is non-empty and it
                ' equals the stored value exactly, with case kept. Only the first matching row is
                ' read.
                If dr.Read() AndAlso ew_NotEmpty(pwd) AndAlso Convert.ToString(dr("Password")) = pwd Then
                    ' The session is cleared before the new values are stored, so nothing from an
                    ' earlier session survives the sign-in.
                    HttpContext.Current.Session.Clear()
                    SessionValue("Status") = "login"
                    SessionValue("UserName") = usr
                    SessionValue("UserID") = dr("UserID")
                    SessionValue("UserLevel") = dr("UserLevel")
                    Return True
                End If
            Finally
                ' Finally closes the reader on both paths, including the early Return True.
                dr.Close()
            End Try
            Return False
        End Function

        ' Rights of the user's level on a table
        Private Function GetPermission(ByVal Table As String) As Integer
            If Not IsLoggedIn() Then Return 0
            If IsAdmin Then Return EW_ALLOW_ALL
            Dim Params As New OrderedDictionary
            Params("UserLevelID") = CurrentUserLevelID
            Params("TableName") = Table
            ' This runs one database query per call. A missing row makes ExecuteScalar return
            ' Nothing, which ew_ConvertToInt turns into 0, meaning no rights.
            Return ew_ConvertToInt(m_Page.Conn.ExecuteScalar("SELECT [Permission] FROM [dbo].[UserLevelPermissions] WHERE [UserLevelID] = @UserLevelID AND [TableName] = @TableName", Params))
        End Function

        ' Load the rights of the user's level on a table
        Public Sub LoadCurrentUserLevel(ByVal Table As String)
            CurrentUserLevel = GetPermission(Table)
        End Sub

        ' Whether the user's level may list another table (links to detail lists)
        Public Function AllowList(ByVal Table As String) As Boolean
            ' This queries again rather than using CurrentUserLevel, which holds only the rights
            ' for the current table. For example, a permission of 13 has bit 8 set, so listing is
            ' allowed.
            Return (GetPermission(Table) And EW_ALLOW_LIST) = EW_ALLOW_LIST
        End Function

        Public ReadOnly Property CanAdd() As Boolean
            Get
                ' Each Can* masks one bit. With CurrentUserLevel 13 (1 + 4 + 8), CanAdd, CanEdit
                ' and CanList are True, while CanDelete and CanView are False.
                Return (CurrentUserLevel And EW_ALLOW_ADD) = EW_ALLOW_ADD
            End Get
        End Property

        Public ReadOnly Property CanDelete() As Boolean
            Get
                Return (CurrentUserLevel And EW_ALLOW_DELETE) = EW_ALLOW_DELETE
            End Get
        End Property

        Public ReadOnly Property CanEdit() As Boolean
            Get
                Return (CurrentUserLevel And EW_ALLOW_EDIT) = EW_ALLOW_EDIT
            End Get
        End Property

        Public ReadOnly Property CanList() As Boolean
            Get
                Return (CurrentUserLevel And EW_ALLOW_LIST) = EW_ALLOW_LIST
            End Get
        End Property

        Public ReadOnly Property CanView() As Boolean
            Get
                Return (CurrentUserLevel And EW_ALLOW_VIEW) = EW_ALLOW_VIEW
            End Get
        End Property

        ' User ID security is not used by this site: the user ID is the signed-in user's
        Public Sub LoadUserID()
        End Sub

        ' Events
        Public Sub TablePermission_Loading()
        End Sub

        Public Sub TablePermission_Loaded()
        End Sub

        Public Sub UserID_Loading()
        End Sub

        Public Sub UserID_Loaded()
        End Sub
    End Class

    '
    ' Options of a list row or of the export links
    '
    Public Class cListOption
        Public Name As String
        Public Body As String = ""
        Public Visible As Boolean = True
        ''' <summary>
        ''' Render with Pos "left" writes only items with OnLeft True, and Pos "right" writes only
        ''' the others.
        ''' </summary>
        Public OnLeft As Boolean = False
        Public CssStyle As String = ""

        Public Sub New(ByVal sName As String)
            Name = sName
        End Sub
    End Class

    Public Class cListOptions
        Public Items As New List(Of cListOption)
        ''' <summary>
        ''' With "td", each option becomes its own cell carrying its CssStyle. With any other tag,
        ''' the items are joined by Separator and CssStyle is ignored.
        ''' </summary>
        Public Tag As String = "td"
        Public Separator As String = ""

        Public Function Add(ByVal Name As String) As cListOption
            Dim item As New cListOption(Name)
            Items.Add(item)
            Return item
        End Function

        Public Function GetItem(ByVal Name As String) As cListOption
            ' This returns the first option with that name, or Nothing. Names are compared
            ' case-sensitively.
            Return Items.Find(Function(item) item.Name = Name)
        End Function

        Public Sub HideAllOptions()
            For Each item As cListOption In Items
                item.Visible = False
            Next
        End Sub

        ' Clear the bodies before a row is rendered
        Public Sub LoadDefault()
            For Each item As cListOption In Items
                item.Body = ""
            Next
        End Sub

        ' Write the visible options; part is "header" or "body", pos "left", "right" or all
        Public Sub Render(ByVal Part As String, Optional ByVal Pos As String = "")
            Dim sHtml As String = ""
            For Each item As cListOption In Items
                If Not item.Visible Then Continue For
                If Pos = "left" AndAlso Not item.OnLeft Then Continue For
                If Pos = "right" AndAlso item.OnLeft Then Continue For
                ' Header rows get a non-breaking space in each written cell, so they have as many
                ' cells as the body rows.
                Dim sBody As String = IIf(Part = "header", "&nbsp;", item.Body)
                If Tag = "td" Then
                    sHtml &= "<td style=""" & item.CssStyle & """>" & sBody & "</td>"
                Else
                    ' Separator goes only between items, never before the first.
                    If sHtml <> "" Then sHtml &= Separator
                    sHtml &= "<" & Tag & ">" & sBody & "</" & Tag & ">"
                End If
            Next
            ' All options are written at once through Response, not through a render writer.
            ew_Write(sHtml)
        End Sub
    End Class

    '
    ' Previous/next pager
    '
    Public Class cPagerButton
        Public Enabled As Boolean
        ''' <summary>
        ''' Start is the 1-based record number where the button's page begins.
        ''' </summary>
        Public Start As Integer

        Public Sub New(ByVal bEnabled As Boolean, ByVal iStart As Integer)
            Enabled = bEnabled
            Start = iStart
        End Sub
    End Class

    Public Class cPrevNextPager
        Public FirstButton, PrevButton, NextButton, LastButton As cPagerButton
        Public FromIndex, ToIndex, RecordCount, PageSize, CurrentPage, PageCount As Integer

        ''' <summary>
        ''' StartRec is 1-based. For example, StartRec 21, DisplayRecs 10 and TotalRecs 45 give
        ''' ToIndex 30, CurrentPage 3, PageCount 5 and a last page starting at 41. Prev then starts
        ''' at 11 and Next at 31.
        ''' </summary>
        Public Sub New(ByVal StartRec As Integer, ByVal DisplayRecs As Integer, ByVal TotalRecs As Integer)
            RecordCount = TotalRecs
            ' A DisplayRecs of 0 or less shows every record on one page. Math.Max with 1 keeps the
            ' divisor non-zero when there are no records.
            PageSize = IIf(DisplayRecs > 0, DisplayRecs, Math.Max(TotalRecs, 1))
            FromIndex = StartRec
            ToIndex = Math.Min(StartRec + PageSize - 1, TotalRecs)
            CurrentPage = (StartRec - 1) \ PageSize + 1
            ' With TotalRecs 0, -1 \ PageSize truncates to 0, so PageCount is 1 and ToIndex is 0.
            PageCount = Math.Max((TotalRecs - 1) \ PageSize + 1, 1)
            Dim iLastStart As Integer = (PageCount - 1) * PageSize + 1
            FirstButton = New cPagerButton(CurrentPage > 1, 1)
            PrevButton = New cPagerButton(CurrentPage > 1, Math.Max(StartRec - PageSize, 1))
            ' Next is enabled while later pages remain. Its start is not capped at the record
            ' count, so it is meant to be used only when Enabled is True.
            NextButton = New cPagerButton(CurrentPage < PageCount, StartRec + PageSize)
            LastButton = New cPagerButton(CurrentPage < PageCount, iLastStart)
        End Sub
    End Class

End Class
