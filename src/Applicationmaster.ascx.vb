'
' Master record of the ApplicationDetails list: the Application row that the list page loaded
' and rendered (Application.RenderListRow).
'
Partial Public Class Applicationmaster
    Inherits System.Web.UI.UserControl

    ' Table object (Application) of the page that holds the control
    Public Shadows ReadOnly Property Application() As AspNetMaker9_Travel_System_Centralized.cApplication
        Get
            Return CType(Page, AspNetMaker9_Travel_System_Centralized).Application
        End Get
    End Property
End Class
