Namespace boxedge
''' <summary>
''' Licence confirmation. ShowDialog returns Yes when the user accepts; No, or closing the window,
''' gives any other result, on which frmMain ends the program.
''' </summary>
Public Class frmLicence
End Class
End Namespace
