Imports System.IO

''' <summary>Loads the schema afresh (stubs/sqlserver/start) before a test class runs.</summary>
Public Class DatabaseFixture

    Public Sub New()
        Dim root = New DirectoryInfo(AppContext.BaseDirectory)
        ' The loop walks up from the test binaries' folder until a parent holds the schema start
        ' script.
        While Not File.Exists(Path.Combine(root.FullName, "stubs", "sqlserver", "start"))
            root = root.Parent
        End While
        Using p = Process.Start(New ProcessStartInfo("bash", Path.Combine(root.FullName, "stubs", "sqlserver", "start")) With {.RedirectStandardError = True})
            ' Standard error is read to its end before WaitForExit, so a full pipe cannot stall
            ' the script. Its text goes into the exception when the script exits with a nonzero
            ' code.
            Dim errors = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("stubs/sqlserver/start failed: " & errors)
        End Using
    End Sub

End Class
