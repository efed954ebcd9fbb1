// La biblioteca del menú, la de comunes/menu.asp (aI, menuname y vertStyle), y espere("Procesando"), que muestra
// que la página está trabajando mientras se envía la forma.
// Menú de las páginas: aI("text=…;url=…;showmenu=…") agrega una opción; al cargar la página las opciones se
// listan como ligas en el elemento "menu" (o al principio de la página).
var menuOpciones = [];
function aI() {
  var o = {};
  Array.prototype.join.call(arguments, ";").split(";").forEach(function (p) {
    var i = p.indexOf("=");
    if (i > 0) o[p.substring(0, i)] = p.substring(i + 1);
  });
  menuOpciones.push(o);
}
// Los bloques with(milonic=new menuname("…")){ margin=…; style=vertStyle; … } de los menús sólo agrupan sus aI(...).
function menuname() {}
var vertStyle;
window.addEventListener("load", function () {
  var d = document.getElementById("menu") || document.body.insertBefore(document.createElement("div"), document.body.firstChild);
  menuOpciones.forEach(function (o) {
    var e = document.createElement(o.url ? "a" : "b");
    if (o.url) e.href = o.url;
    e.textContent = o.text || o.showmenu || "";
    d.appendChild(e);
    d.appendChild(document.createElement("br"));
  });
});
function espere(mensaje) {
  var d = document.createElement("div");
  d.textContent = mensaje + "...";
  document.body.insertBefore(d, document.body.firstChild);
  document.body.style.cursor = "wait";
}
