<html><body><script type="text/javascript">location.replace("reporte_inicial.aspx" + location.search);</script></body></html>
