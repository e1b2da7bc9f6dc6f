Imports MailEnable.Administration

''' <summary>
''' Lists the domains from the administration library and hands the chosen one to frmDKSetup's
''' default instance through g_currentDomain.
''' </summary>
Public Class frmDomainSelect

    Private Sub frmDomainSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obDomain As New MailEnable.Administration.Domain

        ' Clearing first keeps a second load from listing every domain twice.
        lstDomains.Items.Clear()
        lstDomains.Items.AddRange(obDomain.GetDomainNames())
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' With no domain chosen g_currentDomain stays empty, and frmDKSetup_Load ends the program.
        If lstDomains.SelectedItem IsNot Nothing Then
            ' The items are the strings GetDomainNames returned, so the selected item is a domain
            ' name.
            frmDKSetup.g_currentDomain = lstDomains.SelectedItem
        End If

        ' OK is returned even when nothing was selected.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
