<%@ Page Language="C#" MasterPageFile="~/Layout.Master" %>
<asp:Content ContentPlaceHolderID="container" runat="server">
<p>Example page: this text fills the layout's placeholder.</p>
</asp:Content>
