' Dialog that accepts a new selector name and key size only when both are valid and the name is
' unused. OK checks in order: a name is given, it passes a filename pattern, and a key size is
' chosen. It then opens the current domain's config value table, rejects a name already present,
' and closes and frees the handle on both exits.
Imports System.Text.RegularExpressions
Imports MailEnable.Administration.ValueTable

Public Class NewSelector

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim l_returnCode, l_valueTableHandle As Long
        ' Matches a double quote, <, >, |, ?, :, /, * or ;, or leading or trailing whitespace, so
        ' "dk:1" and " dk1" are rejected.
        Dim l_invalidFilenameRegex As New Regex("[""<>|?:\/*;]|(\s$)|(^\s)")

        If (txtSelectorName.Text.Length = 0) Then
            MsgBox("Please enter a name for the selector")
            Exit Sub
        End If

        If l_invalidFilenameRegex.IsMatch(txtSelectorName.Text) Then
            MsgBox("The selector name must be a valid filename without semi-colons or leading/trailing spaces.")
            Exit Sub
        End If

        If optKeySize.SelectedItem = Nothing Then
            MsgBox("Please choose a key size")
            Exit Sub
        End If


        l_returnCode = ValueTable_OpenConfigFile(frmDKSetup.GetConfigFileName(frmDKSetup.g_currentDomain), l_valueTableHandle)
        ' Only 1 counts as opened; any other code exits before any handle cleanup.
        If (l_returnCode <> 1) Then
            MsgBox("Error opening option value table.")
            Exit Sub
        End If

        ' A return code of 1 means a row with this SELECTORNAME already exists in the domain's
        ' configuration; any other code is taken to mean the name is free.
        l_returnCode = ValueTable_SetRowByPropValue("SELECTORNAME", txtSelectorName.Text, l_valueTableHandle)
        If (l_returnCode = 1) Then
            MsgBox("That selector already exists: please choose a different name.")
            l_returnCode = ValueTable_Close(l_valueTableHandle)
            l_returnCode = ValueTable_Free(l_valueTableHandle)
            Exit Sub
        End If

        l_returnCode = ValueTable_Close(l_valueTableHandle)
        l_returnCode = ValueTable_Free(l_valueTableHandle)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()


    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NewSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Preselects the first key size.
        optKeySize.SelectedIndex = 0
    End Sub
End Class
