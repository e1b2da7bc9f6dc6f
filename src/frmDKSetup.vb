' Edits a mail domain's DKIM signing settings, which live in a value table file named from the
' domain. Load resolves the domain from the first command-line argument or from the domain select
' dialog, then LoadSettings fills the controls from the "Options" row and lists every selector
' row. Creating a selector runs openssl to make a key file and adds a "Selector" row; Update
' writes that row's DNS TXT text and shows it with the public key appended. The name in
' g_activeSelector is shared by the list drawing, the Update and OK handlers and the stored
' KEYFILE and ACTIVESELECTOR values. Each table access opens the file, positions a current row,
' reads or writes it, then saves, closes and frees the handle.
Imports MailEnable.Administration

Public Class frmDKSetup
    ''' <summary>
    ''' Public so a caller can preset it; when it is still empty during Load, it is filled from the
    ''' domain's AccountName.
    ''' </summary>
    Public g_postoffice As String = ""
    ''' <summary>
    ''' Load closes the form when this is still empty after the domain select dialog returns, so
    ''' that dialog path depends on it being set.
    ''' </summary>
    Public g_currentDomain As String = ""
    Dim g_publicKey As String
    ''' <summary>
    ''' Taken from the "k" tag by ParseSelectorString and from the chosen key size when a selector
    ''' is created.
    ''' </summary>
    Dim g_keySize As String
    ''' <summary>
    ''' Name of the selector used for signing, with an empty string meaning none; it decides which
    ''' list item is drawn bold, what KEYFILE and ACTIVESELECTOR hold, and whether OK may save while
    ''' signing is on.
    ''' </summary>
    Dim g_activeSelector As String = ""

    ''' <summary>
    ''' Each domain gets its own table file, e.g. "example.com" gives "DKIM-example.com.SYS"; every
    ''' open call in this form goes through here.
    ''' </summary>
    Function GetConfigFileName(ByVal domain As String)
        Return "DKIM-" & domain & ".SYS"
    End Function

    Private Sub frmDKSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim args() As String = System.Environment.GetCommandLineArgs()

        ' From here a failing statement, such as reading args(1) when no argument was given, does
        ' not stop Load; execution moves on to the next statement.
        On Error Resume Next

        ' First command is the domain name
        Dim domainName As String = args(1)

        ' GetDomain returning True means the named domain exists, so it is accepted without
        ' prompting; otherwise the user picks one in the domain select dialog.
        Dim obDomain As New MailEnable.Administration.Domain
        obDomain.DomainName = domainName
        obDomain.Host = ""
        obDomain.AccountName = ""
        obDomain.AliasName = ""
        obDomain.Status = -1
        obDomain.DomainRedirectionStatus = -1
        obDomain.DomainRedirectionHosts = ""

        ' Check the domain is valid
        If (obDomain.GetDomain()) Then
            g_currentDomain = domainName
        Else
            ' Get the domain to administrate
            frmDomainSelect.ShowDialog()

            ' Or evaluates both sides, so a cancelled dialog and an empty domain both close the
            ' form; Close does not leave this method, so the steps after it still run.
            If frmDomainSelect.DialogResult <> Windows.Forms.DialogResult.OK Or g_currentDomain.Length = 0 Then
                Me.Close()
            End If
        End If

        ' The post office is looked up from the chosen domain's AccountName only when nothing
        ' preset it.
        If g_postoffice.Length = 0 Then
            obDomain.DomainName = g_currentDomain
            obDomain.GetDomain()
            g_postoffice = obDomain.AccountName
        End If

        ' This default stays only when the file has no HASHALGORITHM value, because LoadSettings
        ' runs afterwards and overwrites the selection.
        lstEncryptAlgorithm.SelectedIndex = 1 ' Choose sha256

        LoadSettings(g_postoffice, g_currentDomain)
        Me.Text = "DKIM Settings - " & g_currentDomain
        numBodyLengthLimit.Enabled = chkBodyLength.Checked

        ' Runs after LoadSettings has filled the list, so the selector fields start disabled until
        ' an item is selected.
        EnableSelectorControls(Not (lstSelectors.SelectedItem = Nothing))
        EnableSignControls(chkSignOutgoing.Checked)
    End Sub

    ''' <summary>
    ''' Writes the form's options into the Options row; false and zero values are written as "0"
    ''' rather than left out.
    ''' </summary>
    Private Sub SaveSettings(ByVal postoffice As String, ByVal domain As String)
        Dim hTable As Long
        Dim err As Long
        Dim res As String = ""

        ' Throughout this form a return value of 1 from the table functions means success.
        err = ValueTable.ValueTable_OpenConfigFile(GetConfigFileName(domain), hTable)
        If err <> 1 Then
            MsgBox("Error opening option value table.")
            Return
        End If

        ' Makes the Options row current; when none exists a new row is added and tagged, so the
        ' property writes below land on it.
        err = ValueTable.ValueTable_SetRowByPropValue("TYPE", "Options", hTable)
        If err <> 1 Then
            err = ValueTable.ValueTable_AddRow(hTable)
            err = ValueTable.ValueTable_SetStringProperty("TYPE", "Options", hTable)
        End If

        ' Save 0 instead of null values, as null values reset to the defaults
        ' This ensures false or zero values persist in "local" settings file, indicating the value must be false/zero

        If chkSignOutgoing.Checked Then
            res = "1"
        Else
            res = "0"
        End If
        err = ValueTable.ValueTable_SetStringProperty("SIGN", res, hTable)

        res = CType(lstEncryptAlgorithm.SelectedItem, String)
        err = ValueTable.ValueTable_SetStringProperty("HASHALGORITHM", res, hTable)

        If optHeaderRelaxed.Checked Then
            res = "relaxed"
        Else
            res = "simple"
        End If
        err = ValueTable.ValueTable_SetStringProperty("HEADERCANONICALIZATION", res, hTable)

        If optBodyRelaxed.Checked Then
            res = "relaxed"
        Else
            res = "simple"
        End If
        err = ValueTable.ValueTable_SetStringProperty("BODYCANONICALIZATION", res, hTable)

        ' "-1" stands for no limit and LoadSettings reads it back as unchecked; a checked limit of
        ' 2000 is stored as "2000".
        If chkBodyLength.Checked Then
            res = numBodyLengthLimit.Value.ToString
        Else
            res = "-1"
        End If
        err = ValueTable.ValueTable_SetStringProperty("LIMITBODYHASHLENGTH", res, hTable)

        If chkUserIdentity.Checked Then
            res = "1"
        Else
            res = "0"
        End If
        err = ValueTable.ValueTable_SetStringProperty("INCLUDEUSERIDENTITY", res, hTable)

        ' The key file name is built from the active selector, e.g. "s1" for "example.com" gives
        ' "s1-example.com.key".
        res = GetKeyFileName(g_activeSelector)
        err = ValueTable.ValueTable_SetStringProperty("KEYFILE", res, hTable)

        res = g_activeSelector
        err = ValueTable.ValueTable_SetStringProperty("ACTIVESELECTOR", res, hTable)

        ' Save must come before Close and Free; the handle is not used again after Free.
        err = ValueTable.ValueTable_Save(hTable)

        err = ValueTable.ValueTable_Close(hTable)
        err = ValueTable.ValueTable_Free(hTable)
    End Sub

    ''' <summary>
    ''' Reads the Options row into the controls, then walks every row to fill the selector list.
    ''' </summary>
    Private Sub LoadSettings(ByVal postoffice As String, ByVal domain As String)
        Dim hTable As Long
        Dim err As Long
        Dim res As String = ""

        err = ValueTable.ValueTable_OpenConfigFile(GetConfigFileName(domain), hTable)
        If err <> 1 Then
            MsgBox("Error opening option value table.")
            Return
        End If

        ' Without an Options row the handle is released and the method returns early, so the
        ' controls keep their defaults and the selector list stays empty.
        err = ValueTable.ValueTable_SetRowByPropValue("TYPE", "Options", hTable)
        If err <> 1 Then
            err = ValueTable.ValueTable_Close(hTable)
            err = ValueTable.ValueTable_Free(hTable)
            Return
        End If

        ' The same res variable is filled by each read, so every value is used before the next
        ' property is read.
        err = ValueTable.ValueTable_GetStringProperty("SIGN", res, False, hTable)
        chkSignOutgoing.Checked = (res = "1")

        err = ValueTable.ValueTable_GetStringProperty("HASHALGORITHM", res, False, hTable)
        ' An empty value keeps the hash algorithm default chosen in Load.
        If res.Length > 0 Then
            lstEncryptAlgorithm.SelectedItem = res
        End If

        err = ValueTable.ValueTable_GetStringProperty("HEADERCANONICALIZATION", res, False, hTable)
        ' Any value other than "relaxed", including an empty one, selects simple.
        optHeaderRelaxed.Checked = (res = "relaxed")
        optHeaderSimple.Checked = Not optHeaderRelaxed.Checked

        err = ValueTable.ValueTable_GetStringProperty("BODYCANONICALIZATION", res, False, hTable)
        optBodyRelaxed.Checked = (res = "relaxed")
        optBodySimple.Checked = Not optBodyRelaxed.Checked

        err = ValueTable.ValueTable_GetStringProperty("LIMITBODYHASHLENGTH", res, False, hTable)
        ' The checkbox is only changed when this call returns non-zero; "-1" clears it, any other
        ' value checks it and is parsed by CDec, so "2000" puts 2000 in the number box.
        If err <> 0 Then
            chkBodyLength.Checked = Not (res = "-1")
            If chkBodyLength.Checked Then
                numBodyLengthLimit.Value = CDec(res)
            End If
        End If

        err = ValueTable.ValueTable_GetStringProperty("INCLUDEUSERIDENTITY", res, False, hTable)
        chkUserIdentity.Checked = (res = "1")

        ' Read while the Options row is still current, before the row walk below moves the
        ' position.
        err = ValueTable.ValueTable_GetStringProperty("ACTIVESELECTOR", res, False, hTable)
        SetActiveSelector(res)

        ' Starts at the first row and moves forward until FindNextRow stops returning 1; rows
        ' whose SELECTORNAME read does not return 1 are not listed.
        err = ValueTable.ValueTable_FindFirstRow(hTable)
        Do While err = 1
            err = ValueTable.ValueTable_GetStringProperty("SELECTORNAME", res, False, hTable)
            If err = 1 Then
                lstSelectors.Items.Add(res)
            End If
            err = ValueTable.ValueTable_FindNextRow(hTable)
        Loop

        ' Applied after all values are loaded so the panel state matches the stored SIGN setting.
        EnableSignControls(chkSignOutgoing.Checked)
        err = ValueTable.ValueTable_Close(hTable)
        err = ValueTable.ValueTable_Free(hTable)
    End Sub

    ''' <summary>
    ''' Uses the caller's open handle and neither saves nor closes it; it moves to the selector's
    ''' row, reads its DNS TXT text into the controls and shows it with a "p=" tag appended when the
    ''' text has no "; p=". For example, "v=DKIM1; t=y; " is shown as "v=DKIM1; t=y; p=&lt;key&gt;;"
    ''' with the key read fresh from the key file.
    ''' </summary>
    Private Sub LoadSelectorSettings(ByVal postoffice As String, ByVal domain As String, ByVal selector As String, ByVal hTable As Long)
        Dim res As String = ""
        Dim err As Integer

        ' Selector fields
        ValueTable.ValueTable_SetRowByPropValue("SELECTORNAME", selector, hTable)
        err = ValueTable.ValueTable_GetStringProperty("DNS-TXT", res, False, hTable)

        ParseSelectorString(res)
        If Not res.Contains("; p=") Then
            res = res & "p=" & GetPublicKey(selector) & ";"
        End If
        txtOutput.Text = res

    End Sub

    ''' <summary>
    ''' Fields are cleared first, so a tag missing from this selector's text does not keep the
    ''' previous selector's value.
    ''' </summary>
    Private Sub ParseSelectorString(ByVal selectorStr As String)

        txtGranularity.Text = ""
        txtNotes.Text = ""
        chkTestMode.Checked = False

        Dim field As String
        ' The text is split on ";" and each piece on "="; only the text between the first and
        ' second "=" is used, so "n=a=b" gives notes "a".
        For Each field In selectorStr.Split(";")
            field = field.Trim(" ")
            ' Pieces without "=", such as the empty piece after the final ";", are skipped.
            If field.Split("=").Length >= 2 Then
                Select Case field.Split("=")(0)
                    Case "g"
                        txtGranularity.Text = field.Split("=")(1)
                    Case "n"
                        txtNotes.Text = field.Split("=")(1)
                    Case "k"
                        g_keySize = field.Split("=")(1)
                    Case "t"
                        ' Only the exact value "y" turns test mode on.
                        chkTestMode.Checked = (field.Split("=")(1) = "y")
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Switches every control in the sign panel, then reapplies the selection-based state; where
    ''' selector controls are in that panel too, the later call decides their state.
    ''' </summary>
    Private Sub EnableSignControls(ByVal bEnabled As Boolean)

        Dim c As Integer
        For c = 0 To pnlSignControls.Controls.Count - 1
            pnlSignControls.Controls(c).Enabled = bEnabled
        Next

        EnableSelectorControls(Not (lstSelectors.SelectedItem = Nothing))

    End Sub

    Private Sub chkSignOutgoing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSignOutgoing.CheckedChanged
        EnableSignControls(chkSignOutgoing.Checked)
    End Sub

    ''' <summary>
    ''' Saving is refused while signing is on and no selector is active; the longer message covers
    ''' the case where the active box is ticked but Update has not applied it.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If g_activeSelector IsNot Nothing AndAlso (g_activeSelector.Length = 0 And chkSignOutgoing.Checked) Then
            If chkActiveSelector.Checked Then
                MsgBox("One selector must be made active before outgoing messages can be signed. (Note: the ""Update"" button must be clicked to apply selector changes)", MsgBoxStyle.OkOnly, "Warning")
            Else
                MsgBox("One selector must be made active before outgoing messages can be signed.", MsgBoxStyle.OkOnly, "Warning")
            End If
            Return
        End If

        ' Only reached when the check above passes; the settings are saved before the dialog
        ' closes with OK.
        SaveSettings(g_postoffice, g_currentDomain)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selector fields can only be edited while a selector is selected.
    ''' </summary>
    Private Sub EnableSelectorControls(ByVal bEnable As Boolean)
        chkTestMode.Enabled = bEnable
        txtGranularity.Enabled = bEnable
        txtNotes.Enabled = bEnable

        ' Active selector fields
        chkActiveSelector.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' The list is drawn by this handler so the active selector can be shown in bold.
    ''' </summary>
    Private Sub lstSelectors_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstSelectors.DrawItem

        e.DrawBackground()

        Dim myBrush As Brush = Brushes.Black
        Dim myFont As Font = e.Font

        If e.Index >= 0 Then
            If lstSelectors.Items(e.Index) = g_activeSelector Then
                myFont = New Font(e.Font, FontStyle.Bold)
            End If
            e.Graphics.DrawString(lstSelectors.Items(e.Index).ToString(), myFont, myBrush, e.Bounds, StringFormat.GenericDefault)
            ' Only the bold font created above is disposed; e.Font belongs to the event and is
            ' left alone.
            If myFont IsNot e.Font Then myFont.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Opens the table only to load the selected row into the controls, then saves, closes and
    ''' frees it; LoadSelectorSettings itself writes nothing.
    ''' </summary>
    Private Sub lstSelectors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectors.SelectedIndexChanged

        Dim err As Long
        Dim hTable As Long

        err = ValueTable.ValueTable_OpenConfigFile(GetConfigFileName(g_currentDomain), hTable)
        If err <> 1 Then
            MsgBox("Error opening option value table.")
            Return
        End If

        If Not lstSelectors.SelectedItem = Nothing Then
            LoadSelectorSettings(g_postoffice, g_currentDomain, lstSelectors.SelectedItem, hTable)
            ' The active box shows whether this item is the stored active selector; ticking it has
            ' effect only through Update.
            chkActiveSelector.Checked = (lstSelectors.SelectedItem = g_activeSelector)
        End If

        err = ValueTable.ValueTable_Save(hTable)
        err = ValueTable.ValueTable_Close(hTable)
        err = ValueTable.ValueTable_Free(hTable)

        EnableSelectorControls(Not (lstSelectors.SelectedItem = Nothing))

        If lstSelectors.SelectedItem IsNot Nothing Then
            ' Shows the DNS name the TXT record goes under, e.g. "s1._domainkey.example.com".
            txtSelectorDomain.Text = lstSelectors.SelectedItem.ToString & "._domainkey." & g_currentDomain
        End If


    End Sub

    ''' <summary>
    ''' Combines selector and current domain, e.g. "s1" and "example.com" give "s1-example.com.key".
    ''' </summary>
    Private Function GetKeyFileName(ByVal selector As String) As String
        Return selector & "-" & g_currentDomain & ".key"
    End Function

    ''' <summary>
    ''' Returns the DKIM folder under the mail configuration directory with a trailing backslash, so
    ''' callers append the key file name directly.
    ''' </summary>
    Private Function GetKeyPath(Optional ByVal keyname As String = "") As String
        Return Common.GetMailConfigDirectory("") & "\DKIM\"
    End Function

    ''' <summary>
    ''' The order matters: the name is checked, the key is made with openssl and read back, the
    ''' Selector row is added, then selecting the new item and clicking Update writes its DNS TXT
    ''' text and fills the output box.
    ''' </summary>
    Private Sub cmdNewSelector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewSelector.Click

        Dim frmNewSelector As New NewSelector
        Dim kf As String
        Dim p As New Process()

        If frmNewSelector.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The name becomes part of a quoted file path on the openssl command line, so a
            ' quotation mark in it would break that argument.
            If frmNewSelector.txtSelectorName.Text.Contains("""") Then
                MsgBox("The selector name may not contain quotation marks.", MsgBoxStyle.OkOnly, "Error")
                Return
            End If

            lstSelectors.Items.Add(frmNewSelector.txtSelectorName.Text)
            kf = GetKeyFileName(frmNewSelector.txtSelectorName.Text)

            ' Create the directory if it doesn't exist
            If Not FileIO.FileSystem.DirectoryExists(GetKeyPath(kf)) Then
                FileIO.FileSystem.CreateDirectory(GetKeyPath(kf))
            End If

            ' Create the private key
            Try
                p.StartInfo.FileName = Common.GetApplicationDirectory() & "\openssl.exe"
                ' Writes an RSA private key to the quoted key path, with the selected key size as
                ' the last argument.
                p.StartInfo.Arguments = "genrsa -out """ & GetKeyPath(kf) & kf & """ " & frmNewSelector.optKeySize.SelectedItem
                p.StartInfo.UseShellExecute = False
                p.StartInfo.CreateNoWindow = True
                p.Start()
                ' Waiting lets the key file exist before GetPublicKey reads it.
                p.WaitForExit()
            Catch ex As Exception
                MsgBox("Error running openssl.exe. " & ex.Message, MsgBoxStyle.OkOnly, "Error")
                Return
            End Try
            ' Extract public key
            g_publicKey = GetPublicKey(frmNewSelector.txtSelectorName.Text)
            g_keySize = CType(frmNewSelector.optKeySize.SelectedItem, String)

            Dim hTable As Long
            Dim err As Long

            err = ValueTable.ValueTable_OpenConfigFile(GetConfigFileName(g_currentDomain), hTable)
            If err <> 1 Then
                MsgBox("Error opening option value table.")
                Return
            End If

            ' AddRow makes the new row current, so the two properties below are set on it.
            ValueTable.ValueTable_AddRow(hTable)
            err = ValueTable.ValueTable_SetStringProperty("SELECTORNAME", frmNewSelector.txtSelectorName.Text, hTable)
            err = ValueTable.ValueTable_SetStringProperty("TYPE", "Selector", hTable)
            err = ValueTable.ValueTable_Save(hTable)
            err = ValueTable.ValueTable_Close(hTable)
            err = ValueTable.ValueTable_Free(hTable)

            ' Selecting the item raises SelectedIndexChanged, loading its row, and gives Update
            ' the selected item it requires.
            lstSelectors.SetSelected(lstSelectors.Items.Count - 1, True)
            cmdUpdate.PerformClick()

            lstSelectors.SetSelected(lstSelectors.Items.Count - 1, True)

            ' A count of 1 means the list was empty before this add, so the new selector becomes
            ' active and the list is redrawn to show it in bold.
            If lstSelectors.Items.Count = 1 AndAlso lstSelectors.SelectedItem IsNot Nothing Then
                ' There was no active selector, and we have just added one
                SetActiveSelector(lstSelectors.SelectedItem)
                lstSelectors.Refresh()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs openssl to derive the public key from the selector's key file and returns the key body
    ''' as one line for the "p=" tag, or an empty string after showing a message when nothing was
    ''' produced.
    ''' </summary>
    Private Function GetPublicKey(ByVal selector As String) As String
        Dim publicKey As String
        Dim lines() As String
        Dim res As String
        Dim p As New Process()
        Dim kf As String

        publicKey = ""
        kf = GetKeyFileName(selector)

        ' Extract public key
        Try
            p.StartInfo.RedirectStandardOutput = True
            p.StartInfo.UseShellExecute = False
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.FileName = Common.GetApplicationDirectory() & "\openssl.exe"
            p.StartInfo.Arguments = "rsa -in """ & GetKeyPath(kf) & kf & """ -pubout -outform PEM"
            p.Start()
            ' Standard output is read to the end before WaitForExit so the process cannot block on
            ' a full output buffer.
            publicKey = p.StandardOutput.ReadToEnd
            p.WaitForExit()
        Catch ex As Exception
            MsgBox("Error running openssl.exe. " & ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try
        If publicKey.Length > 0 Then
            ' Pieces containing the BEGIN or END marker are dropped and the rest are joined with
            ' CR and LF removed, leaving only the key body.
            lines = publicKey.Split(vbCr)
            res = ""
            For Each line As String In lines
                If Not line.Contains("-----BEGIN PUBLIC KEY-----") And Not line.Contains("-----END PUBLIC KEY-----") Then
                    res = res & line.Replace(vbLf, "").Replace(vbCr, "")
                End If
            Next
            publicKey = res
        Else
            MsgBox("There was an error generating the public key for this selector", MsgBoxStyle.OkOnly, "Error")
        End If
        Return publicKey
    End Function

    ''' <summary>
    ''' Builds the selector's DNS TXT text from the controls; e.g. test mode on, granularity "*" and
    ''' notes "x" give "v=DKIM1; t=y; g=*; n=x; ". No "p=" tag is stored, because
    ''' LoadSelectorSettings appends it when showing the text.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        Dim res As String
        Dim hTable As Long
        Dim err As Long
        Dim selectorString As String = ""

        If lstSelectors.SelectedItem IsNot Nothing Then

            err = ValueTable.ValueTable_OpenConfigFile(GetConfigFileName(g_currentDomain), hTable)
            If err <> 1 Then
                MsgBox("Error opening option value table.")
                Return
            End If

            'Selector n=soc0316; g=*; k=rsa;
            res = "v=DKIM1; "
            If chkTestMode.Checked Then
                res = res & "t=y; "
            End If
            If txtGranularity.Text.Length > 0 Then
                res = res & "g=" & txtGranularity.Text & "; "
            End If
            If txtNotes.Text.Length > 0 Then
                res = res & "n=" & txtNotes.Text & "; "
            End If

            selectorString = res
            err = ValueTable.ValueTable_SetRowByPropValue("SELECTORNAME", lstSelectors.SelectedItem, hTable)
            ' The text is only written when the selector's row was found.
            If err = 1 Then err = ValueTable.ValueTable_SetStringProperty("DNS-TXT", selectorString, hTable)

            ' The active box takes effect here, not when it is ticked.
            If chkActiveSelector.Checked Then
                SetActiveSelector(lstSelectors.SelectedItem)
            End If

            ' Update/write options row so reg/ini file has some settings
            err = ValueTable.ValueTable_SetRowByPropValue("TYPE", "Options", hTable)
            If err <> 1 Then
                err = ValueTable.ValueTable_AddRow(hTable)
                err = ValueTable.ValueTable_SetStringProperty("TYPE", "Options", hTable)
            End If
            res = GetKeyFileName(g_activeSelector)
            err = ValueTable.ValueTable_SetStringProperty("KEYFILE", res, hTable)

            res = g_activeSelector
            err = ValueTable.ValueTable_SetStringProperty("ACTIVESELECTOR", res, hTable)

            ' Moves back to the selector's row and reloads it, refreshing the output box with the
            ' text just written.
            LoadSelectorSettings(g_postoffice, g_currentDomain, lstSelectors.SelectedItem, hTable)

            err = ValueTable.ValueTable_Save(hTable)
            err = ValueTable.ValueTable_Close(hTable)
            err = ValueTable.ValueTable_Free(hTable)

        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes the selected selector's key file, table row and list entry after confirmation; a key
    ''' file that cannot be deleted does not stop the rest.
    ''' </summary>
    Private Sub cmdDeleteSelector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteSelector.Click

        Dim hTable As Long

        If Me.lstSelectors.SelectedItems.Count > 0 Then

            If MsgBox("Are you sure you want to delete this selector?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then

                Try
                    FileIO.FileSystem.DeleteFile(GetKeyPath() & GetKeyFileName(lstSelectors.SelectedItem))
                Catch ex As Exception
                    ' File could not be deleted ... ignore for now...
                End Try

                ' Only the field is cleared here; the stored ACTIVESELECTOR changes when OK or
                ' Update next writes the Options row.
                If lstSelectors.SelectedItem = g_activeSelector Then
                    ' Remove the active selector
                    SetActiveSelector("")
                End If

                Dim err As Long
                err = ValueTable.ValueTable_OpenConfigFile(GetConfigFileName(g_currentDomain), hTable)
                If err <> 1 Then
                    MsgBox("Error opening option value table.")
                    Return
                End If
                err = ValueTable.ValueTable_SetRowByPropValue("SELECTORNAME", lstSelectors.SelectedItem, hTable)
                ' The row is deleted only when the selector's row was found and made current.
                If err = 1 Then err = ValueTable.ValueTable_DeleteRow(hTable)
                err = ValueTable.ValueTable_Save(hTable)

                err = ValueTable.ValueTable_Close(hTable)
                err = ValueTable.ValueTable_Free(hTable)

                lstSelectors.Items.Remove(lstSelectors.SelectedItem)
                txtSelectorDomain.Text = ""
                txtOutput.Text = ""
            End If
        End If

    End Sub

    Private Sub cmdChooseDomain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmDomainSelect.ShowDialog()
    End Sub

    Private Sub chkBodyLength_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBodyLength.CheckedChanged
        numBodyLengthLimit.Enabled = chkBodyLength.Checked
    End Sub

    ''' <summary>
    ''' Only sets the field; callers refresh the list to redraw the bold item, and Update or OK
    ''' stores it.
    ''' </summary>
    Private Sub SetActiveSelector(ByVal selector As String)
        g_activeSelector = selector
    End Sub

    ''' <summary>
    ''' The tooltip names the DNS record to paste into, built from the selected item and current
    ''' domain.
    ''' </summary>
    Private Sub txtOutput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutput.TextChanged
        If txtOutput.TextLength > 0 Then
            ToolTip1.SetToolTip(txtOutput, "Copy this text into the DNS text record " & lstSelectors.SelectedItem & "._domainkey." & g_currentDomain)
        Else
            ToolTip1.SetToolTip(txtOutput, "")
        End If
    End Sub

    Private Sub chkActiveSelector_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActiveSelector.CheckedChanged
    End Sub

    Private Sub cmdSetActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetActive.Click
        If Not lstSelectors.SelectedItem Is Nothing Then
            SetActiveSelector(lstSelectors.SelectedItem)
            lstSelectors.Refresh
        End If
    End Sub
End Class
