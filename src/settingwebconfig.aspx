<%@ Page AutoEventWireup="false" CodeBehind="settingwebconfig.aspx.vb" Inherits="SettingWebConfig" %>

<!DOCTYPE html>
<html>
<head>
    <title>Setting Web.config</title>
</head>
<body>
    <form id="form1" runat="server">
        <table>
            <tr>
                <td><asp:Label ID="LbDBName" runat="server" Text="Database Name" /></td>
                <td><asp:TextBox ID="TxtDBName" runat="server" />
                    <asp:Button ID="BtnConnect" runat="server" Text="Connect" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbDBServer" runat="server" Text="Database Server" /></td>
                <td><asp:TextBox ID="TxtDBServer" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbDBShopID" runat="server" Text="Shop" /></td>
                <td><asp:DropDownList ID="DdlDBShopID" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbHasFTP" runat="server" Text="Has FTP" /></td>
                <td><asp:TextBox ID="TxtHasFTP" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LBFTPServer" runat="server" Text="FTP Server" /></td>
                <td><asp:TextBox ID="TxtFTPServer" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbFTPUserName" runat="server" Text="FTP User Name" /></td>
                <td><asp:TextBox ID="TxtFTPUserName" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbFTPPassword" runat="server" Text="FTP Password" /></td>
                <td><asp:TextBox ID="TxtFTPPassword" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbFTPPathSend" runat="server" Text="FTP Path Send" /></td>
                <td><asp:TextBox ID="TxtFTPPathSend" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbFTPPathRecv" runat="server" Text="FTP Path Receive" /></td>
                <td><asp:TextBox ID="TxtFTPPathRecv" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbFileUploadName" runat="server" Text="File Upload Name" /></td>
                <td><asp:TextBox ID="TxtFileUploadName" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbFileDownloadName" runat="server" Text="File Download Name" /></td>
                <td><asp:TextBox ID="TxtFileDownloadName" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LbPathFileCountStock" runat="server" Text="Path File Count Stock" /></td>
                <td><asp:TextBox ID="TxtPathFileCountStock" runat="server" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:Button ID="BtnSave" runat="server" Text="Save" />
                    <asp:Button ID="BtnCancel" runat="server" Text="Cancel" /></td>
            </tr>
        </table>
    </form>
</body>
</html>
