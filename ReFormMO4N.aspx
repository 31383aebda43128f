<%@ Page Language="C#" MasterPageFile="~/MiniVerM4.Master" AutoEventWireup="false" Inherits="ReFormMO4N" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>แก้ไขใบสมัครเรียนชั้นมัธยมศึกษาปีที่ 4</h3>
    <p>เลขประจำตัวประชาชน <asp:TextBox ID="TextPIN" runat="server" MaxLength="13" /></p>
    <p>วันเดือนปีเกิด (วว/ดด/ปปปป) <asp:TextBox ID="TextBirthDay" runat="server" /></p>
    <p><asp:Button ID="Button1" runat="server" Text="เข้าสู่ใบสมัคร" /></p>
</asp:Content>
