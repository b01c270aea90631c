' Lines of another version moved out of TuitionApplicantViewModel.5.3.vb (out of the build, see the vbproj)
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    Public Overrides Property LedgerCode As Guid?
        Get
            ' The design-mode placeholder is returned before ItemModel is read, so the
            ' designer never needs a loaded record.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Lookup order is ItemModel, then the LK view model by property name, then
            ' Nothing. An empty ledger code on the item model is returned as Nothing.
            If Not ItemModel Is Nothing Then Return If(ItemModel.LedgerCode.HasValue, ItemModel.LedgerCode, Nothing)
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("LedgerCode")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Values are written only to ItemModel. When only the LK view model is present,
            ' the getter can still return a value, but assignments are dropped without any
            ' error.
            If Not ItemModel Is Nothing Then
                Dim _Modified As Guid? = ItemModel.LedgerCode

                ' Change notifications are raised only when ChangePropertyValue reports a
                ' change. The steps after this block run on every assignment, though. Setting
                ' the same value again still marks the item model, this view model and, when
                ' attached, the parent collection as modified, and still calls
                ' PropertyModified.
                If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    ' LedgerCode_Visible depends on whether a code is set, so it is raised
                    ' along with the value.
                    RaisePropertyChanged("LedgerCode_Visible")
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If

                ItemModel.MarkAsModified()

                ' The parent collection is flagged only when Attached is True. Modified on
                ' this view model is set either way.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Guid?)("LedgerCode", _Modified, True)
            End If
        End Set
    End Property

End Class
