// La biblioteca del menú, la de comunes/menu.asp (aI, menuname y vertStyle), y espere("Procesando"), que muestra
// que la página está trabajando mientras se envía la forma.
document.write('<script src="/privivan/comunes/menu.asp"><\/script>');
function espere(mensaje) {
  var d = document.createElement("div");
  d.textContent = mensaje + "...";
  document.body.insertBefore(d, document.body.firstChild);
  document.body.style.cursor = "wait";
}
