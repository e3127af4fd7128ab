' This code-behind builds a nested page object on load, registers it as the current page, and runs
' its init and main steps with output buffered; on unload it disposes that object. The nested
' object keeps three message texts in session state, adds to them when set, and writes and then
' clears them in ShowMessage. Its constructor fills the language, users and connection only when
' they are absent. Page_Init creates security and fires the load hooks, and Page_Terminate fires
' the unload hooks, releases the connection and users, and redirects only when a URL is left after
' the redirecting hook.
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI

Public Class blankpage
    Inherits AspNetMaker9_Travel_System_Centralized
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Stays Nothing until Page_Load creates it, which is why Page_Unload checks it before
    ''' disposing.
    ''' </summary>
    Public custompage As ccustompage

    Protected Overloads ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' The page object is set as CurrentPage before Page_Init, so it is already current while its
    ''' init step and the parent's Page_Loading run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.custompage = New ccustompage(Me)
        AspNetMaker9_Travel_System_Centralized.CurrentPage = custompage
        custompage.Page_Init()
        ' Buffering keeps output on the server, so Page_Terminate can still clear the response and
        ' redirect after content has been written.
        Response.Buffer = True

        ew_Header(False)

        custompage.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispose calls Page_Terminate with an empty URL, so a redirect happens here only if
        ' Page_Redirecting supplies one.
        If Not (custompage Is Nothing) Then custompage.Dispose()
    End Sub

    '
    ' Page Class
    '
    Public Class ccustompage
        Inherits AspNetMakerPage
        Implements IDisposable

        Private RsWrk As ArrayList
        Private drWrk As System.Data.Common.DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        Private arwrk As String()
        Private alwrk As ArrayList
        Private odwrk As System.Collections.Specialized.OrderedDictionary
        Private armultiwrk As String()

        Public Overloads Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                ' The setter adds to the existing text instead of replacing it: a missing entry
                ' reads as an empty string, ew_AddMessage combines it with v, and whatever it
                ' leaves in sMsg is stored back.
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Message") = sMsg
            End Set
        End Property

        Public Overloads Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                ' Same adding pattern as Message, kept under its own session key.
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMsg
            End Set
        End Property

        Public Overloads Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                ' Same adding pattern as Message, kept under its own session key.
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMsg
            End Set
        End Property

        ''' <summary>
        ''' Messages are shown in a fixed order: general, then success, then failure. Each text goes
        ''' ByRef through Message_Showing, so the hook can change it. It is written only when
        ''' non-empty, and its session entry is then cleared so it shows once. If the hook empties
        ''' the text, nothing is written and the entry stays as it was.
        ''' </summary>
        Public Sub ShowMessage()
            Dim sMessage As String = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If
            Dim sErrorMessage As String = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        ' Page URL
        Public ReadOnly Property PageUrl() As String
            Get
                ' If ew_CurrentPage returned "blankpage.aspx", the result would be
                ' "blankpage.aspx?", ready for query pairs to be appended.
                Dim sPageUrl As String = ew_CurrentPage() & "?"
                Return sPageUrl
            End Get
        End Property

        Public Shadows ReadOnly Property AspNetPage() As blankpage
            Get
                ' CType throws if the parent passed to the constructor is not a blankpage.
                Return CType(m_ParentPage, blankpage)
            End Get
        End Property

        ' User Id Filter for Owner
        Public Overloads Property Users() As cUsers
            Get
                ' The users object lives on the parent page, so the constructor's Nothing check
                ' reuses one that already exists.
                Return Me.ParentPage.Users
            End Get
            Set(ByVal Value As cUsers)
                Me.ParentPage.Users = Value
            End Set
        End Property

        ' Constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent is stored first because the Users property below reads and writes through
            ' ParentPage.
            m_ParentPage = APage
            m_Page = Me ' synonyme
            m_PageID = "custompage"
            m_PageObjName = "custompage"
            m_PageObjTypeName = "ccustompage"

            ' Initialize language object
            If Me.Language Is Nothing Then Me.Language = New cLanguage(Me)

            ' Initialize users object
            If Users Is Nothing Then Users = New cUsers(Me)

            ' Open connection to the database
            If Me.Conn Is Nothing Then Me.Conn = New cConnection()
        End Sub

        ' Initialize page object when page is first loaded.
        Public Sub Page_Init()

            ' Security object
            Security = New cAdvancedSecurity(Me)

            ' The parent's Page_Loading runs after security is created and before this page's own
            ' Page_Load hook.
            Me.ParentPage.Page_Loading()

            ' Page Init
            Page_Load()
        End Sub

        ' Dispose
        Public Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

        ' Page_Terminate
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global page unloaded event
            Me.ParentPage.Page_Unloaded()

            ' Go to URL if specified
            Dim sUrl As String = url
            ' The URL is passed ByRef, so the hook can set, change or clear the redirect target
            ' used below.
            Me.Page_Redirecting(sUrl)

            ' Close connection
            Conn.Dispose()

            ' Dispose objects
            Users.Dispose() ' User Id Filter

            ' Go to URL if specified
            If ew_NotEmpty(sUrl) Then
                ' Buffered output is discarded first; Redirect with one argument then ends the
                ' response.
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(sUrl)
            End If
        End Sub

        ' Page Main
        Public Sub Page_Main()

        End Sub

        ' Page Load event
        Public Sub Page_Load()

        End Sub

        ' Page Unload event
        Public Sub Page_Unload()

        End Sub

        ' Page Redirecting event
        Public Sub Page_Redirecting(ByRef url As String)

        End Sub

        ' Message_Showing event
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)

        End Sub
    End Class
End Class
