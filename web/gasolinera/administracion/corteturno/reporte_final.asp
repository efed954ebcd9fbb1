<html><body><script type="text/javascript">location.replace("reporte_final.aspx" + location.search);</script></body></html>
