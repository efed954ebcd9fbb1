<html><body><script type="text/javascript">location.replace("acerca.aspx" + location.search);</script></body></html>
