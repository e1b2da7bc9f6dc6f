' Stand-in for the mail server's administration library (see README.md): a value table is the
' rows of one file of the config folder, each row a set of named string properties. The file is
' plain text: a "NAME=value" line a property, a blank line after each row. Every call returns 1
' for success, else 0.
Public Module ValueTable

    Private Class Table
        Public FileName As String
        Public Rows As New List(Of Dictionary(Of String, String))
        Public CurrentRow As Integer = -1
    End Class

    Private ReadOnly g_tables As New Dictionary(Of Long, Table)
    Private g_lastHandle As Long

    ''' <summary>
    ''' Reads the file into a table behind a new handle, with no current row. A file not there yet
    ''' is an empty table; a file that can't be read, or a missing config folder, returns 0.
    ''' </summary>
    Public Function ValueTable_OpenConfigFile(ByVal fileName As String, ByRef handle As Long) As Long
        Dim configDirectory As String = Common.GetMailConfigDirectory("")
        Dim t As New Table With {.FileName = Path.Combine(configDirectory, fileName)}
        If Not Directory.Exists(configDirectory) Then
            Return 0
        End If
        Try
            If File.Exists(t.FileName) Then
                Dim row As Dictionary(Of String, String) = Nothing
                For Each line As String In File.ReadAllLines(t.FileName)
                    If line.Length = 0 Then
                        row = Nothing
                    Else
                        If row Is Nothing Then
                            row = New Dictionary(Of String, String)
                            t.Rows.Add(row)
                        End If
                        Dim separator As Integer = line.IndexOf("="c)
                        row(line.Substring(0, separator)) = line.Substring(separator + 1)
                    End If
                Next
            End If
        Catch ex As Exception
            Return 0
        End Try
        g_lastHandle += 1
        handle = g_lastHandle
        g_tables(handle) = t
        Return 1
    End Function

    Public Function ValueTable_AddRow(ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        t.Rows.Add(New Dictionary(Of String, String))
        t.CurrentRow = t.Rows.Count - 1
        Return 1
    End Function

    ''' <summary>
    ''' Makes the first row whose property holds the value current; where none does, returns 0
    ''' and leaves the current row.
    ''' </summary>
    Public Function ValueTable_SetRowByPropValue(ByVal name As String, ByVal value As String, ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        For r As Integer = 0 To t.Rows.Count - 1
            If t.Rows(r).ContainsKey(name) AndAlso t.Rows(r)(name) = value Then
                t.CurrentRow = r
                Return 1
            End If
        Next
        Return 0
    End Function

    Public Function ValueTable_SetStringProperty(ByVal name As String, ByVal value As String, ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        If t.CurrentRow < 0 Then
            Return 0
        End If
        t.Rows(t.CurrentRow)(name) = value
        Return 1
    End Function

    ''' <summary>
    ''' Gives the current row's value and 1, or "" and 0 where it has none. The flag changes
    ''' nothing here.
    ''' </summary>
    Public Function ValueTable_GetStringProperty(ByVal name As String, ByRef value As String, ByVal flag As Boolean, ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        value = ""
        If t.CurrentRow < 0 OrElse Not t.Rows(t.CurrentRow).ContainsKey(name) Then
            Return 0
        End If
        value = t.Rows(t.CurrentRow)(name)
        Return 1
    End Function

    Public Function ValueTable_FindFirstRow(ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        If t.Rows.Count = 0 Then
            Return 0
        End If
        t.CurrentRow = 0
        Return 1
    End Function

    Public Function ValueTable_FindNextRow(ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        If t.CurrentRow + 1 >= t.Rows.Count Then
            Return 0
        End If
        t.CurrentRow += 1
        Return 1
    End Function

    ''' <summary>
    ''' Removes the current row; none is current after it.
    ''' </summary>
    Public Function ValueTable_DeleteRow(ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        If t.CurrentRow < 0 Then
            Return 0
        End If
        t.Rows.RemoveAt(t.CurrentRow)
        t.CurrentRow = -1
        Return 1
    End Function

    Public Function ValueTable_Save(ByVal handle As Long) As Long
        Dim t As Table = g_tables(handle)
        Dim text As New System.Text.StringBuilder
        For Each row As Dictionary(Of String, String) In t.Rows
            For Each p As KeyValuePair(Of String, String) In row
                text.AppendLine(p.Key & "=" & p.Value)
            Next
            text.AppendLine()
        Next
        Try
            File.WriteAllText(t.FileName, text.ToString())
        Catch ex As Exception
            Return 0
        End Try
        Return 1
    End Function

    Public Function ValueTable_Close(ByVal handle As Long) As Long
        Return ValueTable_Free(handle)
    End Function

    Public Function ValueTable_Free(ByVal handle As Long) As Long
        If g_tables.Remove(handle) Then
            Return 1
        End If
        Return 0
    End Function

End Module
