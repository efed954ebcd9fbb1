// La biblioteca del menú, la de comunes/menu.asp (aI, menuname y vertStyle). hidemenu(), que las opciones nombran
// en sus extraParams, no tiene qué esconder: el menú son ligas.
document.write('<script src="/privivan/comunes/menu.asp"><\/script>');
function hidemenu() {}
