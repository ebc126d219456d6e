<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Media_Player_Media_Shoplink.aspx.vb" Inherits="MediaPlayer_Media_Shoplink" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Media shop link</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <asp:Panel ID="Panel1" runat="server">
                    <asp:CheckBoxList ID="ckShop" runat="server" />
                </asp:Panel>
                <asp:Label ID="lbValidShop" runat="server" />
                <div id="msgResult" runat="server"></div>
                <asp:Button ID="btnSave" runat="server" Text="Save" />
                <asp:Button ID="btnCancel" runat="server" Text="Cancel" OnClientClick="window.close(); return false;" />
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
