Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (FlightCompanyDictionary)
    Public FlightCompanyDictionary As cFlightCompanyDictionary

    '
    ' Table class for FlightCompanyDictionary
    '
    Public Class cFlightCompanyDictionary
        Inherits cTable

        ''' <summary>
        ''' DictionaryID is the only key. zName maps to the column "Name" through the NewField
        ''' string.
        ''' </summary>
        Public DictionaryID, FlightCompanyID, LanguageID, zName As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "FlightCompanyDictionary", "Flight Company Dictionary")
            DictionaryID = NewField("DictionaryID", EW_FIELD_INTEGER, "Dictionary ID", True)
            FlightCompanyID = NewField("FlightCompanyID", EW_FIELD_INTEGER, "Flight Company ID")
            LanguageID = NewField("LanguageID", EW_FIELD_INTEGER, "Language ID")
            ' Only LanguageID gets an integer error message. FlightCompanyID is also an integer
            ' field but keeps an empty FldErrMsg.
            LanguageID.FldErrMsg = "Incorrect integer value - Language ID"
            ' Name is a memo field here, unlike the string Name in CompanyDictionary, so SortUrl
            ' gives it no sort link.
            zName = NewField("Name", EW_FIELD_MEMO, "Name")
        End Sub
    End Class

End Class
