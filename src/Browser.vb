''' <summary>
''' Hands a web address to the system's browser.
''' </summary>
Module Browser
    Public Sub OpenAddress(ByVal Address As String)
        Try
            System.Diagnostics.Process.Start(Address)
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono's shell execute finds xdg-open but never runs it, so the address goes to it directly.
            System.Diagnostics.Process.Start("xdg-open", Address)
        End Try
    End Sub
End Module
