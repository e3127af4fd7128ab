'
' Master page of the admin pages: the menu beside the page content, without the menu when a
' page is exported (gsExport set).
'
Partial Public Class masterpage
    Inherits System.Web.UI.MasterPage

    Public ReadOnly Property gsExport() As String
        Get
            Return AspNetMaker9_Travel_System_Centralized.gsExport
        End Get
    End Property
End Class
