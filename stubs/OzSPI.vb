' Stand-in for the maker's OzSPI picture plug-in loader (Susie plug-ins), which can't be had.
' No plug-in exists on this machine; GetPicture reads the formats GDI+ knows.
Namespace OzSPI
    Public Class OzSpi
        Public Function GetPicture(ByVal path As String) As Bitmap
            Using fs As IO.Stream = IO.File.OpenRead(path), img As Image = Image.FromStream(fs)
                Return New Bitmap(img)
            End Using
        End Function
    End Class
End Namespace
