' Stand-in for Tools\img_cvt.exe, the Windows program that the converter calls to turn one image
' into the clock's raw colour format. Only the call the converter makes is handled:
'   img_cvt.exe -i "<image>" -f 4
' Beside the image it writes <name>_RGB332\<name>.raw, one byte a pixel (RRRGGGBB), rows from top
' to bottom, and <name>_RGB332\<name>.rawh, the frame's header: its name, width and height.

Module Program

    Function Main(ByVal args As String()) As Integer
        Dim source As String = Nothing
        For i As Integer = 0 To args.Length - 2
            If args(i) = "-i" Then source = args(i + 1)
        Next
        If source Is Nothing Then
            Console.Error.WriteLine("usage: img_cvt -i ""<image>"" -f 4")
            Return 1
        End If

        Dim nom As String = Path.GetFileNameWithoutExtension(source)
        Dim dossier As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(source)), nom & "_RGB332")
        Directory.CreateDirectory(dossier)
        Using image As New Bitmap(source)
            Dim octets(image.Width * image.Height - 1) As Byte
            For y As Integer = 0 To image.Height - 1
                For x As Integer = 0 To image.Width - 1
                    Dim c As Color = image.GetPixel(x, y)
                    octets(y * image.Width + x) = CByte((c.R And &HE0) Or ((c.G And &HE0) >> 3) Or (c.B >> 6))
                Next
            Next
            File.WriteAllBytes(Path.Combine(dossier, nom & ".raw"), octets)
            File.WriteAllText(Path.Combine(dossier, nom & ".rawh"), nom & " " & image.Width & " " & image.Height & vbCrLf)
        End Using
        Return 0
    End Function

End Module
