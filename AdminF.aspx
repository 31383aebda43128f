<%@ Page Language="C#" MasterPageFile="~/MasterF2.Master" AutoEventWireup="false" Inherits="_AdminF" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:Image ID="Image1" runat="server" ImageUrl="~/freshydata/reports/logo.jpg" />
    <h3>สำหรับเจ้าหน้าที่</h3>
    <p>รหัสโรงเรียน <asp:TextBox ID="TextSchoolCode" runat="server" />
       รหัสผ่าน <asp:TextBox ID="TextPassWord" runat="server" TextMode="Password" />
       <asp:Label ID="LabelPWFail" runat="server" ForeColor="Red" /></p>
    <p>ระดับชั้น <asp:RadioButtonList ID="RadioButtonMO" runat="server" RepeatDirection="Horizontal">
           <asp:ListItem Value="3">ม.1</asp:ListItem>
           <asp:ListItem Value="4">ม.4</asp:ListItem>
       </asp:RadioButtonList></p>
    <p>ประเภทการสมัคร <asp:TextBox ID="TextType" runat="server" />
       แผนการเรียน <asp:TextBox ID="TextProgram" runat="server" /></p>
    <p>เลขประชาชน <asp:TextBox ID="TextPIN" runat="server" />
       <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="TextPIN" ValidationExpression="\d{13}" EnableClientScript="false" ErrorMessage="เลขประชาชน 13 หลัก" />
       วันเดือนปีเกิด <asp:TextBox ID="TextBirthDay" runat="server" />
       <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="TextBirthDay" ValidationExpression="\d{2}/\d{2}/\d{4}" EnableClientScript="false" ErrorMessage="วว/ดด/ปปปป" /></p>
    <p>
        <asp:Button ID="Button1" runat="server" Text="ตรวจใบสมัคร" />
        <asp:Button ID="Button8" runat="server" Text="จัดห้องสอบ" />
        <asp:Button ID="Button9" runat="server" Text="ข้อมูลนักเรียน" />
        <asp:Button ID="Button2" runat="server" Text="ปุ่ม 2" />
        <asp:Button ID="Button3" runat="server" Text="ปุ่ม 3" />
        <asp:Button ID="Button4" runat="server" Text="ปุ่ม 4" />
        <asp:Button ID="Button44" runat="server" Text="ปุ่ม 44" />
        <asp:Button ID="Button5" runat="server" Text="ปุ่ม 5" />
        <asp:Button ID="Button6" runat="server" Text="ปุ่ม 6" />
        <asp:Button ID="Button7" runat="server" Text="ปุ่ม 7" />
        <asp:Button ID="Button0" runat="server" Text="หน้าแรก" />
    </p>
    <p>IP <asp:Label ID="lblIP" runat="server" /></p>
</asp:Content>
