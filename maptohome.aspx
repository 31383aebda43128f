<%@ Page Language="C#" AutoEventWireup="false" Inherits="maptohome" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>เส้นทาง</title>
</head>
<body>
    <form id="form1" runat="server">
        <h3><asp:Label ID="Label1" runat="server" /></h3>
        <p><%= FromToStr %></p>
        <p>จาก [A] <span id="from"><%= FromLatitude %>,<%= FromLongitude %></span></p>
        <p>ถึง [B] <span id="to"><%= ToLatitude %>,<%= ToLongitude %></span></p>
        <input type="hidden" id="hlatitude" runat="server" />
        <input type="hidden" id="hlongitude" runat="server" />
        <input type="hidden" id="hdistance" runat="server" />
        <input type="hidden" id="Me_N1" runat="server" />
        <input type="hidden" id="Me_E1" runat="server" />
        <input type="hidden" id="Me_N2" runat="server" />
        <input type="hidden" id="Me_E2" runat="server" />
        <input type="hidden" id="Me_FromToStr" runat="server" />
    </form>
</body>
</html>
