Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (CompanyFAQDictionary)
    Public CompanyFAQDictionary As cCompanyFAQDictionary

    '
    ' Table class for CompanyFAQDictionary
    '
    Public Class cCompanyFAQDictionary
        Inherits cTable

        ''' <summary>
        ''' Question and Answer are memo fields, so SortUrl gives them no sort link and ToDbValue
        ''' saves them as strings.
        ''' </summary>
        Public DictionaryID, FAQID, LanguageID, Question, Answer As cField

        ''' <summary>
        ''' DictionaryID is the only key. FAQID and LanguageID are integer fields, so ToDbValue
        ''' converts them with Convert.ToInt32, and text that is not numeric throws.
        ''' </summary>
        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "CompanyFAQDictionary", "FAQ Dictionary")
            DictionaryID = NewField("DictionaryID", EW_FIELD_INTEGER, "Dictionary ID", True)
            FAQID = NewField("FAQID", EW_FIELD_INTEGER, "FAQ")
            LanguageID = NewField("LanguageID", EW_FIELD_INTEGER, "Language")
            Question = NewField("Question", EW_FIELD_MEMO, "Question")
            Answer = NewField("Answer", EW_FIELD_MEMO, "Answer")
        End Sub
    End Class

End Class
