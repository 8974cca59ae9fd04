' Drives settingwebconfig.aspx over HTTP as a browser does (GET, then postbacks that send the form back
' with the clicked button), against the host and the database that tests/run.sh starts.
Public Class SettingWebConfigTests
    Implements IDisposable

    Private Const PageUrl As String = "http://127.0.0.1:8080/settingwebconfig.aspx"
    ''' <summary>
    ''' Climbs four folders from the test output directory to src/Web.config, the file the host runs
    ''' the page with.
    ''' </summary>
    Private Shared ReadOnly ConfigPath As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Web.config"))
    ''' <summary>
    ''' Read once, before any test writes the file, so Dispose can compare against the shipped text.
    ''' </summary>
    Private Shared ReadOnly OriginalConfig As String = File.ReadAllText(ConfigPath)

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own client.
    ''' </summary>
    Private objClient As New PageClient

    Private Class PageClient
        Inherits WebClient

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim objRequest As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            ' Redirects are not followed, so CancelRedirectsToLogin can read the Location header
            ' of the redirect itself instead of the login page.
            objRequest.AllowAutoRedirect = False
            Return objRequest
        End Function
    End Class

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only a test that changed Web.config pays for a restart, and Restart waits until the host
        ' serves the shipped file again before the next test starts.
        If File.ReadAllText(ConfigPath) <> OriginalConfig Then Restart(OriginalConfig)
    End Sub

    <Fact>
    Public Sub OpenShowsWebConfigAndTheStockShops()
        Dim strPage As String = Open()
        Dim colFields As NameValueCollection = Fields(strPage)

        ' Each text box is named "Txt" plus its setting key, so its value must match the add
        ' element with that key in Web.config.
        For Each strKey As String In {"DBName", "DBServer", "HasFTP", "FTPServer", "FTPUserName", "FTPPassword", "FTPPathSend", "FTPPathRecv", "FileUploadName", "FileDownloadName", "PathFileCountStock"}
            Assert.Equal(Setting(strKey), colFields("Txt" & strKey))
        Next
        Assert.Equal({"1:Shop One", "2:Shop Two"}, Shops(strPage))
        Assert.Equal(Setting("DBShopID"), colFields("DdlDBShopID"))
        Assert.DoesNotContain("alert(", strPage)
    End Sub

    <Fact>
    Public Sub OpenAlertsTheErrorWhenTheDatabaseIsUnreachable()
        ' Restart returns the first page the host serves with the broken database name.
        Dim strPage As String = Restart(ConfigWith("DBName", "nosuchdb"))

        ' The pattern allows any text without a quote between alert(' and nosuchdb, so the name
        ' must appear inside the alert's string.
        Assert.Matches("alert\('[^']*nosuchdb", strPage)
        Assert.Empty(Shops(strPage))
    End Sub

    <Fact>
    Public Sub ConnectListsTheShopsOfTheTypedDatabase()
        Dim strOther As String = Post(Open(), "BtnConnect", "TxtDBName", "pos2")
        Assert.Equal({"7:Other Shop"}, Shops(strOther))
        Assert.DoesNotContain("alert(", strOther)

        ' Posting from the pos2 page sends that page's hidden fields back, the way a second click
        ' in the browser would.
        Dim strMissing As String = Post(strOther, "BtnConnect", "TxtDBName", "nosuchdb")
        Assert.Contains("alert('!! Can not connect to MySQL server.');", strMissing)
    End Sub

    <Fact>
    Public Sub SaveWritesTheSettingsIntoWebConfig()
        Dim strPage As String = Open()
        ' The tag's attribute is HTML-encoded, so it is decoded before it is compared with the
        ' script text.
        Assert.Equal("if (! confirm('Do you want to save change web.config')) return false;", WebUtility.HtmlDecode(Attribute(InputTag(strPage, "BtnSave"), "onclick")))

        Dim astrChanges() As String = {"TxtDBName", "pos2", "TxtDBServer", "localhost", "DdlDBShopID", "1", "TxtHasFTP", "1",
            "TxtFTPServer", "ftp.local", "TxtFTPUserName", "shop", "TxtFTPPassword", "secret", "TxtFTPPathSend", "/out",
            "TxtFTPPathRecv", "/in", "TxtFileUploadName", "up.csv", "TxtFileDownloadName", "down.csv", "TxtPathFileCountStock", "stock"}
        Assert.Contains("alert('Save successfully.');", Post(strPage, "BtnSave", astrChanges))

        ' Names come in name, value pairs, and both prefixes are three letters, so Substring(3)
        ' turns "TxtDBName" into "DBName" and "DdlDBShopID" into "DBShopID".
        For intPair As Integer = 0 To astrChanges.Length - 1 Step 2
            Assert.Equal(astrChanges(intPair + 1), Setting(astrChanges(intPair).Substring(3)))
        Next
    End Sub

    <Fact>
    Public Sub SaveAlertsWhenWebConfigLacksAKey()
        ' Nothing makes ConfigWith drop the PathFileCountStock entry altogether.
        Dim strPage As String = Restart(ConfigWith("PathFileCountStock", Nothing))

        Assert.Contains("alert('!! Can not save config.');", Post(strPage, "BtnSave"))
    End Sub

    <Fact>
    Public Sub CancelRedirectsToLogin()
        Post(Open(), "BtnCancel")

        Assert.EndsWith("login.aspx", objClient.ResponseHeaders("Location"))
    End Sub

    Private Function Open() As String
        Return objClient.DownloadString(PageUrl)
    End Function

    ' Sends the page's form back with the clicked button and the given field changes (name, value, name, value...).
    Private Function Post(ByVal strPage As String, ByVal strButton As String, ByVal ParamArray astrChanges() As String) As String
        Dim colFields As NameValueCollection = Fields(strPage)
        For intPair As Integer = 0 To astrChanges.Length - 1 Step 2
            colFields(astrChanges(intPair)) = astrChanges(intPair + 1)
        Next
        ' The server sees which button was clicked only by its name being present in the post, so
        ' the button's name and value are added last.
        colFields(strButton) = Attribute(InputTag(strPage, strButton), "value")
        ' UploadValues sends a form-encoded POST, and the reply bytes are read as UTF-8.
        Return Text.Encoding.UTF8.GetString(objClient.UploadValues(PageUrl, colFields))
    End Function

    ' The form's fields as a browser sends them: hidden fields, text boxes and the chosen (else the first) shop.
    Private Shared Function Fields(ByVal strPage As String) As NameValueCollection
        Dim colFields As New NameValueCollection
        For Each objInput As Match In Regex.Matches(strPage, "<input [^>]*>")
            ' Submit buttons are left out because a browser sends only the clicked one, which Post
            ' adds.
            If Attribute(objInput.Value, "type") <> "submit" Then
                colFields(Attribute(objInput.Value, "name")) = WebUtility.HtmlDecode(Attribute(objInput.Value, "value"))
            End If
        Next
        ' Matches only when selected comes before value, in that exact form.
        Dim objShop As Match = Regex.Match(strPage, "<option selected=""selected"" value=""([^""]*)""")
        ' With no selected option a browser sends the first one, so this does the same.
        If Not objShop.Success Then objShop = Regex.Match(strPage, "<option value=""([^""]*)""")
        If objShop.Success Then colFields("DdlDBShopID") = objShop.Groups(1).Value
        Return colFields
    End Function

    Private Shared Function Shops(ByVal strPage As String) As String()
        ' Each option becomes "value:text", e.g. value="7">Other Shop</option> gives "7:Other
        ' Shop"; a page without options yields an empty array.
        Return Regex.Matches(strPage, "value=""([^""]*)"">([^<]*)</option>").Cast(Of Match)().Select(Function(objOption) objOption.Groups(1).Value & ":" & objOption.Groups(2).Value).ToArray()
    End Function

    Private Shared Function InputTag(ByVal strPage As String, ByVal strName As String) As String
        ' Returns an empty string when no input has that name, and Attribute then returns an empty
        ' string too.
        Return Regex.Match(strPage, "<input [^>]*name=""" & strName & """[^>]*>").Value
    End Function

    Private Shared Function Attribute(ByVal strTag As String, ByVal strName As String) As String
        ' The leading space keeps a shorter name from matching the end of a longer attribute name.
        Return Regex.Match(strTag, " " & strName & "=""([^""]*)""").Groups(1).Value
    End Function

    Private Shared Function Setting(ByVal strKey As String, Optional ByVal strConfig As String = Nothing) As String
        ' Reads the given config text, or Web.config as it is on disk when none is given.
        Return SettingOf(XDocument.Parse(If(strConfig, File.ReadAllText(ConfigPath))), strKey).@value
    End Function

    Private Shared Function SettingOf(ByVal objConfig As XDocument, ByVal strKey As String) As XElement
        ' Searches add elements at any depth; First throws when no element has the key.
        Return objConfig...<add>.First(Function(objAdd) objAdd.@key = strKey)
    End Function

    ' Web.config as shipped with one setting changed (Nothing drops it) and a new FileUploadName,
    ' by which Restart sees that the host runs the page with it.
    Private Shared Function ConfigWith(ByVal strKey As String, ByVal strValue As String) As String
        Dim objConfig As XDocument = XDocument.Parse(OriginalConfig)
        ' A fresh GUID differs from whatever the host shows now, so Restart can tell when this
        ' text has been taken up.
        SettingOf(objConfig, "FileUploadName").@value = Guid.NewGuid().ToString()
        If strValue Is Nothing Then SettingOf(objConfig, strKey).Remove() Else SettingOf(objConfig, strKey).@value = strValue
        Return objConfig.ToString()
    End Function

    ' Writes Web.config and waits until the host, which restarts the application on a change, shows it.
    ' For a while after the page's own Save (two minutes here) the host lets changes pass without a restart,
    ' so the file is written again until the page shows it.
    Private Function Restart(ByVal strConfig As String) As String
        Dim strUpload As String = Setting("FileUploadName", strConfig)
        ' 600 tries with 500 ms sleeps give the host about five minutes, and every tenth try,
        ' about every five seconds, rewrites the file.
        For intTry As Integer = 0 To 599
            If intTry Mod 10 = 0 Then File.WriteAllText(ConfigPath, strConfig)
            Try
                Dim strPage As String = Open()
                ' A WebException while the application restarts is expected and only means the
                ' next try waits.
                If Fields(strPage)("TxtFileUploadName") = strUpload Then Return strPage
            Catch ex As WebException
            End Try
            Threading.Thread.Sleep(500)
        Next
        Throw New TimeoutException("The host did not take up Web.config.")
    End Function

End Class
