Partial Public Class LKRelationshipTypeView

#Region " Construction "

    ''' <summary>
    ''' Code using AdditionalFilterArea or txtSearchText must follow InitializeComponent, which
    ''' creates them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

End Class
