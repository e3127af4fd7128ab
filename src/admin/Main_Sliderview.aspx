<%@ Page Language="vb" MasterPageFile="masterpage.master" CodeFile="Main_Sliderview.aspx.vb" Inherits="Main_Sliderview" %>
<asp:Content ContentPlaceHolderID="Content" runat="server">
<% If ew_Empty(Main_Slider.Export) Then %>
<script language="JavaScript" type="text/javascript">
<!--

// Page object
var Main_Slider_view = new ew_Form("Main_Slider_view");
Main_Slider_view.ValidateRequired = true; // uses JavaScript validation

//-->
</script>
<% End If %>
<p class="aspnetmaker ewTitle"><%= Language.Phrase("View") & "&nbsp;" & Language.Phrase("TblTypeTABLE") & Main_Slider.TableCaption %>
&nbsp;&nbsp;<% Main_Slider_view.ExportOptions.Render("body") %>
</p>
<% If ew_Empty(Main_Slider.Export) Then %>
<p class="aspnetmaker">
<a href="<%= Main_Slider_view.ListUrl %>"><%= Language.Phrase("BackToList") %></a>&nbsp;
<% If Security.CanAdd Then %>
<a href="<%= Main_Slider_view.AddUrl %>"><%= Language.Phrase("ViewPageAddLink") %></a>&nbsp;
<% End If %>
<% If Security.CanEdit Then %>
<a href="<%= Main_Slider_view.EditUrl %>"><%= Language.Phrase("ViewPageEditLink") %></a>&nbsp;
<% End If %>
<% If Security.CanDelete Then %>
<a href="<%= Main_Slider_view.DeleteUrl %>"><%= Language.Phrase("ViewPageDeleteLink") %></a>&nbsp;
<% End If %>
<% End If %>
</p>
<% Main_Slider_view.ShowPageHeader() %>
<% Main_Slider_view.ShowMessage %>
<p />
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<div class="ewGridMiddlePanel">
<table cellspacing="0" class="ewTable">
<% ' Table header %>
<% If Main_Slider.TitleAR.Visible Then ' TitleAR %>
	<tr id="r_TitleAR"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.TitleAR.FldCaption %></td>
		<td<%= Main_Slider.TitleAR.CellAttributes %>>
<div<%= Main_Slider.TitleAR.ViewAttributes %>>
<% If ew_NotEmpty(Main_Slider.TitleAR.LinkAttributes) Then %>
<a<%= Main_Slider.TitleAR.LinkAttributes %>><%= Main_Slider.TitleAR.ViewValue %></a>
<% Else %>
<%= Main_Slider.TitleAR.ViewValue %>
<% End If %>
</div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.TitleEN.Visible Then ' TitleEN %>
	<tr id="r_TitleEN"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.TitleEN.FldCaption %></td>
		<td<%= Main_Slider.TitleEN.CellAttributes %>>
<div<%= Main_Slider.TitleEN.ViewAttributes %>>
<% If ew_NotEmpty(Main_Slider.TitleEN.LinkAttributes) Then %>
<a<%= Main_Slider.TitleEN.LinkAttributes %>><%= Main_Slider.TitleEN.ViewValue %></a>
<% Else %>
<%= Main_Slider.TitleEN.ViewValue %>
<% End If %>
</div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.LinkAR.Visible Then ' LinkAR %>
	<tr id="r_LinkAR"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.LinkAR.FldCaption %></td>
		<td<%= Main_Slider.LinkAR.CellAttributes %>>
<div<%= Main_Slider.LinkAR.ViewAttributes %>><%= Main_Slider.LinkAR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.LinkEN.Visible Then ' LinkEN %>
	<tr id="r_LinkEN"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.LinkEN.FldCaption %></td>
		<td<%= Main_Slider.LinkEN.CellAttributes %>>
<div<%= Main_Slider.LinkEN.ViewAttributes %>><%= Main_Slider.LinkEN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.Photo.Visible Then ' Photo %>
	<tr id="r_Photo"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.Photo.FldCaption %></td>
		<td<%= Main_Slider.Photo.CellAttributes %>>
<% If ew_NotEmpty(Main_Slider.Photo.LinkAttributes) Then %>
<% If Not IsDbNull(Main_Slider.Photo.Upload.DbValue) Then%>
<a<%= Main_Slider.Photo.LinkAttributes %>><%= Main_Slider.Photo.ViewValue %></a>
<% End If %>
<% Else %>
<% If Not IsDbNull(Main_Slider.Photo.Upload.DbValue) Then%>
<%= Main_Slider.Photo.ViewValue %>
<% End If %>
<% End If %>
</td>
	</tr>
<% End If %>
<% If Main_Slider.CaptionAR.Visible Then ' CaptionAR %>
	<tr id="r_CaptionAR"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.CaptionAR.FldCaption %></td>
		<td<%= Main_Slider.CaptionAR.CellAttributes %>>
<div<%= Main_Slider.CaptionAR.ViewAttributes %>><%= Main_Slider.CaptionAR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.CaptionEN.Visible Then ' CaptionEN %>
	<tr id="r_CaptionEN"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.CaptionEN.FldCaption %></td>
		<td<%= Main_Slider.CaptionEN.CellAttributes %>>
<div<%= Main_Slider.CaptionEN.ViewAttributes %>><%= Main_Slider.CaptionEN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.EndDate.Visible Then ' EndDate %>
	<tr id="r_EndDate"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.EndDate.FldCaption %></td>
		<td<%= Main_Slider.EndDate.CellAttributes %>>
<div<%= Main_Slider.EndDate.ViewAttributes %>><%= Main_Slider.EndDate.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.SortAR.Visible Then ' SortAR %>
	<tr id="r_SortAR"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.SortAR.FldCaption %></td>
		<td<%= Main_Slider.SortAR.CellAttributes %>>
<div<%= Main_Slider.SortAR.ViewAttributes %>><%= Main_Slider.SortAR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.SortEN.Visible Then ' SortEN %>
	<tr id="r_SortEN"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.SortEN.FldCaption %></td>
		<td<%= Main_Slider.SortEN.CellAttributes %>>
<div<%= Main_Slider.SortEN.ViewAttributes %>><%= Main_Slider.SortEN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.ShowEN.Visible Then ' ShowEN %>
	<tr id="r_ShowEN"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.ShowEN.FldCaption %></td>
		<td<%= Main_Slider.ShowEN.CellAttributes %>>
<% If Convert.ToString(Main_Slider.ShowEN.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= Main_Slider.ShowEN.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= Main_Slider.ShowEN.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %>
</td>
	</tr>
<% End If %>
<% If Main_Slider.ShowAR.Visible Then ' ShowAR %>
	<tr id="r_ShowAR"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.ShowAR.FldCaption %></td>
		<td<%= Main_Slider.ShowAR.CellAttributes %>>
<% If Convert.ToString(Main_Slider.ShowAR.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= Main_Slider.ShowAR.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= Main_Slider.ShowAR.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %>
</td>
	</tr>
<% End If %>
<% If Main_Slider.UserID_Add.Visible Then ' UserID_Add %>
	<tr id="r_UserID_Add"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.UserID_Add.FldCaption %></td>
		<td<%= Main_Slider.UserID_Add.CellAttributes %>>
<div<%= Main_Slider.UserID_Add.ViewAttributes %>><%= Main_Slider.UserID_Add.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.Date_Add.Visible Then ' Date_Add %>
	<tr id="r_Date_Add"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.Date_Add.FldCaption %></td>
		<td<%= Main_Slider.Date_Add.CellAttributes %>>
<div<%= Main_Slider.Date_Add.ViewAttributes %>><%= Main_Slider.Date_Add.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.UserID_Edit.Visible Then ' UserID_Edit %>
	<tr id="r_UserID_Edit"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.UserID_Edit.FldCaption %></td>
		<td<%= Main_Slider.UserID_Edit.CellAttributes %>>
<div<%= Main_Slider.UserID_Edit.ViewAttributes %>><%= Main_Slider.UserID_Edit.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If Main_Slider.Date_Edit.Visible Then ' Date_Edit %>
	<tr id="r_Date_Edit"<%= Main_Slider.RowAttributes %>>
		<td class="ewTableHeader"><%= Main_Slider.Date_Edit.FldCaption %></td>
		<td<%= Main_Slider.Date_Edit.CellAttributes %>>
<div<%= Main_Slider.Date_Edit.ViewAttributes %>><%= Main_Slider.Date_Edit.ViewValue %></div>
</td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<p />
<% Main_Slider_view.ShowPageFooter() %>
<% If ew_Empty(Main_Slider.Export) Then %>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
<% End If %>
</asp:Content>
