// ver('T1', n) muestra u oculta el renglón n de la tabla T1; submitbuscar('Boton') oprime el botón al dar Enter en
// el campo de búsqueda.
function ver(tabla, n) {
  var r = document.getElementById(tabla).rows[n];
  r.style.display = r.style.display == "none" ? "" : "none";
}
function submitbuscar(boton) {
  var e = window.event;
  if (e && e.keyCode == 13) { e.returnValue = false; document.getElementById(boton).click(); }
}
