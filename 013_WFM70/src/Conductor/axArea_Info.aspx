<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axArea_Info" %>
<%-- Answers Pgid_Info's script: tp = i/d (then the division list), u/q (one division as JSON), else the division list. --%>
