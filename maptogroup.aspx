<%@ Page Language="C#" AutoEventWireup="false" Inherits="maptogroup" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>แผนที่บ้านนักเรียน</title>
</head>
<body>
    <form id="form1" runat="server">
        <h3><asp:Label ID="Label1" runat="server" /></h3>
        <p><asp:Label ID="Label2" runat="server" /></p>
        <asp:Repeater ID="rptMarkers" runat="server">
            <HeaderTemplate><table id="markers"><tr><th>ชื่อ</th><th>ละติจูด</th><th>ลองจิจูด</th><th>ที่อยู่</th><th>ประเภท</th></tr></HeaderTemplate>
            <ItemTemplate><tr><td><%# Eval("Name") %></td><td><%# Eval("Latitude") %></td><td><%# Eval("Longitude") %></td><td><%# Eval("Description") %></td><td><%# Eval("Flag") %></td></tr></ItemTemplate>
            <FooterTemplate></table></FooterTemplate>
        </asp:Repeater>
        <input type="hidden" id="hlatitude" runat="server" />
        <input type="hidden" id="hlongitude" runat="server" />
        <p><asp:Button ID="Button2" runat="server" Text="แสดงแผนที่" /></p>
    </form>
</body>
</html>
