Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (CompanyDictionary)
    Public CompanyDictionary As cCompanyDictionary

    '
    ' Table class for CompanyDictionary
    '
    Public Class cCompanyDictionary
        Inherits cTable

        ''' <summary>
        ''' zName maps to the column "Name", because FldName, FldVar and FldExpression come from the
        ''' string passed to NewField and not from the member name.
        ''' </summary>
        Public DictionaryID, CompanyID, LanguageID, zName, Address As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "CompanyDictionary", "Company Dictionary")
            ' DictionaryID is the only key. CompanyID and LanguageID are ordinary integer fields,
            ' so ToDbValue converts them with Convert.ToInt32 when they are saved.
            DictionaryID = NewField("DictionaryID", EW_FIELD_INTEGER, "Dictionary ID", True)
            CompanyID = NewField("CompanyID", EW_FIELD_INTEGER, "Company")
            LanguageID = NewField("LanguageID", EW_FIELD_INTEGER, "Language")
            zName = NewField("Name", EW_FIELD_STRING, "Name")
            Address = NewField("Address", EW_FIELD_STRING, "Address")
        End Sub
    End Class

End Class
