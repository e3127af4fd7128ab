Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (Main_Slider)
    Public Main_Slider As cMain_Slider

    '
    ' Table class for Main_Slider
    '
    Public Class cMain_Slider
        Inherits cTable

        ''' <summary>
        ''' Each language has its own title, link, caption, sort and show column, so order and
        ''' visibility are kept per language. Photo and EndDate are shared by both languages.
        ''' </summary>
        Public SliderID, TitleAR, TitleEN, LinkAR, LinkEN, Photo, CaptionAR, CaptionEN, EndDate, SortAR, SortEN, ShowEN, ShowAR, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "Main_Slider", "Main Slider")
            ' SliderID is the only key, so every URL and key clause for a slide uses it alone.
            SliderID = NewField("SliderID", EW_FIELD_INTEGER, "Slider ID", True)
            TitleAR = NewField("TitleAR", EW_FIELD_STRING, "Title (Arabic)")
            TitleEN = NewField("TitleEN", EW_FIELD_STRING, "Title (English)")
            LinkAR = NewField("LinkAR", EW_FIELD_STRING, "Link (Arabic)")
            LinkEN = NewField("LinkEN", EW_FIELD_STRING, "Link (English)")
            Photo = NewField("Photo", EW_FIELD_STRING, "Photo")
            CaptionAR = NewField("CaptionAR", EW_FIELD_MEMO, "Caption (Arabic)")
            CaptionEN = NewField("CaptionEN", EW_FIELD_MEMO, "Caption (English)")
            ' EndDate is a datetime field. ToDbValue passes its value through ew_UnformatDateTime
            ' with format 5 and parses the result with the invariant culture.
            EndDate = NewField("EndDate", EW_FIELD_DATETIME, "End Date")
            SortAR = NewField("SortAR", EW_FIELD_INTEGER, "Sort (Arabic)")
            SortEN = NewField("SortEN", EW_FIELD_INTEGER, "Sort (English)")
            ' ShowEN is added before ShowAR, unlike the AR-then-EN order of the other pairs.
            ' Fields keeps this order, and KeyFields and ResetAttrs walk it.
            ShowEN = NewField("ShowEN", EW_FIELD_BOOLEAN, "Show (English)")
            ShowAR = NewField("ShowAR", EW_FIELD_BOOLEAN, "Show (Arabic)")
            UserID_Add = NewField("UserID_Add", EW_FIELD_INTEGER, "Added By")
            Date_Add = NewField("Date_Add", EW_FIELD_DATETIME, "Date Added")
            UserID_Edit = NewField("UserID_Edit", EW_FIELD_INTEGER, "Edited By")
            Date_Edit = NewField("Date_Edit", EW_FIELD_DATETIME, "Date Edited")
        End Sub
    End Class

End Class
