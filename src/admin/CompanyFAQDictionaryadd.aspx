<%@ page language="VB" masterpagefile="masterpage.master" debug="true" trace="false" codefile="CompanyFAQDictionaryadd.aspx.vb" Inherits="CompanyFAQDictionaryadd" %>
<asp:Content ContentPlaceHolderID="Content" runat="server">
<script type="text/javascript">
<!--
var CompanyFAQDictionary_add = new ew_Form("CompanyFAQDictionary_add");

// Validate form
CompanyFAQDictionary_add.Validate = function() {
	if (!this.ValidateRequired)
		return true; // ignore validation
	var infix = "";
	var elm, aelm, felm, focused = null;
	var rowcnt = (this.RowCnt) ? this.RowCnt : 1;
	for (var j = 1; j <= rowcnt; j++) {
		if (rowcnt > 1)
			infix = "_" + j;
		elm = fobj.elements["x" + infix + "_LanguageID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyFAQDictionary.LanguageID.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_Question"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyFAQDictionary.Question.FldCaption) %>");
	}
	return true;
}
CompanyFAQDictionary_add.ValidateRequired = true; // uses JavaScript validation
//-->
</script>
<p class="aspnetmaker"><%= Language.Phrase("Add") %>&nbsp;<%= Language.Phrase("TblTypeTABLE")%><%= CompanyFAQDictionary.TableCaption %></p>
<p class="aspnetmaker"><a href="<%= ew_HtmlEncode(CompanyFAQDictionary.ReturnUrl) %>"><%= Language.Phrase("GoBack")%></a></p>
<%
CompanyFAQDictionary_add.ShowPageHeader()
CompanyFAQDictionary_add.ShowMessage()
%>
<form name="CompanyFAQDictionary_add" id="CompanyFAQDictionary_add" action="CompanyFAQDictionaryadd.aspx" method="post" enctype="multipart/form-data" onsubmit="return CompanyFAQDictionary_add.Validate();">
<input type="hidden" name="a_add" id="a_add" value="A">
<table cellspacing="0" class="ewGrid"><tr><td>
<table id="tbl_CompanyFAQDictionaryadd" cellspacing="0" class="ewTable ewTableSeparate">
<% If ew_NotEmpty(CompanyFAQDictionary.FAQID.SessionValue) Then%>
<input type="hidden" id="x_FAQID" name="x_FAQID" value="<%= ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue)%>">
<% Else %>
<input type="text" name="x_FAQID" id="x_FAQID" size="30" value="<%= CompanyFAQDictionary.FAQID.EditValue %>"<%= CompanyFAQDictionary.FAQID.EditAttributes %> />
<% End If %>
<% If CompanyFAQDictionary.LanguageID.Visible Then ' LanguageID %>
	<tr id="r_LanguageID"<%= CompanyFAQDictionary.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQDictionary.LanguageID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyFAQDictionary.LanguageID.CellAttributes %>><span id="el_LanguageID">
<select id="x_LanguageID" name="x_LanguageID"<%= CompanyFAQDictionary.LanguageID.EditAttributes %>>
<% emptywrk = True
If ew_IsArrayList(CompanyFAQDictionary.LanguageID.EditValue) Then
	alwrk = CompanyFAQDictionary.LanguageID.EditValue
	For i As Integer = 0 To alwrk.Count - 1
		odwrk = alwrk(i)
		If ew_SameStr(odwrk(0), CompanyFAQDictionary.LanguageID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If%>
<option value="<%= ew_HtmlEncode(odwrk(0))%>"<%= selwrk%>>
<%= odwrk(1)%>
</option>
<% Next
End If
%>
</select>
</span><%= CompanyFAQDictionary.LanguageID.CustomMsg %></td>
	</tr>
<% End If %>
<% If CompanyFAQDictionary.Question.Visible Then ' Question %>
	<tr id="r_Question"<%= CompanyFAQDictionary.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQDictionary.Question.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyFAQDictionary.Question.CellAttributes %>><span id="el_Question">
<textarea name="x_Question" id="x_Question" cols="35" rows="4"<%= CompanyFAQDictionary.Question.EditAttributes %>><%= CompanyFAQDictionary.Question.EditValue %></textarea>
</span><%= CompanyFAQDictionary.Question.CustomMsg %></td>
	</tr>
<% End If %>
<% If CompanyFAQDictionary.Answer.Visible Then ' Answer %>
	<tr id="r_Answer"<%= CompanyFAQDictionary.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQDictionary.Answer.FldCaption %></td>
		<td<%= CompanyFAQDictionary.Answer.CellAttributes %>><span id="el_Answer">
<textarea name="x_Answer" id="x_Answer" cols="35" rows="4"<%= CompanyFAQDictionary.Answer.EditAttributes %>><%= CompanyFAQDictionary.Answer.EditValue %></textarea>
<script type="text/javascript">
<!--
<%
If CompanyFAQDictionary.Answer.ReadOnly Then
%>
new ew_ReadOnlyTextArea('x_Answer', 35*_width_multiplier, 4*_height_multiplier);
<%
Else
%>ew_DHTMLEditors.push(new ew_DHTMLEditor("x_Answer", function() {
	var oCKeditor = CKEDITOR.replace('x_Answer', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});
	this.active = true;
}));
<% End If %>
-->
</script>
</span><%= CompanyFAQDictionary.Answer.CustomMsg %></td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("AddBtn")) %>" />
</form>
<% CompanyFAQDictionary_add.ShowPageFooter()%>
</asp:Content>
