' Stand-in for the mail server's administration library (see README.md): the mail server's
' domains, listed in Domains.txt of the config folder, one "domain,post office" a line.
Public Class Domain
    Public DomainName As String = ""
    Public Host As String = ""
    Public AccountName As String = ""
    Public AliasName As String = ""
    Public Status As Long
    Public DomainRedirectionStatus As Long
    Public DomainRedirectionHosts As String = ""

    ''' <summary>
    ''' Returns 1 and sets AccountName to the domain's post office where DomainName is listed,
    ''' else 0.
    ''' </summary>
    Public Function GetDomain() As Long
        Dim domains As Dictionary(Of String, String) = ReadDomainList()
        If DomainName Is Nothing OrElse Not domains.ContainsKey(DomainName) Then
            Return 0
        End If
        AccountName = domains(DomainName)
        Return 1
    End Function

    ''' <summary>
    ''' The names of the listed domains.
    ''' </summary>
    Public Function GetDomainNames() As String()
        Return ReadDomainList().Keys.ToArray()
    End Function

    Private Function ReadDomainList() As Dictionary(Of String, String)
        Dim domains As New Dictionary(Of String, String)
        Dim listFile As String = Path.Combine(Common.GetMailConfigDirectory(""), "Domains.txt")
        If File.Exists(listFile) Then
            For Each line As String In File.ReadAllLines(listFile)
                Dim fields() As String = line.Split(","c)
                If fields.Length = 2 Then
                    domains(fields(0).Trim()) = fields(1).Trim()
                End If
            Next
        End If
        Return domains
    End Function
End Class
