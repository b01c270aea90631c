Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKActivityRateLanguageViewModel
    ' The ID setter of the lookup view model: the base declares ID ReadOnly and the lookup model's ID is ReadOnly.
        Set(value As Guid)
            ' Without a model the value is dropped. An equal value raises no change notification.
            If Bootstrapper.IsDesignMode OrElse
                Me.LKActivityRateLanguageModel Is Nothing OrElse value = Me.LKActivityRateLanguageModel.ID Then Return
            Me.LKActivityRateLanguageModel.ID = value
            RaisePropertyChanged("ID")
        End Set

End Class
