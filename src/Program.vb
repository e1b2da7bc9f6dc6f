Module Program

    ' The form runs as its default instance, which NewSelector and frmDomainSelect reach as
    ' frmDKSetup.
    Sub Main()
        Application.Run(My.Forms.frmDKSetup)
    End Sub

End Module
