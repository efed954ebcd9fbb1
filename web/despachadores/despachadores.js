// Despachadores (alta, modificación y consulta): días, horas y productos autorizados. Las casillas S2n
// (semana), M2n (mes) y H1n (horas) se leen de los campos ocultos al abrir y se escriben en ellos al enviar.
var marcas = [["S2", 7, "VarDiasAutorizadosSemanal"], ["M2", 31, "VarDiasAutorizadosMensual"], ["H1", 24, "VarHorasAutorizadas"]];
function ver(t, n) {
  var e = document.getElementById(t + "_" + n);
  if (e) e.style.display = e.style.display == "none" ? "" : "none";
}
function cambiar_dias_autorizados(n) {
  var m = document.getElementById("RadioDiasAutorizados1");
  ver("T2", m && m.checked ? 4 : 3);
}
function todas(p, n, valor) {
  for (var i = 1; i <= n; i++) { var c = document.getElementById(p + i); if (c) c.checked = valor; }
}
// QuitarTodos(2): quita los días de la semana; QuitarTodos(4): los del mes.
function QuitarTodos(n) {
  if (n == 2) todas("S2", 7, false);
  if (n == 4) todas("M2", 31, false);
}
function submitbuscar(boton) {
  var e = window.event;
  if (e && e.keyCode == 13) { e.returnValue = false; document.getElementById(boton).click(); }
}
function mover(de, a) {
  var o = document.getElementById(de), d = document.getElementById(a);
  for (var i = o.options.length - 1; i >= 0; i--)
    if (o.options[i].selected) d.appendChild(o.options[i]);
}
window.addEventListener("load", function () {
  var f = document.getElementById("forma");
  marcas.forEach(function (m) {
    var v = document.getElementById(m[2]);
    if (!v) return;
    for (var i = 1; i <= m[1]; i++) { var c = document.getElementById(m[0] + i); if (c) c.checked = v.value.charAt(i - 1) == "1"; }
    [["Todos", true], ["Ninguno", false]].forEach(function (t) {
      var c = document.getElementById(t[0] + m[0]);
      if (c) c.onclick = function () { todas(m[0], m[1], t[1]); c.checked = false; };
    });
  });
  f.addEventListener("submit", function () {
    marcas.forEach(function (m) {
      var v = document.getElementById(m[2]), s = "";
      if (!v || !document.getElementById(m[0] + "1")) return;
      for (var i = 1; i <= m[1]; i++) s += document.getElementById(m[0] + i).checked ? "1" : "0";
      v.value = s;
    });
    var p = document.getElementById("ProductosAut");
    if (p && p.multiple) for (var i = 0; i < p.options.length; i++) p.options[i].selected = true;
  });
});
