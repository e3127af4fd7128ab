'
' Sign-in page: checks the user name and password against Users, then returns to the URL that
' Security.SaveLastUrl saved.
'
Partial Public Class login
    Inherits AspNetMaker9_Travel_System_Centralized
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Created in each Page_Load and disposed in Page_Unload.
    ''' </summary>
    Public login_page As clogin

    ''' <summary>
    ''' Order matters: Page_Init creates Security and ObjForm, and Page_Main reads both, so
    ''' Page_Init must run first. Buffering keeps the output from ew_Header unsent, so the
    ''' Response.Clear in Page_Terminate can drop it before a redirect.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        login_page = New clogin(Me)
        CurrentPage = login_page
        login_page.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        login_page.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispose calls Page_Terminate with an empty URL, which closes Conn without redirecting.
        If login_page IsNot Nothing Then login_page.Dispose()
    End Sub

    '
    ' Page class
    '
    Public Class clogin
        Inherits AspNetMakerPage
        Implements IDisposable

        Public Username As String = ""

        ''' <summary>
        ''' The getter reads the session entry. The setter passes the stored text and v to
        ''' ew_AddMessage and saves whatever sMsg holds afterwards, so what gets kept depends on
        ''' that helper.
        ''' </summary>
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMsg
            End Set
        End Property

        ''' <summary>
        ''' The message is written once and then cleared from the session, so it appears on a single
        ''' rendering only.
        ''' </summary>
        Public Sub ShowMessage()
            Dim sErrorMessage As String = FailureMessage
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "login"
            m_PageObjName = "login_page"
            m_PageObjTypeName = "clogin"
            ' Language and Conn are created only when not already set, so existing instances are
            ' reused.
            If Language Is Nothing Then Language = New cLanguage(Me)
            If Conn Is Nothing Then Conn = New cConnection()
        End Sub

        Public Sub Page_Init()
            Security = New cAdvancedSecurity(Me)
            ObjForm = New cFormObj
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

        Public Sub Page_Terminate(ByVal url As String)
            Conn.Dispose()
            ' Conn is always disposed; a redirect happens only for a non-empty URL.
            If ew_NotEmpty(url) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' Sign in on a post; back to the saved URL on success
        Public Sub Page_Main()
            ' A sign-in is tried only when the form carries a username; otherwise nothing is done
            ' here.
            If ObjForm.HasValue("username") Then
                Username = ObjForm.GetValue("username")
                Dim sLastUrl As String = Security.LastUrl
                If Security.ValidateUser(Username, ObjForm.GetValue("password")) Then
                    ' Without a saved URL, a successful sign-in goes to blankpage.aspx.
                    If ew_Empty(sLastUrl) Then sLastUrl = "blankpage.aspx"
                    Page_Terminate(sLastUrl)
                Else
                    FailureMessage = Language.Phrase("InvalidUidPwd")
                End If
            End If
        End Sub
    End Class
End Class
