<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Site1.Master" Inherits="activecomportserver._Default" %>
<asp:Content ContentPlaceHolderID="container" runat="server">
<form id="Form1" runat="server">
<p><asp:Label ID="_ctlInfo" runat="server" /></p>
<p><asp:Label ID="Label3" runat="server" Text="Command:" /> <asp:TextBox ID="_ctlCommand" runat="server" /></p>
<p><asp:Label ID="Label1" runat="server" Text="Device:" /> <asp:DropDownList ID="_ctlDevice" runat="server" /></p>
<p><asp:Label ID="Label2" runat="server" Text="Baudrate:" /> <asp:DropDownList ID="_ctlBaudrate" runat="server" /></p>
<p><asp:Button ID="_ctlSubmit" runat="server" Text="Submit" /></p>
<p><asp:Label ID="lblResult" runat="server" Text="Result:" /> <asp:TextBox ID="_ctlResult" runat="server" /></p>
<p><asp:Label ID="Label4" runat="server" Text="Response:" /> <asp:TextBox ID="_ctlResponse" runat="server" TextMode="MultiLine" /></p>
</form>
</asp:Content>
