Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (Cus_View_Users)
    Public Cus_View_Users As cCus_View_Users

    '
    ' Table class for the custom view Cus_View_Users (over Users)
    '
    Public Class cCus_View_Users
        Inherits cTable

        ''' <summary>
        ''' Seven fields read from the view, with UserID as the only key. zEmail maps to the column
        ''' "Email", because the column name comes from the NewField string.
        ''' </summary>
        Public UserID, FullName, JobTitle, zEmail, Mobile, Username, Password As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            ' TableName "Cus_View_Users" makes SqlSelect "SELECT * FROM [dbo].[Cus_View_Users]".
            ' The caption "Users" is the same one the Users table uses.
            MyBase.New(APage, "Cus_View_Users", "Users")
            UserID = NewField("UserID", EW_FIELD_INTEGER, "User ID", True)
            FullName = NewField("FullName", EW_FIELD_STRING, "Full Name")
            JobTitle = NewField("JobTitle", EW_FIELD_STRING, "Job Title")
            zEmail = NewField("Email", EW_FIELD_STRING, "Email")
            Mobile = NewField("Mobile", EW_FIELD_STRING, "Mobile")
            Username = NewField("Username", EW_FIELD_STRING, "User Name")
            ' Password is an ordinary string field like the others, with no upload, visibility or
            ' read-only setting made here.
            Password = NewField("Password", EW_FIELD_STRING, "Password")
        End Sub
    End Class

End Class
