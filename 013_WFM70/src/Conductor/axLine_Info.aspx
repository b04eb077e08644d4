<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axLine_Info" %>
<%-- Answers Line_Info's script: tp = i/mu/d/md (then the ports of type ptp), u/q (port ptp/node/snum as JSON), else the ports. --%>
