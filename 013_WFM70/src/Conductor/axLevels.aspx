<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axLevels" %>
