<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axGroupRlt_Code_Assign" %>
<%-- Answers GroupRlt_Code_Assign's script: tp=s the codes of split ds/gp/sp as JSON, else the split's codes replaced by codes (major;minor^...). --%>
