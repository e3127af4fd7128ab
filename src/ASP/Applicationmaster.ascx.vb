Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class Applicationmaster
        Inherits Global.Applicationmaster

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/Applicationmaster.ascx"
        End Sub

        ''' <summary>
        ''' Writes a one-row grid from Application.Fields. The first loop writes the header captions
        ''' and the second writes the matching values. Both loops walk the same collection with the
        ''' same Visible test, so header and value cells line up column by column, and a hidden
        ''' field is left out of both rows.
        ''' </summary>
        Private Sub __Render(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & "<thead><tr class=""ewTableHeader"">")
            For Each fld As AspNetMaker9_Travel_System_Centralized.cField In Application.Fields.Values
                If fld.Visible Then __w.Write("<td>" & fld.FldCaption & "</td>")
            Next
            __w.Write("</tr></thead>" & vbCrLf & "<tbody><tr>")
            For Each fld As AspNetMaker9_Travel_System_Centralized.cField In Application.Fields.Values
                If fld.Visible Then __w.Write("<td" & fld.CellAttributes & "><div" & fld.ViewAttributes & ">" & fld.ListViewValue & "</div></td>")
            Next
            __w.Write("</tr></tbody>" & vbCrLf & "</table>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<br />" & vbCrLf)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' After the base setup, registering __Render as the render delegate makes that method
            ' produce the control's markup.
            Me.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render))
        End Sub
    End Class
End Namespace
