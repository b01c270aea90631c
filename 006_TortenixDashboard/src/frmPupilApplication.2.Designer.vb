Partial Class frmPupilApplication
    Inherits Tortenix.Dashboard.frmInputBase

    'Required by the Windows Form Designer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
