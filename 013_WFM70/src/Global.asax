<%@ Application Language="C#" Inherits="WFM70.Global" %>
