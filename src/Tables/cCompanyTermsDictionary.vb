Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (CompanyTermsDictionary)
    Public CompanyTermsDictionary As cCompanyTermsDictionary

    '
    ' Table class for CompanyTermsDictionary
    '
    Public Class cCompanyTermsDictionary
        Inherits cTable

        ''' <summary>
        ''' DictionaryID is the key. CompanyTermsID and LanguageID are integers, and Terms is the
        ''' translated text.
        ''' </summary>
        Public DictionaryID, CompanyTermsID, LanguageID, Terms As cField

        ''' <summary>
        ''' Terms is a memo field, so SortUrl returns "" for it and ToDbValue saves it as a string.
        ''' The caption "Company Terms Dictionary" is what TableCaption holds.
        ''' </summary>
        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "CompanyTermsDictionary", "Company Terms Dictionary")
            DictionaryID = NewField("DictionaryID", EW_FIELD_INTEGER, "Dictionary ID", True)
            CompanyTermsID = NewField("CompanyTermsID", EW_FIELD_INTEGER, "Company Terms ID")
            LanguageID = NewField("LanguageID", EW_FIELD_INTEGER, "Language") ' Shown as the name in Languages
            Terms = NewField("Terms", EW_FIELD_MEMO, "Terms")
        End Sub
    End Class

End Class
