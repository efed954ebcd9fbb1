// Stand-in for the outside calendar widget (Calendar.js) that the pages name: displayCalendar(campo) asks for the
// date and puts it into the field as day/month/year, the short date the pages fill their date fields with.
function displayCalendar(campo) {
  var f = prompt("Fecha (DD/MM/AAAA)", campo.value);
  if (f == null) return;
  var m = /^\s*(\d{1,2})[\/\-.](\d{1,2})[\/\-.](\d{4})\s*$/.exec(f);
  if (!m) { alert("Fecha no valida: " + f); return; }
  campo.value = ("0" + m[1]).slice(-2) + "/" + ("0" + m[2]).slice(-2) + "/" + m[3];
}
