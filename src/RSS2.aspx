<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="RSS2.aspx.vb" Inherits="eltania.RSS" %>
