<%@ Page Language="VB" MasterPageFile="masterpage.master" CodePage="65001" CodeFile="CompanyFAQview.aspx.vb" Inherits="CompanyFAQview" %>
<%@ Import namespace="System.Web.UI.WebControls" %>
<%@ Import namespace="System.Web.UI" %>
<%@ Import namespace="AspNetMaker9_Travel_System_Centralized" %>
<asp:Content ID="Content" ContentPlaceHolderID="Content" runat="server">
<% If ew_Empty(CompanyFAQ.Export) Then %>
<script language="JavaScript" type="text/javascript">
<!--
var CompanyFAQ_view = new ew_Form("CompanyFAQ_view");
CompanyFAQ_view.ValidateRequired = true; // uses JavaScript validation

//-->
</script>
<% End If %>
<p class="aspnetmaker ewTitle"><%= Language.Phrase("View") %>&nbsp;<%= Language.Phrase("TblTypeTABLE")%><%= CompanyFAQ.TableCaption %>
&nbsp;&nbsp;<% CompanyFAQ_view.ExportOptions.Render("body") %>
</p>
<% If ew_Empty(CompanyFAQ.Export) Then %>
<p class="aspnetmaker">
<a href="<%= CompanyFAQ_view.ListUrl %>"><%= Language.Phrase("BackToList")%></a>&nbsp;
<% If Security.CanAdd Then %>
<a href="<%= CompanyFAQ_view.AddUrl %>"><%= Language.Phrase("ViewPageAddLink")%></a>&nbsp;
<% End If %>
<% If Security.CanEdit Then %>
<a href="<%= CompanyFAQ_view.EditUrl %>"><%= Language.Phrase("ViewPageEditLink")%></a>&nbsp;
<% End If %>
<% If Security.CanDelete Then %>
<a href="<%= CompanyFAQ_view.DeleteUrl %>"><%= Language.Phrase("ViewPageDeleteLink")%></a>&nbsp;
<% End If %>
<% If Security.AllowList("CompanyFAQDictionary") Then %>
<a href="CompanyFAQDictionarylist.aspx?showmaster=CompanyFAQ&FAQID=<%= ew_UrlEncode(Convert.ToString(CompanyFAQ.FAQID.CurrentValue)) %>"><%= Language.Phrase("ViewPageDetailLink") %><%= Language.TablePhrase("CompanyFAQDictionary", "TblCaption") %>
</a>
&nbsp;
<% End If %>
<% End If %>
</p>
<% CompanyFAQ_view.ShowPageHeader() %>
<% CompanyFAQ_view.ShowMessage() %>
<p />
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<div class="ewGridMiddlePanel">
<table cellspacing="0" class="ewTable">
<% If CompanyFAQ.FAQName_Unused.Visible Then ' FAQName_Unused %>
	<tr id="r_FAQName_Unused"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.FAQName_Unused.FldCaption %></td>
		<td<%= CompanyFAQ.FAQName_Unused.CellAttributes %>>
<div<%= CompanyFAQ.FAQName_Unused.ViewAttributes %>><%= CompanyFAQ.FAQName_Unused.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If CompanyFAQ.Sort.Visible Then ' Sort %>
	<tr id="r_Sort"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.Sort.FldCaption %></td>
		<td<%= CompanyFAQ.Sort.CellAttributes %>>
<div<%= CompanyFAQ.Sort.ViewAttributes %>><%= CompanyFAQ.Sort.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If CompanyFAQ.Show.Visible Then ' Show %>
	<tr id="r_Show"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.Show.FldCaption %></td>
		<td<%= CompanyFAQ.Show.CellAttributes %>>
<% If Convert.ToString(CompanyFAQ.Show.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= CompanyFAQ.Show.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= CompanyFAQ.Show.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
	</tr>
<% End If %>
<% If CompanyFAQ.ApplicationIDs.Visible Then ' ApplicationIDs %>
	<tr id="r_ApplicationIDs"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.ApplicationIDs.FldCaption %></td>
		<td<%= CompanyFAQ.ApplicationIDs.CellAttributes %>>
<div<%= CompanyFAQ.ApplicationIDs.ViewAttributes %>><%= CompanyFAQ.ApplicationIDs.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If CompanyFAQ.UserID_Add.Visible Then ' UserID_Add %>
	<tr id="r_UserID_Add"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.UserID_Add.FldCaption %></td>
		<td<%= CompanyFAQ.UserID_Add.CellAttributes %>>
<div<%= CompanyFAQ.UserID_Add.ViewAttributes %>><%= CompanyFAQ.UserID_Add.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If CompanyFAQ.Date_Add.Visible Then ' Date_Add %>
	<tr id="r_Date_Add"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.Date_Add.FldCaption %></td>
		<td<%= CompanyFAQ.Date_Add.CellAttributes %>>
<div<%= CompanyFAQ.Date_Add.ViewAttributes %>><%= CompanyFAQ.Date_Add.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If CompanyFAQ.UserID_Edit.Visible Then ' UserID_Edit %>
	<tr id="r_UserID_Edit"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.UserID_Edit.FldCaption %></td>
		<td<%= CompanyFAQ.UserID_Edit.CellAttributes %>>
<div<%= CompanyFAQ.UserID_Edit.ViewAttributes %>><%= CompanyFAQ.UserID_Edit.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If CompanyFAQ.Date_Edit.Visible Then ' Date_Edit %>
	<tr id="r_Date_Edit"<%= CompanyFAQ.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQ.Date_Edit.FldCaption %></td>
		<td<%= CompanyFAQ.Date_Edit.CellAttributes %>>
<div<%= CompanyFAQ.Date_Edit.ViewAttributes %>><%= CompanyFAQ.Date_Edit.ViewValue %></div>
</td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<p />
<% CompanyFAQ_view.ShowPageFooter() %>
<% If ew_Empty(CompanyFAQ.Export) Then %>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
<% End If %>
</asp:Content>
