' Stand-in for the ActiveX file-access control: reads and writes .bmp files.
Namespace AxFVXCOMFILEACCESSLib

    Public Class AxFvxFileAccess
        Inherits AxFVXCOMLib.AxFvxControl

        Private Const ERR_READ As Integer = 3001
        Private Const ERR_WRITE As Integer = 3002

        Public Property FilePath As String = ""

        ''' <summary>Reads the .bmp at FilePath, of any depth, into the image.</summary>
        Public Sub LoadBitmap(ByVal Image As Object)
            Try
                AxFVXCOMIMAGELib.BitmapFile.Load(FilePath, CType(Image, AxFVXCOMIMAGELib.AxFvxImage))
            Catch ex As Exception
                Fail(ERR_READ, ex.Message)
            End Try
            Succeed()
        End Sub

        ''' <summary>Writes the image to FilePath as an 8-bit grey .bmp.</summary>
        Public Sub SaveBitmap(ByVal Image As Object)
            Try
                AxFVXCOMIMAGELib.BitmapFile.Save(FilePath, CType(Image, AxFVXCOMIMAGELib.AxFvxImage))
            Catch ex As Exception
                Fail(ERR_WRITE, ex.Message)
            End Try
            Succeed()
        End Sub
    End Class

End Namespace
