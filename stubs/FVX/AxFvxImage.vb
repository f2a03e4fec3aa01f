' Stand-in for the ActiveX image control: holds one 8-bit grey image in memory.
Namespace FVXCOMIMAGELib
    Public Enum FVXIMAGE_IMAGE_TYPE
        FVXIMAGE_IMAGE_TYPE_MONO = 0
    End Enum
End Namespace

Namespace AxFVXCOMIMAGELib

    Public Class AxFvxImage
        Inherits AxFVXCOMLib.AxFvxControl

        Private m_Width As Integer = 512
        Private m_Height As Integer = 480
        Friend Pixels As Byte() = New Byte(512 * 480 - 1) {}

        ''' <summary>The image object that the other controls take.</summary>
        Public Function GetOcx() As Object
            Return Me
        End Function

        ''' <summary>The depth of the loaded file; the pixels themselves are always 8-bit, so setting
        ''' 8 is the whole conversion.</summary>
        Public Property BitPerPixel As Integer = 8

        ''' <summary>The pixels are always kept as grey levels.</summary>
        Public Property ImageType As FVXCOMIMAGELib.FVXIMAGE_IMAGE_TYPE

        Public Property ImageWidth As Integer
            Get
                Return m_Width
            End Get
            Set(ByVal value As Integer)
                ResizeImage(value, m_Height)
            End Set
        End Property

        Public Property ImageHeight As Integer
            Get
                Return m_Height
            End Get
            Set(ByVal value As Integer)
                ResizeImage(m_Width, value)
            End Set
        End Property

        Friend Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Byte
            Return Pixels(y * m_Width + x)
        End Function

        ''' <summary>Changes the size, keeping the pixels that stay inside; new ones are black.</summary>
        Friend Sub ResizeImage(ByVal Width As Integer, ByVal Height As Integer)
            Dim NewPixels As Byte() = New Byte(Width * Height - 1) {}
            For y As Integer = 0 To System.Math.Min(Height, m_Height) - 1
                Array.Copy(Pixels, y * m_Width, NewPixels, y * Width, System.Math.Min(Width, m_Width))
            Next
            SetImage(Width, Height, NewPixels, BitPerPixel)
        End Sub

        Friend Sub SetImage(ByVal Width As Integer, ByVal Height As Integer, ByVal NewPixels As Byte(), ByVal Depth As Integer)
            m_Width = Width
            m_Height = Height
            Pixels = NewPixels
            BitPerPixel = Depth
            ImageType = FVXCOMIMAGELib.FVXIMAGE_IMAGE_TYPE.FVXIMAGE_IMAGE_TYPE_MONO
        End Sub
    End Class

    ''' <summary>Reads and writes the .bmp files that the file-access and video stand-ins use.</summary>
    Friend Module BitmapFile

        ''' <summary>Reads a .bmp of any depth as grey levels, giving its size and the file's depth.</summary>
        Friend Function Read(ByVal Path As String, ByRef Width As Integer, ByRef Height As Integer, ByRef Depth As Integer) As Byte()
            Using Bmp As New Bitmap(Path)
                Width = Bmp.Width
                Height = Bmp.Height
                Depth = Image.GetPixelFormatSize(Bmp.PixelFormat)
                Dim Data As Imaging.BitmapData = Bmp.LockBits(New Rectangle(0, 0, Width, Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
                Dim Argb As Byte() = New Byte(Data.Stride * Height - 1) {}
                System.Runtime.InteropServices.Marshal.Copy(Data.Scan0, Argb, 0, Argb.Length)
                Bmp.UnlockBits(Data)
                Dim Grey As Byte() = New Byte(Width * Height - 1) {}
                For y As Integer = 0 To Height - 1
                    For x As Integer = 0 To Width - 1
                        Dim i As Integer = y * Data.Stride + x * 4
                        Grey(y * Width + x) = CByte((CInt(Argb(i)) * 29 + CInt(Argb(i + 1)) * 150 + CInt(Argb(i + 2)) * 77 + 128) >> 8)
                    Next
                Next
                Return Grey
            End Using
        End Function

        ''' <summary>Reads a .bmp of any depth into the image, which then reports the file's depth.</summary>
        Friend Sub Load(ByVal Path As String, ByVal Target As AxFvxImage)
            Dim Width, Height, Depth As Integer
            Dim Grey As Byte() = Read(Path, Width, Height, Depth)
            Target.SetImage(Width, Height, Grey, Depth)
        End Sub

        ''' <summary>Writes the image as an 8-bit grey .bmp with a grey palette.</summary>
        Friend Sub Save(ByVal Path As String, ByVal Image As AxFvxImage)
            Dim Width As Integer = Image.ImageWidth, Height As Integer = Image.ImageHeight
            Dim Stride As Integer = (Width + 3) And Not 3
            Dim Offset As Integer = 14 + 40 + 256 * 4
            Using Writer As New IO.BinaryWriter(IO.File.Create(Path))
                Writer.Write(New Byte() {AscW("B"c), AscW("M"c)})
                Writer.Write(Offset + Stride * Height)
                Writer.Write(0)
                Writer.Write(Offset)
                Writer.Write(40)
                Writer.Write(Width)
                Writer.Write(Height)
                Writer.Write(CShort(1))
                Writer.Write(CShort(8))
                Writer.Write(0)
                Writer.Write(Stride * Height)
                Writer.Write(3780)
                Writer.Write(3780)
                Writer.Write(256)
                Writer.Write(0)
                For i As Integer = 0 To 255
                    Writer.Write(New Byte() {CByte(i), CByte(i), CByte(i), 0})
                Next
                Dim Row As Byte() = New Byte(Stride - 1) {}
                For y As Integer = Height - 1 To 0 Step -1
                    Array.Copy(Image.Pixels, y * Width, Row, 0, Width)
                    Writer.Write(Row)
                Next
            End Using
        End Sub
    End Module

End Namespace
