<%@ Page Language="vb" CodePage="65001" CodeFile="CompanyVideosTypeedit.aspx.vb"
    Inherits="CompanyVideosTypeedit" MasterPageFile="masterpage.master"%>
<asp:Content ID="Content" ContentPlaceHolderID="Content" Runat="Server">
<script language="JavaScript" type="text/javascript">
<!--
var CompanyVideosType_edit = new ew_FormObj("edit:CompanyVideosType");

// Validate form
CompanyVideosType_edit.ValidateForm = function() {
	if (!this.ValidateRequired)
		return true; // ignore validation
	var elm, felm, uelm;
	var rowcnt = (this.RowIndex == '$rowindex$') ? 1 : this.RowIndex*1;
	var gridinsert = fobj.a_list && fobj.a_list.value == "gridinsert";
	for (var i = 0; i <= rowcnt; i++) {
		var infix = (this.RowIndex == '$rowindex$') ? "" : i;
	if (infix == "") ew_SetElementsFromChkBoxGrp(fobj);
		elm = fobj.elements["x" + infix + "_TypeName"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyVideosType.TypeName.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_Sort"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyVideosType.Sort.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_Sort"];
		if (elm && elm.type != "hidden" && !ew_CheckInteger(elm.value)) // skip hidden field
			return ew_OnError(this, elm, "<%= ew_JsEncode2(CompanyVideosType.Sort.FldErrMsg) %>");

		// Set the Form Object
		if (gridinsert && infix !== "$k") {
			felm = this.GetElements("x" + infix + "_Form");
			if (felm && felm.value == this.id) {
			}
			else {
				continue;
			}
		}
	}
	return true;
}

// Form_CustomValidate event
CompanyVideosType_edit.Form_CustomValidate =
 function(fobj) { // DO NOT CHANGE THIS LINE!

 	// Your custom validation code here, return false if invalid.
 	return true;
 }

CompanyVideosType_edit.ValidateRequired = true; // uses JavaScript validation
//-->
</script>
<p class="ewTitle ewTableTitle"><%= Language.Phrase("Edit")%>&nbsp;<%= Language.Phrase("TblTypeTABLE")%><%=  CompanyVideosType.TableCaption%></p>
<p class="aspnetmaker"><a href="<%= CompanyVideosType.ReturnUrl %>"><%= Language.Phrase("GoBack")%></a></p>
<% CompanyVideosType_edit.ShowPageHeader()%>
<% CompanyVideosType_edit.ShowMessage()%>
<form name="CompanyVideosType_edit" id="CompanyVideosType_edit" action="CompanyVideosTypeedit.aspx" method="post"  onsubmit="return CompanyVideosType_edit.ValidateForm();">
<input type="hidden" name="a_edit" id="a_edit" value="U">
<div>
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<div class="ewGridMiddlePanel">
<table id="tbl_CompanyVideosTypeedit" cellpadding="0" cellspacing="0" class="ewTable">
<% If CompanyVideosType.TypeName.Visible Then ' TypeName %>
	<tr id="r_TypeName"<%= CompanyVideosType.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideosType.TypeName.FldCaption%><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyVideosType.TypeName.CellAttributes%>><span id="el_TypeName">
<input type="text" name="x_TypeName" id="x_TypeName" size="80" maxlength="500" value="<%= CompanyVideosType.TypeName.EditValue %>"<%= CompanyVideosType.TypeName.EditAttributes %> />
</span><%= CompanyVideosType.TypeName.CustomMsg %></td>
	</tr>
<% End If %>
<% If CompanyVideosType.Sort.Visible Then ' Sort %>
	<tr id="r_Sort"<%= CompanyVideosType.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideosType.Sort.FldCaption%><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyVideosType.Sort.CellAttributes%>><span id="el_Sort">
<input type="text" name="x_Sort" id="x_Sort" size="30" value="<%= CompanyVideosType.Sort.EditValue %>"<%= CompanyVideosType.Sort.EditAttributes %> />
</span><%= CompanyVideosType.Sort.CustomMsg %></td>
	</tr>
<% End If %>
<% If CompanyVideosType.Show.Visible Then ' Show %>
	<tr id="r_Show"<%= CompanyVideosType.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideosType.Show.FldCaption%></td>
		<td<%= CompanyVideosType.Show.CellAttributes%>><span id="el_Show">
<% If ew_SameStr(CompanyVideosType.Show.CurrentValue, "1") Then selwrk = " checked=""checked""" Else selwrk = "" %>
<input type="checkbox" name="x_Show" id="x_Show" value="1"<%= selwrk %><%= CompanyVideosType.Show.EditAttributes %> />
</span><%= CompanyVideosType.Show.CustomMsg %></td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<input type="hidden" name="x_TypeID" id="x_TypeID" value="<%= ew_HtmlEncode(CompanyVideosType.TypeID.CurrentValue) %>" />
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("EditBtn")) %>" />
</form>
<% CompanyVideosType_edit.ShowPageFooter()%>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
</asp:Content>
