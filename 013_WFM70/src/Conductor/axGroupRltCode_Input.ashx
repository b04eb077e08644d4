<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axGroupRltCode_Input" %>
<%-- Answers GroupRltCode_Input's script: tp = i/u/d (ctp u: a major code, l: a minor code of uc), q (one code as JSON), else the major (ctp=u) or minor (uc) list. --%>
