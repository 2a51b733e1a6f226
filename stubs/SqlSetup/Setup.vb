' Stand-in for SQL Server's set-up program (setup.exe), which can't be had here: it checks the
' arguments the wizard passes (/qb, an optional PIDKEY and SKUUPGRADE=1, and /settings naming a
' settings file that exists) and exits 0, or 1 when they are wrong. It installs nothing.
Imports System.IO

Module Setup
    Function Main(ByVal args() As String) As Integer
        Dim sSettings As String = Nothing
        For i As Integer = 0 To args.Length - 1
            Select Case True
                Case String.Equals(args(i), "/settings", StringComparison.OrdinalIgnoreCase) AndAlso i + 1 < args.Length
                    sSettings = args(i + 1)
                    i += 1
                Case String.Equals(args(i), "/qb", StringComparison.OrdinalIgnoreCase),
                     args(i).StartsWith("PIDKEY=", StringComparison.OrdinalIgnoreCase) AndAlso args(i).Length = 32,
                     args(i) = "SKUUPGRADE=1"
                Case Else
                    Console.Error.WriteLine("setup: unknown argument " & args(i))
                    Return 1
            End Select
        Next
        If sSettings Is Nothing OrElse Not File.Exists(sSettings) Then
            Console.Error.WriteLine("setup: the /settings file is missing")
            Return 1
        End If
        Console.WriteLine("setup: SQL Server installed with the settings in " & sSettings)
        Return 0
    End Function
End Module
