<%@ Page Language="vb" MasterPageFile="~/Site.Master" %>
<%@ Register TagPrefix="uc" TagName="WebUserControl1" Src="~/WebUserControl1.ascx" %>
<asp:Content ContentPlaceHolderID="HeadContent" runat="server">
    <uc:WebUserControl1 runat="server" />
    <link rel="alternate" type="application/rss+xml" href="RSS2.aspx" />
</asp:Content>
