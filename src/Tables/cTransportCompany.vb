Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (TransportCompany)
    Public TransportCompany As cTransportCompany

    '
    ' Table class for TransportCompany
    '
    Public Class cTransportCompany
        Inherits cTable

        ''' <summary>
        ''' TransportCompanyID is the only key. Sort, Show and the Added/Edited pairs follow the
        ''' same pattern as the other lookup tables.
        ''' </summary>
        Public TransportCompanyID, TransportCompanyName, Sort, Show, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "TransportCompany", "Transport Company")
            TransportCompanyID = NewField("TransportCompanyID", EW_FIELD_INTEGER, "Transport Company ID", True)
            ' Hiding the key changes only Visible. KeyFields goes by FldIsPrimaryKey, so
            ' KeyFilter, KeyUrl and KeyWhere still use this field.
            TransportCompanyID.Visible = False
            TransportCompanyName = NewField("TransportCompanyName", EW_FIELD_STRING, "Transport Company Name")
            Sort = NewField("Sort", EW_FIELD_INTEGER, "Sort")
            ' Sort, UserID_Add and UserID_Edit get integer error messages. TransportCompanyID, the
            ' key, does not.
            Sort.FldErrMsg = "Incorrect integer value - Sort"
            Show = NewField("Show", EW_FIELD_BOOLEAN, "Show")
            UserID_Add = NewField("UserID_Add", EW_FIELD_INTEGER, "Added By")
            UserID_Add.FldErrMsg = "Incorrect integer value - Added By"
            Date_Add = NewField("Date_Add", EW_FIELD_DATETIME, "Date Added")
            UserID_Edit = NewField("UserID_Edit", EW_FIELD_INTEGER, "Edited By")
            ' The messages name the field by its caption, for example "Edited By", and not by the
            ' column name.
            UserID_Edit.FldErrMsg = "Incorrect integer value - Edited By"
            Date_Edit = NewField("Date_Edit", EW_FIELD_DATETIME, "Date Edited")
        End Sub
    End Class

End Class
