<%@ Page Language="C#" MasterPageFile="~/MasterPage0.master" AutoEventWireup="false" Inherits="FreshyPhotoC" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h3><asp:Label ID="LabelH" runat="server" /></h3>
    <asp:Image ID="ImageI" runat="server" />
</asp:Content>
