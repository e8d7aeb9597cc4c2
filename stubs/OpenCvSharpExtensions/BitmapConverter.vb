' Stand-in for OpenCvSharp4.Extensions (OpenCvSharp.Extensions.BitmapConverter), which is not
' served: only the member the program calls, Mat.ToBitmap. It hands the frame on to OpenCvSharp,
' which encodes it as BMP, and reads that back as a System.Drawing.Bitmap.
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports OpenCvSharp

Public Module BitmapConverter

    ''' <summary>A new Bitmap holding a copy of the frame's pixels.</summary>
    <Extension>
    Public Function ToBitmap(src As Mat) As Bitmap
        Using ms As New IO.MemoryStream(src.ToBytes(".bmp")), encoded As New Bitmap(ms)
            ' Copied so that the bitmap does not depend on the stream, which closes here.
            Return New Bitmap(encoded)
        End Using
    End Function

End Module
