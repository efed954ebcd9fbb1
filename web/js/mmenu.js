// El estilo de la barra del menú (style=menuStyle) que nombran los bloques with(milonic=new menuname("…")){ … } de la
// página; como vertStyle en la biblioteca del menú (milonic_src.js), no da forma.
var menuStyle;
