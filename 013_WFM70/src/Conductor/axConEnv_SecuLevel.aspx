<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axConEnv_SecuLevel" %>
