// Client script of the admin pages: form objects and their checks, the phrases they show,
// column sorting and row highlighting of the lists, and the HTML editors (CKEditor) of memo fields.

// The form being posted; the pages' Validate functions read it
var fobj = null;

// Size of an editor per column and per row of its textarea, in pixels
var _width_multiplier = 16;
var _height_multiplier = 40;

// Phrases the scripts show (as in App_Data/english.xml; ids are lower-case there too)
var ewLanguage = {
	Phrases: {
		enterrequiredfield: "Please enter required field",
		exporttoemail: "Email"
	},
	Phrase: function(id) {
		var s = this.Phrases[String(id).toLowerCase()];
		return (s === undefined) ? id : s;
	}
};

// Page object
function ew_Page(name) {
	this.Name = name;
}

// Form object: the page sets Validate (or ValidateForm) and ValidateRequired
function ew_Form(id) {
	this.ID = id;
	this.ValidateRequired = true;
}
ew_Form.prototype.Form_CustomValidate = function(fobj) {
	return true;
};
ew_Form.prototype.GetElements = function(name) {
	return fobj.elements[name];
};

// Form object of the edit pages ("edit:Table"): one row, no grid
function ew_FormObj(id) {
	ew_Form.call(this, id);
	this.id = id;
	this.RowIndex = "$rowindex$";
}
ew_FormObj.prototype = ew_Form.prototype;

// Before a form posts (capturing listener, so it runs before the form's own onsubmit): copy the
// editors' text into their textareas and set fobj. The form object has the form's name, and the
// form's onsubmit finds the form element first under that name, so the element hands the checks
// on to the form object.
document.addEventListener("submit", function(e) {
	fobj = e.target;
	for (var i = 0; i < ew_DHTMLEditors.length; i++)
		ew_DHTMLEditors[i].Update();
	var frm = window[fobj.name];
	if (frm instanceof ew_Form) {
		fobj.Validate = function() { return frm.Validate(fobj); };
		fobj.ValidateForm = function() { return frm.ValidateForm(fobj); };
	}
}, true);

function ew_GetForm(id) {
	return document.getElementById(id);
}

// Whether a field (or a group of radio buttons/check boxes) has a value
function ew_HasValue(elm) {
	if (!elm.tagName && elm.length) { // group
		for (var i = 0; i < elm.length; i++)
			if (ew_HasValue(elm[i]))
				return true;
		return false;
	}
	if (elm.type == "checkbox" || elm.type == "radio")
		return elm.checked;
	return String(elm.value).replace(/^\s+|\s+$/g, "") != "";
}

// Show the message of a failed check and stop the post
function ew_OnError(frm, elm, msg) {
	alert(msg);
	if (!elm.tagName && elm.length)
		elm = elm[0];
	if (elm.focus && elm.type != "hidden" && elm.style.display != "none")
		elm.focus();
	return false;
}

// The checks of the server (ew_CheckInteger, ew_CheckEmail): an empty value passes
function ew_CheckInteger(value) {
	value = String(value).replace(/^\s+|\s+$/g, "");
	return value == "" || /^[+-]?\d+$/.test(value);
}

function ew_CheckEmail(value) {
	value = String(value).replace(/^\s+|\s+$/g, "");
	return value == "" || /^[\w.%+-]+@[\w.-]+\.[A-Za-z]{2,}$/.test(value);
}

// Check box groups post their own values; the pages here have nothing to join
function ew_SetElementsFromChkBoxGrp(fobj) {
}

// Column header of a list: go to its sort URL (left button only)
function ew_Sort(e, url, type) {
	if (e && e.button)
		return;
	window.location.href = url;
}

// List rows: highlight under the mouse, select on click (classes named by the table)
function ew_RowClass(row, name) {
	var tbl = row.parentNode;
	while (tbl && tbl.tagName != "TABLE")
		tbl = tbl.parentNode;
	return (tbl) ? tbl.getAttribute(name) : null;
}

function ew_MouseOver(e, row) {
	var cls = ew_RowClass(row, "data-rowhighlightclass");
	if (cls)
		row.classList.add(cls);
}

function ew_MouseOut(e, row) {
	var cls = ew_RowClass(row, "data-rowhighlightclass");
	if (cls)
		row.classList.remove(cls);
}

function ew_Click(e, row) {
	var cls = ew_RowClass(row, "data-rowselectclass");
	if (cls)
		row.classList.toggle(cls);
}

// Export to email: the site sends no mail, so the user's mail program gets a link to the page
function ew_EmailDialogShow(opts) {
	window.location.href = "mailto:?subject=" + encodeURIComponent(opts.hdr) + "&body=" + encodeURIComponent(window.location.href);
}

// HTML editors of memo fields: the page pushes one per field, created when the page has loaded
var ew_DHTMLEditors = [];

function ew_DHTMLEditor(name, create) {
	this.name = name;
	this.create = create;
	this.active = false;
}

// Copy the editor's text into its textarea (the page turns autoUpdateElement off)
ew_DHTMLEditor.prototype.Update = function() {
	var ed = (this.active && window.CKEDITOR) ? CKEDITOR.instances[this.name] : null;
	if (ed)
		ed.updateElement();
};

document.addEventListener("DOMContentLoaded", function() {
	if (window.CKEDITOR)
		CKEDITOR.config.versionCheck = false; // no call to the editor's maker from the pages
	for (var i = 0; i < ew_DHTMLEditors.length; i++)
		ew_DHTMLEditors[i].create();
});

// Read-only memo field: the textarea at the editor's size, not editable
function ew_ReadOnlyTextArea(name, width, height) {
	var elm = document.getElementById(name);
	elm.readOnly = true;
	elm.style.width = width + "px";
	elm.style.height = height + "px";
}
