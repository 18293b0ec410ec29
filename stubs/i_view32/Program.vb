' Stand-in for Tools\i_view32.exe, the Windows image viewer that the converter calls to split an
' animated GIF. Only the call the converter makes is handled:
'   i_view32.exe "<gif>" /extract=("<folder>",png) /cmdexit
' Every frame of the GIF is written into <folder> as <name>_0001.png, <name>_0002.png ... so that
' the frames sort in their order.
Imports System.Drawing.Imaging

Module Program

    Function Main(ByVal args As String()) As Integer
        ' The GIF comes first, then the options.
        Dim source As String = If(args.Length > 0, args(0), Nothing)
        Dim dossier As String = Nothing
        For Each arg As String In args
            If arg.StartsWith("/extract=(", StringComparison.OrdinalIgnoreCase) Then
                ' What stands between the parentheses: the folder, a comma, the format.
                Dim liste As String = arg.Substring(10).TrimEnd(")"c)
                dossier = liste.Substring(0, liste.LastIndexOf(","c)).Trim(""""c)
            End If
        Next
        If source Is Nothing OrElse dossier Is Nothing Then
            Console.Error.WriteLine("usage: i_view32 ""<gif>"" /extract=(""<folder>"",png) /cmdexit")
            Return 1
        End If

        Dim nom As String = Path.GetFileNameWithoutExtension(source)
        Using gif As Image = Image.FromFile(source)
            Dim temps As New FrameDimension(gif.FrameDimensionsList(0))
            For i As Integer = 0 To gif.GetFrameCount(temps) - 1
                gif.SelectActiveFrame(temps, i)
                Using image As New Bitmap(gif)
                    image.Save(Path.Combine(dossier, nom & "_" & (i + 1).ToString("0000") & ".png"), ImageFormat.Png)
                End Using
            Next
        End Using
        Return 0
    End Function

End Module
