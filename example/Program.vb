' The host's part: FileOpenEx's start. "about" shows the credits; any other argument is the Filter.
Module Program
    Sub Main(ByVal args() As String)
        ' As a host form does: the container disposes the component with itself.
        Dim host As New System.ComponentModel.Container
        Dim dialog As New FileOpenEx.FileOpenEx(host)
        If args.Length > 0 AndAlso args(0) = "about" Then
            dialog.About()
        Else
            If args.Length > 0 Then dialog.Filter = args(0)
            dialog.ShowOpen()
            Console.WriteLine(dialog.File)
        End If
        host.Dispose()
    End Sub
End Module
