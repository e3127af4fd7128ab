Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (SocialNetwork)
    Public SocialNetwork As cSocialNetwork

    '
    ' Table class for SocialNetwork
    '
    Public Class cSocialNetwork
        Inherits cTable

        ''' <summary>
        ''' SocialNetworkID is the only key. SocialNetworkIcon is a plain string field, captioned
        ''' "Icon", and is not set up as an upload.
        ''' </summary>
        Public SocialNetworkID, SocialNetworkName, SocialNetworkIcon, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        ''' <summary>
        ''' Besides the name and icon, only the Added/Edited pairs are registered: UserID_Add and
        ''' UserID_Edit are integers, and Date_Add and Date_Edit are datetimes that ToDbValue parses
        ''' with the invariant culture.
        ''' </summary>
        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "SocialNetwork", "Social Network")
            SocialNetworkID = NewField("SocialNetworkID", EW_FIELD_INTEGER, "Social Network ID", True)
            SocialNetworkName = NewField("SocialNetworkName", EW_FIELD_STRING, "Social Network Name")
            SocialNetworkIcon = NewField("SocialNetworkIcon", EW_FIELD_STRING, "Icon")
            UserID_Add = NewField("UserID_Add", EW_FIELD_INTEGER, "Added By")
            Date_Add = NewField("Date_Add", EW_FIELD_DATETIME, "Date Added")
            UserID_Edit = NewField("UserID_Edit", EW_FIELD_INTEGER, "Edited By")
            Date_Edit = NewField("Date_Edit", EW_FIELD_DATETIME, "Date Edited")
        End Sub
    End Class

End Class
