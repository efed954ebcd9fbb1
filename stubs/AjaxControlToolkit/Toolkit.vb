' Stand-in for the outside AjaxControlToolkit assembly: ToolkitScriptManager, AutoCompleteExtender and
' ModalPopupExtender, written from what the pages set and call. The extenders find their target (and
' popup/cancel/ok controls) by ID through the naming containers and register a small plain-JavaScript
' startup script through the ScriptManager, so it also runs after an UpdatePanel's partial postback.
Imports System.Web.Script.Serialization

Namespace AjaxControlToolkit

    ''' <summary>The page's script manager; the stand-in needs nothing beyond ASP.NET's own.</summary>
    Public Class ToolkitScriptManager
        Inherits System.Web.UI.ScriptManager
    End Class

    ''' <summary>What both extenders share: Enabled, finding controls by ID, and registering their script.</summary>
    Public MustInherit Class ExtenderBase
        Inherits System.Web.UI.ExtenderControl

        Public Property Enabled As Boolean = True

        ''' <summary>The call (to the functions in LibraryScript) that wires this extender up in the browser.</summary>
        Protected MustOverride Function StartupScript(ByVal target As Control) As String

        ''' <summary>Finds a control by ID in this extender's naming container, then in the outer ones.</summary>
        Protected Function FindById(ByVal id As String) As Control
            If String.IsNullOrEmpty(id) Then Return Nothing
            Dim container As Control = NamingContainer
            Do While container IsNot Nothing
                Dim found As Control = container.FindControl(id)
                If found IsNot Nothing Then Return found
                container = container.NamingContainer
            Loop
            Return If(Page IsNot Nothing, Page.FindControl(id), Nothing)
        End Function

        Protected Shared Function Js(ByVal value As Object) As String
            Return New JavaScriptSerializer().Serialize(value)
        End Function

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            If Not Enabled Then Return
            Dim target As Control = FindById(TargetControlID)
            If target Is Nothing Then
                Throw New InvalidOperationException("The TargetControlID of '" & ID & "' is not valid. A control with ID '" & TargetControlID & "' could not be found.")
            End If
            ' The toolkit itself delivers its client behaviours as script files. In this stub the
            ' whole LibraryScript is instead registered once per page under a fixed key, plus one
            ' inline startup call per extender keyed by UniqueID.
            ScriptManager.RegisterClientScriptBlock(Me, GetType(ExtenderBase), "AjaxControlToolkit", LibraryScript, True)
            ScriptManager.RegisterStartupScript(Me, GetType(ExtenderBase), UniqueID, StartupScript(target), True)
        End Sub

        Protected Overrides Function GetScriptDescriptors(ByVal targetControl As Control) As IEnumerable(Of ScriptDescriptor)
            ' In this stub no descriptors are returned, unlike the toolkit's extenders, which
            ' describe their client behaviour and its properties this way.
            Return New ScriptDescriptor() {}
        End Function

        Protected Overrides Function GetScriptReferences() As IEnumerable(Of ScriptReference)
            ' In this stub no script files are referenced, unlike the toolkit, which loads its
            ' behaviour scripts through these references.
            Return New ScriptReference() {}
        End Function

        Private Const LibraryScript As String =
"window.ACTK = window.ACTK || (function () {
  function byId(id) { return id ? document.getElementById(id) : null; }
  function modal(o) {
    var p = byId(o.popup); if (!p) return;
    var bg = byId(o.popup + '_backgroundElement');
    if (!bg) {
      bg = document.createElement('div'); bg.id = o.popup + '_backgroundElement';
      if (o.bg) bg.className = o.bg; else bg.style.backgroundColor = 'rgba(0,0,0,0.4)';
      bg.style.position = 'fixed'; bg.style.left = '0'; bg.style.top = '0';
      bg.style.width = '100%'; bg.style.height = '100%'; bg.style.zIndex = '10000';
      document.body.appendChild(bg);
    }
    function show() {
      bg.style.display = 'block';
      p.style.display = 'block'; p.style.position = 'fixed'; p.style.zIndex = '10001';
      if (o.shadow) p.style.boxShadow = '5px 5px 8px rgba(0,0,0,0.5)';
      p.style.left = Math.max(0, (window.innerWidth - p.offsetWidth) / 2) + 'px';
      p.style.top = Math.max(0, (window.innerHeight - p.offsetHeight) / 2) + 'px';
    }
    function hide() { bg.style.display = 'none'; p.style.display = 'none'; }
    function hook(id, fn) {
      var el = byId(id);
      if (el) el.addEventListener('click', function (e) { e.preventDefault(); fn(); }, false);
    }
    hook(o.target, show); hook(o.cancel, hide); hook(o.ok, hide);
    if (o.show) show(); else hide();
  }
  function auto(o) {
    var t = byId(o.target); if (!t) return;
    t.setAttribute('autocomplete', 'off');
    var list = byId(o.target + '_completionList');
    if (!list) {
      list = document.createElement('ul'); list.id = o.target + '_completionList';
      list.className = 'autocomplete_completionListElement';
      var s = list.style;
      s.position = 'absolute'; s.zIndex = '10002'; s.margin = '0'; s.padding = '0'; s.listStyle = 'none';
      s.backgroundColor = 'white'; s.border = '1px solid #888'; s.cursor = 'default'; s.display = 'none';
      s.maxHeight = '20em'; s.overflowY = 'auto'; s.textAlign = 'left';
      document.body.appendChild(list);
    }
    var timer = null, cache = {}, items = [], sel = -1, req = null;
    function close() { list.style.display = 'none'; items = []; sel = -1; }
    function mark() {
      for (var i = 0; i < list.childNodes.length; i++) {
        list.childNodes[i].style.backgroundColor = i === sel ? '#3399ff' : '';
        list.childNodes[i].style.color = i === sel ? 'white' : '';
      }
    }
    function pick(i) { t.value = items[i]; close(); t.focus(); }
    function offer(found) {
      items = found.slice(0, o.count); sel = -1; list.innerHTML = '';
      if (!items.length || document.activeElement !== t) { close(); return; }
      for (var i = 0; i < items.length; i++) (function (i) {
        var li = document.createElement('li'); li.textContent = items[i]; li.style.padding = '1px 4px';
        li.addEventListener('mousedown', function (e) { e.preventDefault(); pick(i); }, false);
        li.addEventListener('mouseover', function () { sel = i; mark(); }, false);
        list.appendChild(li);
      })(i);
      var r = t.getBoundingClientRect();
      list.style.left = (r.left + window.pageXOffset) + 'px';
      list.style.top = (r.bottom + window.pageYOffset) + 'px';
      list.style.minWidth = r.width + 'px';
      list.style.display = 'block';
    }
    function ask(prefix) {
      if (o.cache && cache.hasOwnProperty(prefix)) { offer(cache[prefix]); return; }
      var x = new XMLHttpRequest(); req = x;
      x.open('POST', o.url, true);
      x.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
      x.onreadystatechange = function () {
        if (x.readyState !== 4 || req !== x) return;
        var found = [];
        if (x.status === 200) {
          try { var r = JSON.parse(x.responseText); found = (r && r.hasOwnProperty('d')) ? r.d : r; } catch (e) { found = []; }
        }
        if (!(found instanceof Array)) found = [];
        for (var i = 0; i < found.length; i++) found[i] = found[i] == null ? '' : String(found[i]);
        if (o.cache && x.status === 200) cache[prefix] = found;
        if (t.value === prefix) offer(found);
      };
      x.send(JSON.stringify({ prefixText: prefix, count: o.count }));
    }
    t.addEventListener('input', function () {
      clearTimeout(timer);
      var v = t.value;
      if (v.length < o.min) { req = null; close(); return; }
      timer = setTimeout(function () { ask(v); }, o.interval);
    }, false);
    t.addEventListener('keydown', function (e) {
      if (list.style.display !== 'block' || !items.length) return;
      if (e.keyCode === 40) { sel = (sel + 1) % items.length; mark(); e.preventDefault(); }
      else if (e.keyCode === 38) { sel = (sel <= 0 ? items.length : sel) - 1; mark(); e.preventDefault(); }
      else if (e.keyCode === 13 && sel >= 0) { pick(sel); e.preventDefault(); }
      else if (e.keyCode === 27) { close(); }
    }, false);
    t.addEventListener('blur', function () { setTimeout(close, 150); }, false);
  }
  return { modal: modal, auto: auto };
})();"
    End Class

    ''' <summary>
    ''' As the user types in the target text box, posts {"prefixText":…,"count":…} as JSON to
    ''' ServicePath/ServiceMethod (a ScriptService answering {"d":[…]}) and lists the answers under the box.
    ''' </summary>
    Public Class AutoCompleteExtender
        Inherits ExtenderBase

        Public Property ServicePath As String = ""
        Public Property ServiceMethod As String = ""
        Public Property MinimumPrefixLength As Integer = 3
        Public Property CompletionInterval As Integer = 1000
        Public Property CompletionSetCount As Integer = 10
        Public Property EnableCaching As Boolean = True

        Protected Overrides Function StartupScript(ByVal target As Control) As String
            ' With no ServicePath the method is a page method of the current page.
            Dim path As String = If(String.IsNullOrEmpty(ServicePath), Page.Request.FilePath, ResolveClientUrl(ServicePath))
            Dim o As New Dictionary(Of String, Object) From {
                {"target", target.ClientID}, {"url", path & "/" & ServiceMethod},
                {"min", Math.Max(1, MinimumPrefixLength)}, {"interval", Math.Max(0, CompletionInterval)},
                {"count", CompletionSetCount}, {"cache", EnableCaching}}
            Return "ACTK.auto(" & Js(o) & ");"
        End Function
    End Class

    ''' <summary>
    ''' Hides the popup control; shows it, over a background of BackgroundCssClass, when the target is
    ''' clicked or when Show() was called on the server; hides it when the cancel or OK control is clicked.
    ''' </summary>
    Public Class ModalPopupExtender
        Inherits ExtenderBase

        Public Property PopupControlID As String = ""
        Public Property CancelControlID As String = ""
        Public Property OkControlID As String = ""
        Public Property BackgroundCssClass As String = ""
        Public Property DropShadow As Boolean

        Private Shown As Boolean

        ''' <summary>Shows the popup when this response reaches the browser.</summary>
        Public Sub Show()
            Shown = True
        End Sub

        Public Sub Hide()
            Shown = False
        End Sub

        Private Function ClientIdOf(ByVal id As String) As String
            Dim found As Control = FindById(id)
            Return If(found IsNot Nothing, found.ClientID, "")
        End Function

        Protected Overrides Function StartupScript(ByVal target As Control) As String
            Dim popup As Control = FindById(PopupControlID)
            If popup Is Nothing Then
                Throw New InvalidOperationException("The PopupControlID of '" & ID & "' is not valid. A control with ID '" & PopupControlID & "' could not be found.")
            End If
            ' Hidden from the first paint on, before the script runs.
            If TypeOf popup Is WebControl Then
                CType(popup, WebControl).Style("display") = "none"
            ElseIf TypeOf popup Is HtmlControl Then
                CType(popup, HtmlControl).Style("display") = "none"
            End If
            Dim o As New Dictionary(Of String, Object) From {
                {"target", target.ClientID}, {"popup", popup.ClientID},
                {"cancel", ClientIdOf(CancelControlID)}, {"ok", ClientIdOf(OkControlID)},
                {"bg", BackgroundCssClass}, {"shadow", DropShadow}, {"show", Shown}}
            Return "ACTK.modal(" & Js(o) & ");"
        End Function
    End Class

End Namespace
