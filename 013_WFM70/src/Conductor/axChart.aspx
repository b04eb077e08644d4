<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axChart" %>
<%-- Answers the address of a chart image (OWC_Handler.ashx): tp 0 agent times, 5 waiting calls, 7 call volume, else
     answer rate and service level, of the splits nm (a;b;...) with the values val (a;b;..., two sets split by -). --%>
