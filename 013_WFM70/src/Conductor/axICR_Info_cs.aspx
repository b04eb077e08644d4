<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axICR_Info" %>
<%-- Answers ICR_Info's script: tp = u saves parameter key (then the saved values as JSON), else parameter key as JSON. --%>
