<%@ Application Codebehind="Global.asax.vb" Inherits="Web01.MvcApplication" Language="VB" %>
