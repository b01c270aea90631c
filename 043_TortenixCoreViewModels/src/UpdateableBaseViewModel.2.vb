Imports Tortenix.Xperios.Core


''' <summary>
''' In addition to the base view model this class maintains all required properties/fields used by an updateable type view model
''' </summary>
Partial Public MustInherit Class UpdateableBaseViewModel
    Inherits BaseViewModel
    Implements IUpdateableBaseViewModel

    Public Overridable Property IsDragMouseOver As Boolean Implements IUpdateableBaseViewModel.IsDragMouseOver

    Public Overridable Sub AfterViewModeChanged() Implements IUpdateableBaseViewModel.AfterViewModeChanged
    End Sub
    Public Sub RaisePropertyValueChanged(PropertyName As String)
        RaiseEvent PropertyValueChanged(Me, New PropertyValueChangedEventArgs(PropertyName))
    End Sub

#Region "Text changed"


#End Region

End Class
