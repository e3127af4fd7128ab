' Hosts the add page for the UserType table. On load it builds a cUserType_add worker, makes it
' the current page, runs Page_Init and then Page_Main with response buffering on, and disposes the
' worker on unload.
Partial Public Class UserTypeadd
    Inherits AspNetMaker9_Travel_System_Centralized

    Public UserType_add As cUserType_add

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        UserType_add = New cUserType_add(Me)
        CurrentPage = UserType_add
        UserType_add.Page_Init()
        Response.Buffer = True
        ew_Header(False)

        ' Page Main
        UserType_add.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If UserType_add IsNot Nothing Then
            UserType_add.Dispose()
        End If
    End Sub
End Class
