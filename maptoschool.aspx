<%@ Page Language="C#" AutoEventWireup="false" Inherits="maptoschool" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>แผนที่โรงเรียน</title>
</head>
<body>
    <form id="form1" runat="server">
        <h3><asp:Label ID="Label1" runat="server" /></h3>
        <p>พิกัด <asp:Label ID="Label2" runat="server" /></p>
        <p><%= FromToStr %></p>
        <p>ละติจูด <span id="lat"><%= ToLatitude %></span> ลองจิจูด <span id="lng"><%= ToLongitude %></span></p>
        <input type="hidden" id="hlatitude" runat="server" />
        <input type="hidden" id="hlongitude" runat="server" />
        <input type="hidden" id="SchoolName" runat="server" />
        <input type="hidden" id="SchoolCode" runat="server" />
        <p><asp:Button ID="Button2" runat="server" Text="เส้นทางจากที่นี่" /></p>
    </form>
    <script type="text/javascript">
        if (navigator.geolocation) navigator.geolocation.getCurrentPosition(function (p) {
            document.getElementById("hlatitude").value = p.coords.latitude;
            document.getElementById("hlongitude").value = p.coords.longitude;
        });
    </script>
</body>
</html>
