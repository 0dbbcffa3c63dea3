<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="genericpopup.ascx.vb" Inherits="GenericPopup" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<asp:UpdatePanel ID="UpdatePanel1" runat="server">
    <ContentTemplate>
        <asp:HiddenField ID="hdnRedirect" runat="server" />
    </ContentTemplate>
</asp:UpdatePanel>
<asp:UpdatePanel ID="UpdatePanel2" runat="server">
    <ContentTemplate>
        <asp:Button ID="btnImSureTrigger" runat="server" Style="display: none" />
        <ajaxToolkit:ModalPopupExtender ID="extImSurePopUp" runat="server" BehaviorID="mdlPopUpImSure"
            TargetControlID="btnImSureTrigger" PopupControlID="pnlAreYouSure" />
        <asp:Panel ID="pnlAreYouSure" runat="server" Style="display: none" BackColor="White" BorderStyle="Solid" BorderWidth="1px">
            <asp:UpdatePanel ID="UpdatePanel3" runat="server">
                <ContentTemplate>
                    <table id="tblPopUpTable" runat="server" visible="false" width="100%">
                        <tr>
                            <td><asp:Label ID="lblPopupTitle" runat="server" Font-Bold="true" /></td>
                            <td align="right">
                                <asp:ImageButton ID="btnCloseWindow" runat="server" AlternateText="Close" ToolTip="Close" />
                            </td>
                        </tr>
                        <tr id="trPopUpRow1" runat="server">
                            <td id="tdImagePopuUp" runat="server"><asp:Image ID="imgPopUp" runat="server" /></td>
                            <td id="tdPopupBodyTitle" runat="server"><asp:Label ID="lblPopupBodyTitle" runat="server" /></td>
                        </tr>
                        <tr id="errorRow" runat="server" visible="false">
                            <td colspan="2"><asp:Label ID="lblErrorPopUp" runat="server" /></td>
                        </tr>
                        <tr id="trThankYou" runat="server" visible="false">
                            <td colspan="2"><asp:Label ID="lblThankYou" runat="server" /></td>
                        </tr>
                        <tr>
                            <td colspan="2" align="center">
                                <asp:Button ID="btnDone" runat="server" Visible="false" />
                                <asp:ImageButton ID="btnOK1" runat="server" Visible="false" />
                                <asp:Button ID="btnResult1" runat="server" />
                                <asp:Button ID="btnResult2" runat="server" />
                                <asp:Button ID="btnResult3" runat="server" />
                            </td>
                        </tr>
                    </table>
                </ContentTemplate>
            </asp:UpdatePanel>
            <asp:UpdatePanel ID="UpdatePanel4" runat="server">
                <ContentTemplate>
                    <asp:HiddenField ID="hdnCommandName" runat="server" />
                    <asp:HiddenField ID="hdnCommandArgument" runat="server" />
                </ContentTemplate>
            </asp:UpdatePanel>
        </asp:Panel>
    </ContentTemplate>
</asp:UpdatePanel>
