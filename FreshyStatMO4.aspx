<%@ Page Language="C#" MasterPageFile="~/MasterPage2.Master" AutoEventWireup="false" Inherits="FreshyStat4" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3>สถิติการรับสมัครนักเรียนชั้นมัธยมศึกษาปีที่ 4</h3>
    <h4>ตามประเภทการสมัคร</h4>
    <asp:GridView ID="GridView1" runat="server" />
    <h4>ตามโรงเรียนเดิม</h4>
    <asp:GridView ID="GridView2" runat="server" />
    <h4>ตามจังหวัด</h4>
    <asp:GridView ID="GridView3" runat="server" />
</asp:Content>
