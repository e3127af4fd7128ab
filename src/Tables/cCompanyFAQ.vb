Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (CompanyFAQ)
    Public CompanyFAQ As cCompanyFAQ

    '
    ' Table class for CompanyFAQ
    '
    Public Class cCompanyFAQ
        Inherits cTable

        ''' <summary>
        ''' Every field here is registered through NewField, so each one appears in Fields in this
        ''' order, whether or not a page uses it.
        ''' </summary>
        Public FAQID, FAQName_Unused, Sort, Show, ApplicationIDs, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        ''' <summary>
        ''' FAQID is the only key. ApplicationIDs is a string field, so any value it holds is saved
        ''' as text by ToDbValue and not as an integer. The Added/Edited pairs are plain integer and
        ''' datetime fields with no error messages.
        ''' </summary>
        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "CompanyFAQ", "Company FAQ")
            FAQID = NewField("FAQID", EW_FIELD_INTEGER, "FAQ ID", True)
            FAQName_Unused = NewField("FAQName_Unused", EW_FIELD_STRING, "FAQ Name")
            Sort = NewField("Sort", EW_FIELD_INTEGER, "Sort")
            Show = NewField("Show", EW_FIELD_BOOLEAN, "Show")
            ApplicationIDs = NewField("ApplicationIDs", EW_FIELD_STRING, "Applications")
            UserID_Add = NewField("UserID_Add", EW_FIELD_INTEGER, "Added By")
            Date_Add = NewField("Date_Add", EW_FIELD_DATETIME, "Date Added")
            UserID_Edit = NewField("UserID_Edit", EW_FIELD_INTEGER, "Edited By")
            Date_Edit = NewField("Date_Edit", EW_FIELD_DATETIME, "Date Edited")
        End Sub
    End Class

End Class
