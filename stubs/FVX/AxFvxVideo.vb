' Stand-in for the ActiveX video (camera) control. There is no camera: the config file's line
' "Image=<path of a .bmp>" names the frame that this camera delivers, read anew at each grab.
' A relative path is taken from the config file's folder. The frame size is learned when the
' camera opens and at each good read.
Namespace AxFVXCOMVIDEOLib

    Public Class AxFvxVideo
        Inherits AxFVXCOMLib.AxFvxControl

        Private Const ERR_CONF As Integer = 2001
        Private Const ERR_FRAME As Integer = 2002
        Private Const ERR_CLOSED As Integer = 2003

        Private m_FramePath As String
        Private m_Width, m_Height As Integer

        Public Property VideoConfFile As String = ""

        Public Sub OpenDevice()
            Dim FramePath As String = Nothing
            Try
                For Each Line As String In IO.File.ReadAllLines(VideoConfFile)
                    Dim Pair As String() = Line.Split(New Char() {"="c}, 2)
                    If Pair.Length = 2 AndAlso Pair(0).Trim().Equals("Image", StringComparison.OrdinalIgnoreCase) Then
                        FramePath = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(VideoConfFile)), Pair(1).Trim())
                    End If
                Next
            Catch ex As Exception
                Fail(ERR_CONF, ex.Message)
            End Try
            If FramePath Is Nothing Then Fail(ERR_CONF, "The config file names no Image.")
            m_FramePath = FramePath
            ReadFrame(0, 0)
        End Sub

        ''' <summary>Sizes the image to the camera's frame size, without reading a frame.</summary>
        Public Sub ChangeImageSize(ByVal Image As Object)
            If m_FramePath Is Nothing Then Fail(ERR_CLOSED, "The device is not open.")
            CType(Image, AxFVXCOMIMAGELib.AxFvxImage).ResizeImage(m_Width, m_Height)
            Succeed()
        End Sub

        ''' <summary>Copies the camera's current frame into the image.</summary>
        Public Sub GrabSync(ByVal Image As Object)
            Dim Width, Height As Integer
            Dim Grey As Byte() = ReadFrame(Width, Height)
            CType(Image, AxFVXCOMIMAGELib.AxFvxImage).SetImage(Width, Height, Grey, 8)
        End Sub

        Public Sub CloseDevice()
            m_FramePath = Nothing
        End Sub

        Private Function ReadFrame(ByRef Width As Integer, ByRef Height As Integer) As Byte()
            If m_FramePath Is Nothing Then Fail(ERR_CLOSED, "The device is not open.")
            Dim Grey As Byte() = Nothing
            Try
                Grey = AxFVXCOMIMAGELib.BitmapFile.Read(m_FramePath, Width, Height, 0)
            Catch ex As Exception
                Fail(ERR_FRAME, ex.Message)
            End Try
            m_Width = Width
            m_Height = Height
            Succeed()
            Return Grey
        End Function
    End Class

End Namespace
