Partial Module modPUBLICO

    ''' <summary>
    ''' An image as a WPF image (the access viewer shows the system's logo with it). Built against
    ''' the WPF reference assemblies; only a WPF program calls it.
    ''' </summary>
    Public Function ConverterBitmapEmBitmapImage(ByVal Imagem As Image) As System.Windows.Media.Imaging.BitmapImage
        Dim ms As New IO.MemoryStream()
        Imagem.Save(ms, Imaging.ImageFormat.Png)
        ms.Position = 0

        Dim bi As New System.Windows.Media.Imaging.BitmapImage()
        bi.BeginInit()
        bi.StreamSource = ms
        bi.EndInit()
        Return bi
    End Function

End Module
