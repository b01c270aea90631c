''' <summary>
''' Scans a document for a contact. No scanner device can be reached from this program, so the
''' form only says so.
''' </summary>
Public Class frmScanDocument

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ScanDocument"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

End Class
