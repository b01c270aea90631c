' Abstract base for dialog view models that carry a list; derived classes build that list through
' InitialiseList from a string parameter. ViewMode notifies listeners only on real changes, and
' setting Modified to True also marks RootViewModel modified.
Imports Tortenix.XPerios.Models
Public MustInherit Class DialogWithList
    Inherits UpdateableViewModel
    Implements IDialogWithList


    Protected Sub New()
        MyBase.New()
    End Sub

    Public Property ParentUpdateableViewModel As IUpdateableViewModel Implements IDialogWithList.ParentUpdateableViewModel

    Public Property ParentContainerViewModel As IContainerViewModel Implements IDialogWithList.ParentContainerViewModel

    Private m_ViewMode As TortenixCoreEnums.ViewModeEnum
    Public Overrides Property ViewMode() As TortenixCoreEnums.ViewModeEnum
        Get
            Return m_ViewMode
        End Get
        Set(ByVal IPropertyValue As TortenixCoreEnums.ViewModeEnum)
            ' ChangePropertyValue's result gates the event, so assigning the current mode raises
            ' no PropertyChanged.
            If ChangePropertyValue(m_ViewMode, IPropertyValue) Then
                RaisePropertyChanged("ViewMode")
            End If
        End Set
    End Property

    Private m_Modified As Boolean
    Public Overrides Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal IModified As Boolean)
            ' No PropertyChanged is raised here. Only a True value is pushed to the root, so
            ' clearing this flag leaves the root's flag unchanged.
            m_Modified = IModified
            If IModified Then
                ' With no root set, the flag stays local.
                If RootViewModel IsNot Nothing Then
                    RootViewModel.Modified = True
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Each derived dialog supplies its own collection built from Param.
    ''' </summary>
    Public MustOverride Function InitialiseList(Param As String) As ILKBaseViewModelCollection Implements IDialogWithList.InitialiseList


End Class
