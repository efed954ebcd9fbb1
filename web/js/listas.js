// submitbuscar('Boton') oprime el botón al dar Enter en el campo de búsqueda.
function submitbuscar(boton) {
  var e = window.event;
  if (e && e.keyCode == 13) { e.returnValue = false; document.getElementById(boton).click(); }
}
