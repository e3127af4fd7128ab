Imports System.Data.SqlClient

Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (Application)
    Public Application As cApplication

    '
    ' Table class for Application (master of ApplicationDetails)
    '
    Public Class cApplication
        Inherits cTable

        Public ApplicationID, ApplicationName As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "Application", "Application")
            ApplicationID = NewField("ApplicationID", EW_FIELD_INTEGER, "Application ID", True)
            ApplicationName = NewField("ApplicationName", EW_FIELD_STRING, "Application Name")
        End Sub

        ' Load the values of the reader's current row (the master row of a list)
        Public Sub LoadListRowValues(ByVal dr As SqlDataReader)
            ApplicationID.DbValue = dr("ApplicationID")
            ApplicationName.DbValue = dr("ApplicationName")
        End Sub

        ' Render the master row: its values as they are
        Public Sub RenderListRow()
            Row_Rendering()
            ApplicationID.ViewValue = ApplicationID.CurrentValue
            ApplicationName.ViewValue = ApplicationName.CurrentValue
            Row_Rendered()
        End Sub
    End Class

End Class
