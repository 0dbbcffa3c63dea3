<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="_Default" %>
<%@ Register Src="~/genericpopup.ascx" TagName="GenericPopup" TagPrefix="uc" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GenericPopup example</title></head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <asp:UpdatePanel ID="updExample" runat="server">
            <ContentTemplate>
                <p>Buttons <asp:DropDownList ID="ddlButton" runat="server" />
                    Icon <asp:DropDownList ID="ddlIcon" runat="server" />
                    Width <asp:DropDownList ID="ddlWidth" runat="server" /></p>
                <p>Title <asp:TextBox ID="txtTitle" runat="server" />
                    Message <asp:TextBox ID="txtMessage" runat="server" /></p>
                <p>Command name <asp:TextBox ID="txtCommandName" runat="server" />
                    Command argument <asp:TextBox ID="txtCommandArgument" runat="server" /></p>
                <p><asp:Button ID="btnShowPopup" runat="server" Text="Show popup" /></p>
                <p>Reported: <asp:Label ID="lblResult" runat="server" /></p>
            </ContentTemplate>
        </asp:UpdatePanel>
        <uc:GenericPopup ID="popExample" runat="server" />
    </form>
</body>
</html>
