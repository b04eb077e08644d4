<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axPGID_Info" %>
<%-- Answers Pgid_Info's script: tp = i/d (then the groups of division ds), u/q (group ds/gp as JSON), else the group list. --%>
