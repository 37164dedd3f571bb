<%@ Page AutoEventWireup="false" Inherits="ValidatorControlVB.WebForm1" %>
<html>
<body>
<form id="Form1" method="post" runat="server">
<asp:TextBox id="TextBox1" runat="server" />
<asp:RangeValidator id="RangeValidator1" runat="server" ControlToValidate="TextBox1" Type="Integer" MinimumValue="1" MaximumValue="10" ErrorMessage="Enter a whole number from 1 to 10" />
<asp:Button id="Button1" runat="server" Text="Submit" />
<asp:Label id="Label1" runat="server" />
</form>
</body>
</html>
