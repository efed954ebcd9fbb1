// La biblioteca del menú: la de comunes/menu.asp (aI, menuname y vertStyle), una sola vez aunque la página
// la nombre dos.
if (!window.menuOpciones) document.write('<script src="/privivan/comunes/menu.asp"><\/script>');
