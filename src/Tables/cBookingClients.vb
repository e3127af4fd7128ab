Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object (BookingClients)
    Public BookingClients As cBookingClients

    '
    ' Table class for BookingClients
    '
    Public Class cBookingClients
        Inherits cTable

        ''' <summary>
        ''' BookingClientID is the key. ClientMail is a plain string field that carries a message
        ''' for failed email input.
        ''' </summary>
        Public BookingClientID, ClientMail As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New(APage, "BookingClients", "Booking Clients")
            BookingClientID = NewField("BookingClientID", EW_FIELD_INTEGER, "Booking Client ID", True)
            ClientMail = NewField("ClientMail", EW_FIELD_STRING, "Client Mail")
            ' Only the message text is set here, and no check is made in this class.
            ClientMail.FldErrMsg = "Incorrect email - Client Mail"
        End Sub
    End Class

End Class
