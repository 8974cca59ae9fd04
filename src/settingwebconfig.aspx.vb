Imports System.Web.Configuration
Imports System.Web.UI.WebControls
Imports POSMySQL.POSControl

Imports MySql.Data.MySqlClient

Imports System.Configuration

Partial Class SettingWebConfig
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Lets an operator view and edit the appSettings the application reads (database server and
    ''' name, shop ID, FTP and file settings) and write them back to web.config. On the first
    ''' request LoadWebconfig fills the form from the stored settings, connects with the stored
    ''' server and database, and fills the shop list through ShopInfo. BtnConnect reconnects with
    ''' the typed values so the list matches them. BtnSave writes every field back and saves. The
    ''' connection in objCnn is shared by these methods and closed on unload.
    ''' </summary>
    Private objDB As New CDBUtil()
    Private objCnn As New MySqlConnection

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The browser's confirm dialog returns false on Cancel, which stops the click and its
        ' postback.
        BtnSave.Attributes("onclick") = "if (! confirm('Do you want to save change web.config')) return false;"

        ' Only the first request loads stored values, so edits posted back in the fields are not
        ' overwritten before the button handlers read them.
        If Page.IsPostBack = False Then
            LoadWebconfig()
        End If
    End Sub

    Sub LoadWebconfig()
        TxtDBName.Text = ConfigurationSettings.AppSettings("DBName")
        TxtDBServer.Text = ConfigurationSettings.AppSettings("DBServer")

        Try
            objCnn = objDB.EstablishConnection(TxtDBServer.Text, TxtDBName.Text)
            ShopInfo()
        Catch ex As Exception
            ' Encoding the message keeps quotes or line breaks in it from breaking the alert
            ' script.
            ClientScript.RegisterStartupScript(Me.GetType(), "myalert", "alert('" + System.Web.HttpUtility.JavaScriptStringEncode(ex.Message) + "');", True)
        End Try

        ' The list has items only when the connection and query succeeded, so a failed connect
        ' skips selecting the stored shop ID.
        If DdlDBShopID.Items.Count > 0 Then
            DdlDBShopID.SelectedValue = ConfigurationSettings.AppSettings("DBShopID")
        End If

        TxtHasFTP.Text = ConfigurationSettings.AppSettings("HasFTP")
        TxtFTPServer.Text = ConfigurationSettings.AppSettings("FTPServer")
        TxtFTPUserName.Text = ConfigurationSettings.AppSettings("FTPUserName")
        TxtFTPPassword.Text = ConfigurationSettings.AppSettings("FTPPassword")
        TxtFTPPathSend.Text = ConfigurationSettings.AppSettings("FTPPathSend")
        TxtFTPPathRecv.Text = ConfigurationSettings.AppSettings("FTPPathRecv")
        TxtFileUploadName.Text = ConfigurationSettings.AppSettings("FileUploadName")
        TxtFileDownloadName.Text = ConfigurationSettings.AppSettings("FileDownloadName")
        TxtPathFileCountStock.Text = ConfigurationSettings.AppSettings("PathFileCountStock")
    End Sub

    Protected Sub BtnConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnConnect.Click
        Try
            ' The typed server and database replace the connection, so the shop list reflects the
            ' database the user is about to save.
            objCnn = objDB.EstablishConnection(TxtDBServer.Text, TxtDBName.Text)
            ShopInfo()
        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.GetType(), "ERR MySQL", "alert('!! Can not connect to MySQL server.');", True)
        End Try
    End Sub

    Sub ShopInfo()
        ' Only rows with isinv=1 and deleted=0 are offered as shops, ordered by ID.
        Dim dTbl As DataTable = objDB.List("SELECT productlevelid,productlevelname FROM productlevel WHERE isinv=1 AND deleted=0 ORDER BY productlevelid", objCnn)

        DdlDBShopID.Items.Clear()
        If DdlDBShopID.Items.Count = 0 Then
            ' Each row becomes the item at the same index, with the name as text and the ID as
            ' value. For example, rows (1, A) and (2, B) give A→1 at index 0 and B→2 at index 1.
            For intRow As Integer = 0 To dTbl.Rows.Count - 1 Step 1
                DdlDBShopID.Items.Insert(intRow, dTbl.Rows(intRow).Item("ProductLevelName"))
                DdlDBShopID.Items(intRow).Value = dTbl.Rows(intRow).Item("ProductLevelID")
            Next
        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

    Protected Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        Try
            ' "~/" opens the web.config at the application root.
            Dim objConfig As Configuration = WebConfigurationManager.OpenWebConfiguration("~/")

            ' A key missing from web.config gives Nothing here, and the resulting exception is
            ' caught and shown as the save-failed alert.
            objConfig.AppSettings.Settings("FTPServer").Value = TxtFTPServer.Text
            objConfig.AppSettings.Settings("DBName").Value = TxtDBName.Text
            objConfig.AppSettings.Settings("DBServer").Value = TxtDBServer.Text
            objConfig.AppSettings.Settings("DBShopID").Value = DdlDBShopID.SelectedValue
            objConfig.AppSettings.Settings("HasFTP").Value = TxtHasFTP.Text
            objConfig.AppSettings.Settings("FTPUserName").Value = TxtFTPUserName.Text
            objConfig.AppSettings.Settings("FTPPassword").Value = TxtFTPPassword.Text
            objConfig.AppSettings.Settings("FTPPathSend").Value = TxtFTPPathSend.Text
            objConfig.AppSettings.Settings("FTPPathRecv").Value = TxtFTPPathRecv.Text
            objConfig.AppSettings.Settings("FileUploadName").Value = TxtFileUploadName.Text
            objConfig.AppSettings.Settings("FileDownloadName").Value = TxtFileDownloadName.Text
            objConfig.AppSettings.Settings("PathFileCountStock").Value = TxtPathFileCountStock.Text

            ' ASP.NET restarts the application when its root web.config changes, so the new values
            ' take effect from then on.
            objConfig.Save()
            ClientScript.RegisterStartupScript(Me.GetType(), "ERR MySQL", "alert('Save successfully.');", True)
        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.GetType(), "ERR MySQL", "alert('!! Can not save config.');", True)
        End Try
    End Sub

    Protected Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Response.Redirect("login.aspx")
    End Sub

End Class
