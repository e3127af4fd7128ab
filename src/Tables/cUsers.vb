Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (Users)
    Public Users As cUsers

    '
    ' Table class for Users
    '
    Public Class cUsers
        Inherits cTable

        ''' <summary>
        ''' Only the key UserID and FullName are registered, so only these two names can appear in a
        ''' row passed to Insert or Update.
        ''' </summary>
        Public UserID, FullName As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "Users", "Users")
            ' TableVar "Users" gives URLs such as "Userslist.aspx".
            UserID = NewField("UserID", EW_FIELD_INTEGER, "User ID", True)
            FullName = NewField("FullName", EW_FIELD_STRING, "Full Name")
        End Sub
    End Class

End Class
