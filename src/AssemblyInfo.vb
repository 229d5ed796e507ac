' The site's version, as the audit log records it.
Public Class AssemblyInfo

    Public Shared Function GetVersionNumber() As String
        Return GetType(AssemblyInfo).Assembly.GetName().Version.ToString()
    End Function

End Class
