<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axMonitoring" %>
<%-- Answers Monitoring's poll: the wallboard figures of the server and its splits (SUP on port 30001) as JSON. --%>
