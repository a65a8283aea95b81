<%@ Page AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="DynamicTableCreate2._Default" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>DynamicTableCreate2</title>
</head>
<body>
    <form id="form1" runat="server">
        行数: <asp:TextBox ID="TextBox1" runat="server" />
        列数: <asp:TextBox ID="TextBox2" runat="server" />
        <asp:Button ID="Button1" runat="server" Text="デフォルト" />
        <asp:Button ID="Button2" runat="server" Text="テキストのみ" />
        <asp:Button ID="Button3" runat="server" Text="テキストボックス" />
        <asp:Button ID="Button4" runat="server" Text="ボタン" />
        <asp:Button ID="Button5" runat="server" Text="テキストボックスとボタン" />
        <asp:Table ID="Table1" runat="server" />
    </form>
</body>
</html>
