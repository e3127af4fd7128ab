Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (UserType)
    Public UserType As cUserType

    '
    ' Table class for UserType
    '
    Public Class cUserType
        Inherits cTable

        ''' <summary>
        ''' UserTypeID is the only key. Sort and Show are an integer and a boolean that ToDbValue
        ''' converts on save.
        ''' </summary>
        Public UserTypeID, UserTypeName, Sort, Show As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "UserType", "User Type")
            UserTypeID = NewField("UserTypeID", EW_FIELD_INTEGER, "User Type ID", True)
            UserTypeName = NewField("UserTypeName", EW_FIELD_STRING, "User Type Name")
            Sort = NewField("Sort", EW_FIELD_INTEGER, "Sort")
            ' Only Sort has an integer error message. The key UserTypeID keeps an empty FldErrMsg.
            Sort.FldErrMsg = "Incorrect integer value - Sort"
            Show = NewField("Show", EW_FIELD_BOOLEAN, "Show")
        End Sub
    End Class

End Class
