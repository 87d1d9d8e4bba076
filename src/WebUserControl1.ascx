<%@ Control Language="vb" AutoEventWireup="false" Inherits="eltania.WebUserControl1" %>
