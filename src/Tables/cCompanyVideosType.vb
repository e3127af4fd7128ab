Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (CompanyVideosType)
    Public CompanyVideosType As cCompanyVideosType

    '
    ' Table class for CompanyVideosType
    '
    Public Class cCompanyVideosType
        Inherits cTable

        ''' <summary>
        ''' TypeID is the only key, so KeyUrl, ViewUrl and EditUrl carry "TypeID=&lt;value&gt;".
        ''' </summary>
        Public TypeID, TypeName, Sort, Show As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "CompanyVideosType", "Company Videos Type")
            TypeID = NewField("TypeID", EW_FIELD_INTEGER, "Type ID", True)
            TypeName = NewField("TypeName", EW_FIELD_STRING, "Type Name")
            Sort = NewField("Sort", EW_FIELD_INTEGER, "Sort")
            ' Only Sort gets an error message for failed integer input. TypeID, TypeName and Show
            ' are left with the empty default in FldErrMsg.
            Sort.FldErrMsg = "Incorrect integer value - Sort"
            Show = NewField("Show", EW_FIELD_BOOLEAN, "Show")
        End Sub
    End Class

End Class
