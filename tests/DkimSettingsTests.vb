Imports System.Reflection
Imports Xunit
Imports MyProgram = MailEnable.DomainKeys.My.MyProject

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test works the program's own forms, as their default instances, on a config folder of its
' own. frmDKSetup_Load takes the domain from the command line, which under the runner is the
' runner's own argument, the test assembly's file name: the domain list names that as a domain.
Public Class DkimSettingsTests
    Implements IDisposable

    ''' <summary>
    ''' A random folder under the temp folder gives each test an empty config folder, which Dispose
    ''' removes.
    ''' </summary>
    Private ReadOnly m_config As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Index 0 is the program itself, so this throws if the runner was started with no argument.
    ''' </summary>
    Private ReadOnly m_domain As String = Environment.GetCommandLineArgs()(1)
    ''' <summary>
    ''' For a domain "x.dll" this is DKIM-x.dll.SYS in the config folder.
    ''' </summary>
    Private ReadOnly m_settingsFile As String = Path.Combine(m_config, "DKIM-" & m_domain & ".SYS")
    Private ReadOnly m_messages As New List(Of String)
    ''' <summary>
    ''' Every message box gets this answer; J8 switches it to No and then Yes.
    ''' </summary>
    Private m_messageAnswer As DialogResult = DialogResult.OK
    ''' <summary>
    ''' A one-shot handler for the next modal dialog that is not a message box; the tick clears it
    ''' before use.
    ''' </summary>
    Private m_dialogAnswer As Action(Of Form)
    ''' <summary>
    ''' A forms timer still ticks while a modal dialog runs its own message loop, so it can answer
    ''' dialogs that keep PerformClick from returning.
    ''' </summary>
    Private WithEvents m_user As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub New()
        Directory.CreateDirectory(m_config)
        ' The command-line domain is listed under post office "po", next to a second domain,
        ' example.com.
        File.WriteAllText(Path.Combine(m_config, "Domains.txt"), m_domain & ",po" & vbLf & "example.com,example" & vbLf)
        ' The variable is process-wide, which is one reason the assembly turns off parallel tests.
        Environment.SetEnvironmentVariable("MAIL_CONFIG_DIR", m_config)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_user.Dispose()
        ' Setting a default instance to Nothing makes the next access build a fresh form, so no
        ' test sees another's form.
        MyProgram.Forms.frmDKSetup = Nothing
        MyProgram.Forms.frmDomainSelect = Nothing
        ' J3 deletes the folder itself, hence the check.
        If Directory.Exists(m_config) Then Directory.Delete(m_config, True)
    End Sub

    ' Plays the user at each modal window: a message box gets m_messageAnswer and its text is
    ' kept; another dialog gets m_dialogAnswer, once.
    Private Sub m_user_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_user.Tick
        ' The list is copied first because answering a window closes it, which changes OpenForms
        ' during the loop.
        For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
            If window.Modal AndAlso window.Visible Then
                If window.GetType().Name = "MessageBoxForm" Then
                    ' The message box keeps its text in the private field msgbox_text, read here
                    ' by reflection.
                    m_messages.Add(window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(window))
                    ' Setting DialogResult on a modal form closes it and hands that answer back to
                    ' the code that showed it.
                    window.DialogResult = m_messageAnswer
                ElseIf m_dialogAnswer IsNot Nothing Then
                    Dim answer As Action(Of Form) = m_dialogAnswer
                    ' Cleared before the call, so a later tick, or a dialog the answer itself
                    ' opens, can't run it a second time.
                    m_dialogAnswer = Nothing
                    answer(window)
                End If
            End If
        Next
    End Sub

    Private Sub AnswerDialog(Of T As Form)(ByVal answer As Action(Of T))
        ' Wraps the typed action so the tick, which only knows Form, can call it.
        m_dialogAnswer = Sub(window) answer(DirectCast(window, T))
    End Sub

    Private Function OpenSettings() As frmDKSetup
        Dim form As frmDKSetup = MyProgram.Forms.frmDKSetup
        ' Show rather than ShowDialog returns control to the test; the first Show raises Load,
        ' which reads the settings.
        form.Show()
        Return form
    End Function

    ' Writes the domain's settings, a "NAME=value" line a property and "" between rows.
    Private Sub WriteSettings(ByVal ParamArray lines() As String)
        ' Each line gets a newline, so "" becomes the blank line the value table reads as the end
        ' of a row.
        File.WriteAllLines(m_settingsFile, lines)
    End Sub

    Private Function Settings() As String()
        Return File.ReadAllLines(m_settingsFile)
    End Function

    Private Function KeyFile(ByVal selector As String) As String
        ' For selector s1 this is DKIM/s1-<domain>.key inside the config folder.
        Return Path.Combine(m_config, "DKIM", selector & "-" & m_domain & ".key")
    End Function

    Private Function Openssl(ByVal arguments As String) As String
        ' Needs openssl on the path.
        Dim p As Process = Process.Start(New ProcessStartInfo("openssl", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Output is read to the end before WaitForExit, so a full pipe can't stall the process.
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    Private Sub MakeKey(ByVal selector As String)
        Directory.CreateDirectory(Path.Combine(m_config, "DKIM"))
        ' Writes a 1024-bit RSA private key where the form looks for the selector's key.
        Openssl("genrsa -out """ & KeyFile(selector) & """ 1024")
    End Sub

    Private Function PublicKey(ByVal selector As String) As String
        Dim pem As String = Openssl("rsa -in """ & KeyFile(selector) & """ -pubout")
        ' Drops the PEM BEGIN and END lines and joins the base64 lines into the p= value the form
        ' shows.
        Return String.Concat(pem.Split(vbLf).Where(Function(line) Not line.StartsWith("-----")))
    End Function

    <Fact>
    Public Sub J1_OpensTheDomainsStoredSettings()
        ' An Options row and two Selector rows, each ended by "".
        WriteSettings("TYPE=Options", "SIGN=1", "HASHALGORITHM=rsa-sha1", "HEADERCANONICALIZATION=simple",
                      "BODYCANONICALIZATION=relaxed", "LIMITBODYHASHLENGTH=500", "INCLUDEUSERIDENTITY=1",
                      "ACTIVESELECTOR=s2", "", "TYPE=Selector", "SELECTORNAME=s1", "", "TYPE=Selector", "SELECTORNAME=s2")

        Dim form As frmDKSetup = OpenSettings()

        Assert.Equal("DKIM Settings - " & m_domain, form.Text)
        Assert.True(form.chkSignOutgoing.Checked)
        Assert.Equal("rsa-sha1", form.lstEncryptAlgorithm.SelectedItem)
        Assert.True(form.optHeaderSimple.Checked)
        Assert.True(form.optBodyRelaxed.Checked)
        Assert.True(form.chkBodyLength.Checked)
        ' The control's Value is a Decimal, hence 500D.
        Assert.Equal(500D, form.numBodyLengthLimit.Value)
        Assert.True(form.chkUserIdentity.Checked)
        Assert.Equal({"s1", "s2"}, form.lstSelectors.Items.Cast(Of String))
        Assert.True(form.lstSelectors.Enabled And form.numBodyLengthLimit.Enabled)

        ' The length limit follows chkBodyLength; the selector controls follow chkSignOutgoing.
        form.chkBodyLength.Checked = False
        Assert.False(form.numBodyLengthLimit.Enabled)
        form.chkSignOutgoing.Checked = False
        Assert.False(form.lstSelectors.Enabled Or form.cmdNewSelector.Enabled)
    End Sub

    <Fact>
    Public Sub J2_ChoosingADomainOpensItsSettings()
        ' Only example.com is listed, so the command-line domain can't be used and frmDomainSelect
        ' is shown.
        File.WriteAllText(Path.Combine(m_config, "Domains.txt"), "example.com,example" & vbLf)
        File.WriteAllLines(Path.Combine(m_config, "DKIM-example.com.SYS"), {"TYPE=Options", "HASHALGORITHM=rsa-sha1"})
        Dim listed As String() = Nothing
        ' Runs when the tick finds the dialog shown modally during the form's Load.
        AnswerDialog(Of frmDomainSelect)(Sub(dialog)
                                             listed = dialog.lstDomains.Items.Cast(Of String).ToArray()
                                             dialog.lstDomains.SelectedItem = "example.com"
                                             dialog.cmdOK.PerformClick()
                                         End Sub)

        Dim form As frmDKSetup = OpenSettings()

        ' The dialog lists just the domains in Domains.txt.
        Assert.Equal({"example.com"}, listed)
        Assert.Equal("DKIM Settings - example.com", form.Text)
        Assert.Equal("rsa-sha1", form.lstEncryptAlgorithm.SelectedItem)
    End Sub

    <Fact>
    Public Sub J2_CancelEndsTheProgram()
        ' Without Domains.txt the command-line domain isn't listed and the dialog has none to
        ' offer.
        File.Delete(Path.Combine(m_config, "Domains.txt"))
        AnswerDialog(Of frmDomainSelect)(Sub(dialog) dialog.cmdCancel.PerformClick())
        ' Taken before Main so the assertion checks the same default instance that Main runs.
        Dim form As frmDKSetup = MyProgram.Forms.frmDKSetup

        ' Application.Run returns only once the form has closed, so this returns only if Cancel
        ' ends the program.
        MailEnable.DomainKeys.Program.Main()

        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub J3_OkSavesTheOptionsAndCancelDoesNot()
        ' No settings file exists yet, so the form starts from its defaults.
        Dim form As frmDKSetup = OpenSettings()
        form.lstEncryptAlgorithm.SelectedItem = "rsa-sha1"
        form.optHeaderSimple.Checked = True
        form.optBodySimple.Checked = True
        form.chkUserIdentity.Checked = True
        form.cmdOK.PerformClick()

        ' Expected file: SIGN=0 with signing off, LIMITBODYHASHLENGTH=-1 with no body limit, and,
        ' with no active selector, KEYFILE "-<domain>.key" and ACTIVESELECTOR empty.
        Assert.Equal({"TYPE=Options", "SIGN=0", "HASHALGORITHM=rsa-sha1", "HEADERCANONICALIZATION=simple",
                      "BODYCANONICALIZATION=simple", "LIMITBODYHASHLENGTH=-1", "INCLUDEUSERIDENTITY=1",
                      "KEYFILE=-" & m_domain & ".key", "ACTIVESELECTOR=", ""}, Settings())

        ' OK closed the form, so this is a new default instance that reads the saved file.
        form = OpenSettings()
        Assert.Equal("rsa-sha1", form.lstEncryptAlgorithm.SelectedItem)
        Assert.True(form.optHeaderSimple.Checked And form.optBodySimple.Checked And form.chkUserIdentity.Checked)
        Assert.False(form.chkBodyLength.Checked)

        ' The file as saved by OK; Cancel must close the form and leave it line for line
        ' unchanged.
        Dim saved As String() = Settings()
        form.chkSignOutgoing.Checked = True
        form.optHeaderRelaxed.Checked = True
        form.cmdCancel.PerformClick()
        Assert.True(form.IsDisposed)
        Assert.Equal(saved, Settings())
    End Sub

    <Fact>
    Public Sub J3_OkSavesNothingWithoutAnActiveSelectorOrAConfigFolder()
        Dim form As frmDKSetup = OpenSettings()
        ' Signing with no active selector: OK must show the message, write nothing and keep the
        ' form open.
        form.chkSignOutgoing.Checked = True
        form.cmdOK.PerformClick()

        Assert.Equal({"One selector must be made active before outgoing messages can be signed."}, m_messages)
        Assert.False(File.Exists(m_settingsFile))
        Assert.True(form.Visible)

        form.chkSignOutgoing.Checked = False
        ' With the folder gone, opening the value table fails and OK reports it.
        Directory.Delete(m_config, True)
        form.cmdOK.PerformClick()
        Assert.Equal("Error opening option value table.", m_messages.Last())
    End Sub

    ''' <summary>
    ''' The answer is queued before the click, because the click doesn't return until the tick has
    ''' answered the modal dialog.
    ''' </summary>
    Private Sub NewSelector(ByVal form As frmDKSetup, ByVal name As String, ByVal keySize As String)
        AnswerDialog(Of NewSelector)(Sub(dialog)
                                         dialog.txtSelectorName.Text = name
                                         dialog.optKeySize.SelectedItem = keySize
                                         dialog.cmdOK.PerformClick()
                                     End Sub)
        form.cmdNewSelector.PerformClick()
    End Sub

    <Fact>
    Public Sub J4_NewSelectorsGetAKeyARowAndARecord()
        Dim form As frmDKSetup = OpenSettings()
        form.chkSignOutgoing.Checked = True

        NewSelector(form, "small", "1024")
        ' openssl's text dump of the key names its size in bits.
        Assert.Contains("(1024 bit", Openssl("rsa -noout -text -in """ & KeyFile("small") & """"))
        Assert.Equal("small._domainkey." & m_domain, form.txtSelectorDomain.Text)
        Assert.Equal("v=DKIM1; p=" & PublicKey("small") & ";", form.txtOutput.Text)

        NewSelector(form, "large", "2048")
        Assert.Contains("(2048 bit", Openssl("rsa -noout -text -in """ & KeyFile("large") & """"))
        Assert.Equal("v=DKIM1; p=" & PublicKey("large") & ";", form.txtOutput.Text)
        ' Selectors are listed in the order they were made.
        Assert.Equal({"small", "large"}, form.lstSelectors.Items.Cast(Of String))
        Assert.Empty(m_messages)

        form.cmdOK.PerformClick()
        Dim saved As String() = Settings()
        Assert.Contains("SELECTORNAME=small", saved)
        Assert.Contains("SELECTORNAME=large", saved)
        ' The first selector made becomes active, and making the second doesn't replace it.
        Assert.Contains("ACTIVESELECTOR=small", saved)
    End Sub

    <Fact>
    Public Sub J4_NewSelectorRefusesBadNamesNoKeySizeAndTakenNames()
        WriteSettings("TYPE=Selector", "SELECTORNAME=taken")
        ' Set directly because this test never shows frmDKSetup; touching the default instance
        ' builds it without running Load.
        MyProgram.Forms.frmDKSetup.g_currentDomain = m_domain
        Dim dialog As New NewSelector
        ' Shown non-modal, so each click returns and only its message boxes wait for the tick.
        dialog.Show()

        ' Empty, a semicolon, a trailing space and a name already in the file are each refused
        ' with its own message.
        For Each name As String In {"", "a;b", "a ", "taken"}
            dialog.txtSelectorName.Text = name
            dialog.cmdOK.PerformClick()
        Next
        dialog.txtSelectorName.Text = "free"
        ' -1 clears the key size, so a free name alone is still refused.
        dialog.optKeySize.SelectedIndex = -1
        dialog.cmdOK.PerformClick()

        Assert.Equal({"Please enter a name for the selector",
                      "The selector name must be a valid filename without semi-colons or leading/trailing spaces.",
                      "The selector name must be a valid filename without semi-colons or leading/trailing spaces.",
                      "That selector already exists: please choose a different name.",
                      "Please choose a key size"}, m_messages)
        ' None means no click closed the dialog.
        Assert.Equal(DialogResult.None, dialog.DialogResult)
        dialog.Dispose()
    End Sub

    <Fact>
    Public Sub J5_ClickingASelectorShowsItsRecord()
        ' The stored record has no p=; t=y, g=user and n=note should fill the test mode,
        ' granularity and notes fields.
        WriteSettings("TYPE=Options", "", "TYPE=Selector", "SELECTORNAME=s1", "DNS-TXT=v=DKIM1; t=y; g=user; n=note; ")
        MakeKey("s1")
        Dim form As frmDKSetup = OpenSettings()

        form.lstSelectors.SelectedItem = "s1"

        Assert.Equal("s1._domainkey." & m_domain, form.txtSelectorDomain.Text)
        ' p= is added from the selector's key file after the stored fields.
        Assert.Equal("v=DKIM1; t=y; g=user; n=note; p=" & PublicKey("s1") & ";", form.txtOutput.Text)
        Assert.True(form.chkTestMode.Checked)
        Assert.Equal("user", form.txtGranularity.Text)
        Assert.Equal("note", form.txtNotes.Text)
        Assert.Equal("Copy this text into the DNS text record s1._domainkey." & m_domain, form.ToolTip1.GetToolTip(form.txtOutput))
    End Sub

    <Fact>
    Public Sub J6_SaveStoresTheSelectorsProperties()
        WriteSettings("TYPE=Options", "SIGN=1", "", "TYPE=Selector", "SELECTORNAME=s1", "DNS-TXT=v=DKIM1; ")
        MakeKey("s1")
        Dim form As frmDKSetup = OpenSettings()
        form.lstSelectors.SelectedItem = "s1"

        form.chkTestMode.Checked = True
        form.txtGranularity.Text = "user"
        form.txtNotes.Text = "note"
        ' Update rebuilds the stored record from the fields, still without p=, which is only
        ' shown.
        form.cmdUpdate.PerformClick()

        Assert.Contains("DNS-TXT=v=DKIM1; t=y; g=user; n=note; ", Settings())
        Assert.Equal("v=DKIM1; t=y; g=user; n=note; p=" & PublicKey("s1") & ";", form.txtOutput.Text)
    End Sub

    <Fact>
    Public Sub J7_SetActiveThenOkStoresTheActiveSelector()
        ' s1 starts active; only s2 gets a key file.
        WriteSettings("TYPE=Options", "SIGN=1", "ACTIVESELECTOR=s1", "", "TYPE=Selector", "SELECTORNAME=s1",
                      "", "TYPE=Selector", "SELECTORNAME=s2")
        MakeKey("s2")
        Dim form As frmDKSetup = OpenSettings()

        form.lstSelectors.SelectedItem = "s2"
        form.cmdSetActive.PerformClick()
        form.cmdOK.PerformClick()

        Assert.Contains("ACTIVESELECTOR=s2", Settings())
        ' KEYFILE follows the active selector's key name, "<selector>-<domain>.key".
        Assert.Contains("KEYFILE=s2-" & m_domain & ".key", Settings())
    End Sub

    <Fact>
    Public Sub J8_DeleteRemovesTheKeyAndTheRowOnlyOnYes()
        WriteSettings("TYPE=Options", "SIGN=1", "ACTIVESELECTOR=s1", "", "TYPE=Selector", "SELECTORNAME=s1")
        MakeKey("s1")
        Dim form As frmDKSetup = OpenSettings()
        form.lstSelectors.SelectedItem = "s1"

        ' No must leave both the key file and the selector's row.
        m_messageAnswer = DialogResult.No
        form.cmdDeleteSelector.PerformClick()
        Assert.True(File.Exists(KeyFile("s1")))
        Assert.Contains("SELECTORNAME=s1", Settings())

        m_messageAnswer = DialogResult.Yes
        form.cmdDeleteSelector.PerformClick()
        ' One prompt for each click.
        Assert.Equal({"Are you sure you want to delete this selector?", "Are you sure you want to delete this selector?"}, m_messages)
        Assert.False(File.Exists(KeyFile("s1")))
        Assert.DoesNotContain("SELECTORNAME=s1", Settings())
        Assert.Empty(form.lstSelectors.Items)
        ' Both the record name and the record text are empty once the last selector is gone.
        Assert.Equal("", form.txtSelectorDomain.Text & form.txtOutput.Text)

        ' s1 was active, so none is now.
        form.cmdOK.PerformClick()
        Assert.StartsWith("One selector must be made active before outgoing messages can be signed.", m_messages.Last())
    End Sub
End Class
