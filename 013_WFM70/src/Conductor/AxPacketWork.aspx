<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.AxPacketWork" %>
<%-- Sends one packet to the CTI server for Admin_Blending (cls=bd/cc: MCB of agent an in split gid; rs: ACC) and
     PclessAgentCtl (cls=po: PLI waits for the server's answer, PLO/PLB) and answers SUCC or the error. --%>
