''' <summary>
''' Hands a file or a web address to the program the system associates with it.
''' </summary>
Module AssociatedProgram

    ''' <summary>
    ''' Any failure, such as no association, is ignored. Mono 6.8 finds xdg-open for a data file
    ''' or an address but never starts it, so a failed start is retried with xdg-open by name.
    ''' </summary>
    Public Sub Open(ByVal Target As String)
        Try
            System.Diagnostics.Process.Start(Target)
        Catch
            Try
                System.Diagnostics.Process.Start("xdg-open", """" & Target & """")
            Catch
            End Try
        End Try
    End Sub
End Module
