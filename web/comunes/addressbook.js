// La biblioteca del menú, la de comunes/menu.asp (aI, menuname y vertStyle), y Menu_raiz, la raíz de las ligas
// que la página arma con ella.
document.write('<script src="/privivan/comunes/menu.asp"><\/script>');
var Menu_raiz = "/privivan";
