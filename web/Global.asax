<%@ Application ClassName="privivan_global" Inherits="ASP.global_asax" Language="VB" %>
