' Stand-in for the ActiveX performance counter control: a stopwatch.
Namespace AxFVXCOMPERFORMANCECOUNTERLib

    Public Class AxFvxPerformanceCounter
        Inherits AxFVXCOMLib.AxFvxControl

        Private m_Watch As New System.Diagnostics.Stopwatch

        Public Sub StartCount()
            m_Watch.Restart()
        End Sub

        ''' <summary>Gives the milliseconds since StartCount.</summary>
        Public Sub StopCount(ByRef Time As Double)
            m_Watch.Stop()
            Time = m_Watch.Elapsed.TotalMilliseconds
        End Sub
    End Class

End Namespace
