<%@ Page AutoEventWireup="false" CodeBehind="Inventory_TranferAndPrepareOrderDocument.aspx.vb" Inherits="Inventory_TranferAndPrepareOrderDocument" %>
<%@ Register TagPrefix="uc" TagName="Menu" Src="~/UserControl/Menu.ascx" %>
<%@ Register TagPrefix="uc" TagName="Footer" Src="~/UserControl/Footer.ascx" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Inventory</title>
</head>
<body>
    <form id="form1" runat="server">
        <uc:Menu ID="menu" runat="server" />
        <p>
            <button id="btnTranferDocument" type="button" runat="server"></button>
            <button id="btnTranferDocumentWithCost" type="button" runat="server"></button>
        </p>
        <h3><asp:Label ID="lb1" runat="server" /></h3>
        <p>
            <asp:Label ID="lb3" runat="server" />
            <asp:DropDownList ID="RdoDocs_DdlDay" runat="server" />
            <asp:DropDownList ID="RdoDocs_DdlMonth" runat="server" />
            <asp:DropDownList ID="RdoDocs_DdlYear" runat="server" />
            <asp:Label ID="lb4" runat="server" />
            <asp:DropDownList ID="RdoDues_DdlDay" runat="server" />
            <asp:DropDownList ID="RdoDues_DdlMonth" runat="server" />
            <asp:DropDownList ID="RdoDues_DdlYear" runat="server" />
            <button id="btnSearchBatch" runat="server"></button>
        </p>
        <table>
            <tr>
                <th><asp:Label ID="lh1" runat="server" /></th>
                <th><asp:Label ID="lh2" runat="server" /></th>
                <th><asp:Label ID="lh4" runat="server" /></th>
                <th></th>
                <th></th>
            </tr>
            <asp:Label ID="TRRequestDocument" runat="server" />
        </table>
        <asp:Label ID="resultRecord" runat="server" />
        <asp:Label ID="msgResponse" runat="server" />
        <uc:Footer ID="Footer1" runat="server" />
    </form>
</body>
</html>
