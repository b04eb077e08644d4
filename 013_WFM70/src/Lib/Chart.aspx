<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Lib.Chart" %>
