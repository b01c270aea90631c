Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel

#Region "Pupil Contact Details"

#Region "Gender"


#End Region

#Region "FirstName"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "AddressLine1"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "AddressLine2"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "Town"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "County"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "PostCode"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "CountryCode"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "Email"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "Mobile1"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "LandLine1"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "ZendevioContactID"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "BlockAllCommunication"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "Archive"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean '2 Boolean
        Get
            ' In the designer the flag always reads False.
            If Bootstrapper.IsDesignMode Then Return False
            ' No pupil loaded reads as False, never Nothing.
            Return If(PupilID_PupilLK?.Archive, False)
        End Get
    End Property

#End Region

#Region "Contact2IncludeInCorrespondence"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#End Region

#Region "MatureStudent"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "PupilID_Pronouns"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "GenderSelfIdentify"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

#Region "PupilID_EthnicitySelfIdentify"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.


#End Region

End Class
