<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication.WebForm1" %>
<!DOCTYPE html>
<html>
<head><title>WebApplication</title></head>
<body>
<form id="Form1" method="post" runat="server">
<p>Device: <select id="comboDevice" runat="server"></select></p>
<p>Command: <input type="text" id="textCommand" runat="server" /></p>
<p><asp:Button ID="Button1" runat="server" Text="Submit" /></p>
<p>Result: <textarea id="textResult" runat="server"></textarea></p>
<p>Response: <textarea id="textResponse" runat="server" rows="8"></textarea></p>
</form>
</body>
</html>
