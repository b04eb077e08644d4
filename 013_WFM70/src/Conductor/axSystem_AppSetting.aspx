<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axSystem_AppSetting" %>
<%-- Saves the application settings (cmd 0: server addresses lnk/acd/sql, else the batch times rtm/wtm/ctm/rlen; cmd 2 only
     sends) and hands them to the CTI server (APS); answers "SUCC" or the error. --%>
