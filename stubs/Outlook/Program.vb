' Stand-in for Outlook (a host program that can't be had here): starts the host window with an
' add-in and a folder of sample mails.
Namespace OutlookHost

    Public Module Program

        ''' <summary>OutlookHost.exe add-in.dll mail-folder [sent-folder]</summary>
        Public Sub Main(ByVal Args As String())
            If Args.Length < 2 Then
                Console.Error.WriteLine("usage: OutlookHost.exe <add-in assembly> <folder of sample mails> [<folder for sent mails>]")
                Environment.Exit(2)
            End If
            Dim sSent As String = If(Args.Length > 2, Args(2), IO.Path.Combine(Environment.CurrentDirectory, "Sent Items"))
            Application.Run(New HostForm(IO.Path.GetFullPath(Args(0)), IO.Path.GetFullPath(Args(1)), IO.Path.GetFullPath(sSent)))
        End Sub

    End Module

End Namespace
