<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <p>ระบบรับสมัครนักเรียน ชั้นมัธยมศึกษาปีที่ 1 และ 4</p>
    <p><a href="AdminF.aspx">สำหรับเจ้าหน้าที่</a></p>
</asp:Content>
