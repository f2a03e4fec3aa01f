' Stand-in base of the ActiveX vision controls: a plain Windows Forms control (no COM, since
' AxHost can't activate here) that the Designer can initialise.
Namespace AxFVXCOMLib

    Public MustInherit Class AxFvxControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private m_ErrCode As Integer

        ''' <summary>Like the ActiveX controls, they are invisible at run time; the display shows itself.</summary>
        Public Sub New()
            Visible = False
        End Sub

        ''' <summary>Persisted control state; the stand-ins keep none, so Nothing is accepted.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Gives the code of the last failure (0 after a success).</summary>
        Public Sub GetErrReport(ByRef ErrCode As Integer)
            ErrCode = m_ErrCode
        End Sub

        ''' <summary>Records a failure and throws it, as the controls do.</summary>
        Protected Sub Fail(ByVal ErrCode As Integer, ByVal Message As String)
            m_ErrCode = ErrCode
            Throw New System.Runtime.InteropServices.COMException(Message, ErrCode)
        End Sub

        Protected Sub Succeed()
            m_ErrCode = 0
        End Sub
    End Class

End Namespace
