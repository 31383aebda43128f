<%@ Page Language="C#" MasterPageFile="~/MasterPage0.master" AutoEventWireup="false" Inherits="ReFormMoYPdf" %>
<%@ Register Assembly="CrystalDecisions" Namespace="CrystalDecisions.Web" TagPrefix="CR" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <CR:CrystalReportViewer ID="CrystalReportViewer1" runat="server" />
    <asp:Button ID="ButtonCancel" runat="server" Text="กลับ" />
</asp:Content>
