Imports System.Net
Imports System.Data.SqlClient

'
' A browser-like client of the running site (cookies, redirects, forms) and direct access to
' its database. SITE_URL and SQL_PORT point at the site that test.sh started.
'
Public Class SiteClient
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/admin/")
    Public Cookies As New CookieContainer
    Public LastUrl As String = ""

    ' GET a page (following redirects); LastUrl is where it ended
    Public Function GetPage(ByVal path As String) As String
        Return Send(WebRequest.Create(BaseUrl & path))
    End Function

    ' POST a form as the browser would (a name may repeat, as key_m does)
    Public Function PostForm(ByVal path As String, ByVal fields As IEnumerable(Of KeyValuePair(Of String, String))) As String
        Dim req As HttpWebRequest = WebRequest.Create(BaseUrl & path)
        req.Method = "POST"
        req.ContentType = "application/x-www-form-urlencoded"
        Dim body As String = String.Join("&", fields.Select(Function(f) Uri.EscapeDataString(f.Key) & "=" & Uri.EscapeDataString(f.Value)))
        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(body)
        req.CookieContainer = Cookies
        Using s = req.GetRequestStream()
            s.Write(bytes, 0, bytes.Length)
        End Using
        Return Send(req)
    End Function

    Private Function Send(ByVal req As HttpWebRequest) As String
        req.CookieContainer = Cookies
        Dim resp As HttpWebResponse
        Try
            resp = req.GetResponse()
        Catch ex As WebException When ex.Response IsNot Nothing
            resp = ex.Response
        End Try
        Using resp
            LastUrl = resp.ResponseUri.ToString()
            Using r As New IO.StreamReader(resp.GetResponseStream(), Text.Encoding.UTF8)
                Return r.ReadToEnd()
            End Using
        End Using
    End Function

    ' Sign in through login.aspx
    Public Function Login(Optional ByVal user As String = "admin", Optional ByVal pwd As String = "admin") As String
        GetPage("login.aspx")
        Return PostForm("login.aspx", New Dictionary(Of String, String) From {{"username", user}, {"password", pwd}})
    End Function

    ' Database access (statements with @p0, @p1... parameters)
    Public Shared Function Connect() As SqlConnection
        Dim conn As New SqlConnection("Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_PORT"), "14330") & ";Initial Catalog=Travel_System_Centralized;User ID=sa;Password=sa;Pooling=false")
        conn.Open()
        Return conn
    End Function

    Private Shared Function Command(ByVal conn As SqlConnection, ByVal sql As String, ByVal args() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, conn)
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Shared Function Scalar(ByVal sql As String, ParamArray args() As Object) As Object
        Using conn = Connect()
            Return Command(conn, sql, args).ExecuteScalar()
        End Using
    End Function

    Public Shared Function Execute(ByVal sql As String, ParamArray args() As Object) As Integer
        Using conn = Connect()
            Return Command(conn, sql, args).ExecuteNonQuery()
        End Using
    End Function

    ' Insert a row and return its identity
    Public Shared Function Insert(ByVal sql As String, ParamArray args() As Object) As Integer
        Using conn = Connect()
            Command(conn, sql, args).ExecuteNonQuery()
            Return Convert.ToInt32(Command(conn, "SELECT @@IDENTITY", New Object() {}).ExecuteScalar())
        End Using
    End Function

    ' A signed-in client whose user level has the given rights on a table
    Public Shared Function UserWithRights(ByVal table As String, ByVal permission As Integer) As SiteClient
        Dim level As Integer = New Random(Guid.NewGuid().GetHashCode()).Next(1, Integer.MaxValue) ' test classes run in parallel
        Execute("INSERT INTO [dbo].[UserLevels] ([UserLevelID], [UserLevelName]) VALUES (@p0, 'Test')", level)
        Execute("INSERT INTO [dbo].[UserLevelPermissions] ([UserLevelID], [TableName], [Permission]) VALUES (@p0, @p1, @p2)", level, table, permission)
        Dim name As String = "user" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Execute("INSERT INTO [dbo].[Users] ([FullName], [UserName], [Password], [UserLevel]) VALUES (@p0, @p1, 'pw', @p2)", name, name, level)
        Dim client As New SiteClient
        client.Login(name, "pw")
        Return client
    End Function
End Class
