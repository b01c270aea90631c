' Exposes service-type settings to a view as bindable properties. Each setting also has label,
' visibility and tooltip properties. Value getters read from ItemModel when it is set, otherwise
' from LKServiceTypeViewModel by the LKServiceTypeModel member name, and otherwise return Nothing.
' Setters write only to ItemModel, raise change notifications when ChangePropertyValue reports a
' change, and then pass the earlier value to PropertyModified. Labels and tooltips prefer
' user-defined text and otherwise fall back to a language string keyed by the property name, while
' visibility honours UserCodeCheckVisibility before looking at ViewMode. ResourceServiceType also
' has ResourceServiceType_IsChecked, a checkbox view that clears the nullable Guid or seeds it
' from AvailableServiceTypeLK.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Partial Public Class ServiceTypeViewModel

#Region " Public Properties "

    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public Property RequestAdditionalContactsIfAdult As Boolean
        Get
            ' The design-mode check comes before any model access, so neither ItemModel nor the
            ' lookup view model is touched in design mode; the Nothing returned here becomes False
            ' for this Boolean.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' ItemModel takes precedence. LKServiceTypeViewModel is read, by the
            ' LKServiceTypeModel member name, only when there is no ItemModel. With neither
            ' present, Nothing converts to False for a Boolean.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.RequestAdditionalContactsIfAdult
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.RequestAdditionalContactsIfAdult))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' With no ItemModel the assignment is dropped. Nothing is stored, the lookup view
            ' model is never written, and neither a notification nor a PropertyModified call
            ' happens.
            If (Me.ItemModel IsNot Nothing) Then
                ' oldValue is read before ChangePropertyValue runs, so PropertyModified receives
                ' the value as it was before this assignment.
                Dim oldValue As Boolean = Me.ItemModel.RequestAdditionalContactsIfAdult
                ' PropertyChanged for this property is raised only when ChangePropertyValue
                ' returns True, so assigning the current value again sends no notification to
                ' bindings.
                If ChangePropertyValue(Me.ItemModel.RequestAdditionalContactsIfAdult, value, "RequestAdditionalContactsIfAdult") Then
                    RaisePropertyChanged(NameOf(RequestAdditionalContactsIfAdult))

                End If
                ' This call runs whether or not ChangePropertyValue reported a change, so it also
                ' runs when the same value is assigned again, with oldValue equal to the new
                ' value.
                Me.PropertyModified(Of Boolean)("RequestAdditionalContactsIfAdult", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestAdditionalContactsIfAdult_Label As String
        Get
            ' retVal starts empty and is handed to UserGetLabelDsc. When that call returns True,
            ' retVal is returned as it stands after the call, and the language lookup is skipped.
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("RequestAdditionalContactsIfAdult", retVal) Then
                Return retVal
            End If

            ' The language key is the bare property name, while the tooltip uses the same name
            ' with a _ToolTip suffix; the second argument is the readable English form passed with
            ' the key.
            Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show result from user code decides the outcome outright. Notspecified falls
    ''' through to ViewMode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Both ViewMode branches return True, so when user code is Notspecified this
                    ' field is visible in every mode, Construct included.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestAdditionalContactsIfAdult_ToolTip As String
        Get
            ' The user-defined tooltip is asked for first. An empty result falls back to the
            ' language string, and so does Nothing, because VB's string = treats Nothing as equal
            ' to an empty string.
            Dim retVal As String = UserDefinedToolTip("RequestAdditionalContactsIfAdult")

            If (retVal = "") Then
                retVal = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult_ToolTip", "Enter Request Additional Contacts If Adult")
            End If

            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 is only carried on the editor attribute; this setter itself neither trims
    ''' nor rejects longer text.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public Property RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed placeholder string is returned instead of model data, so
                ' the field has visible text and counts as non-empty for the Construct-mode
                ' visibility check.
                Return "(RequestChangeInfoText Value)"
            End If
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.RequestChangeInfoText
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)(NameOf(LKServiceTypeModel.RequestChangeInfoText))
            End If
            ' With neither source present the getter returns Nothing, which the Construct-mode
            ' check in RequestChangeInfoText_Visible treats the same as empty text.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Unlike the Boolean setters, this one also ignores a Nothing value. The text can be
            ' set to an empty string but never cleared back to Nothing through this setter.
            If (Me.ItemModel IsNot Nothing) AndAlso (value IsNot Nothing) Then
                Dim oldValue As String = Me.ItemModel.RequestChangeInfoText
                If ChangePropertyValue(Me.ItemModel.RequestChangeInfoText, value, "RequestChangeInfoText") Then
                    RaisePropertyChanged(NameOf(RequestChangeInfoText))

                End If
                ' As with the other setters, this runs even when ChangePropertyValue reported no
                ' change, for example when the same text is assigned twice.
                Me.PropertyModified(Of String)("RequestChangeInfoText", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestChangeInfoText_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("RequestChangeInfoText", retVal) Then
                ' A user-defined label wins over the language string even when retVal comes back
                ' empty, as long as UserGetLabelDsc returned True.
                Return retVal
            End If

            Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
        End Get
    End Property

    ''' <summary>
    ''' This is the only non-Guid field in this set whose default visibility depends on its own
    ''' value.
    ''' </summary>
    Public ReadOnly Property RequestChangeInfoText_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            ' In Construct mode the field hides when its text is empty, and also
                            ' when it is Nothing, because VB's = compares Nothing equal to an
                            ' empty string. For example, "Call us" shows the field, "" hides it,
                            ' and Nothing with no ItemModel or lookup view model hides it too.
                            If (Me.RequestChangeInfoText = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every other ViewMode shows the field whatever its text.
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestChangeInfoText_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RequestChangeInfoText")

            ' Tooltip text falls back to the key RequestChangeInfoText_ToolTip whenever user code
            ' supplies nothing.
            If (retVal = "") Then
                retVal = XperiosLanguage.GetLanguageString("RequestChangeInfoText_ToolTip", "Enter Request Change Info Text")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public Property RequestDOBIfAdult As Boolean
        Get
            ' Design mode again yields False for this flag without reading any model.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The source order is the same as for the other flags: ItemModel first, then
            ' LKServiceTypeViewModel, then Nothing, which reads as False.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.RequestDOBIfAdult
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.RequestDOBIfAdult))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Writes reach only ItemModel. When the getter is reading from LKServiceTypeViewModel
            ' because ItemModel is absent, setting this property changes nothing, and the getter
            ' keeps returning the lookup value.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.RequestDOBIfAdult
                If ChangePropertyValue(Me.ItemModel.RequestDOBIfAdult, value, "RequestDOBIfAdult") Then
                    RaisePropertyChanged(NameOf(RequestDOBIfAdult))

                End If
                Me.PropertyModified(Of Boolean)("RequestDOBIfAdult", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestDOBIfAdult_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("RequestDOBIfAdult", retVal) Then
                Return retVal
            End If

            ' The fallback text reads "Request DOBIf Adult". A user-defined label, or a language
            ' entry under the key RequestDOBIfAdult, replaces it.
            Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
        End Get
    End Property

    Public ReadOnly Property RequestDOBIfAdult_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Notspecified again means visible in every ViewMode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestDOBIfAdult_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RequestDOBIfAdult")

            If (retVal = "") Then
                ' The tooltip falls back to the key RequestDOBIfAdult_ToolTip when no user-defined
                ' tooltip exists.
                retVal = XperiosLanguage.GetLanguageString("RequestDOBIfAdult_ToolTip", "Enter Request DOBIf Adult")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public Property Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' ItemModel takes precedence over the lookup view model here too, even when ItemModel
            ' holds its default False.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Requires2ndContact
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.Requires2ndContact))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' As with the other flags, the setter is a no-op without ItemModel, so no
            ' PropertyModified entry is produced either.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.Requires2ndContact
                ' Only this property's own change notification is raised; no dependent label or
                ' visibility notification follows, because its visibility does not depend on its
                ' value.
                If ChangePropertyValue(Me.ItemModel.Requires2ndContact, value, "Requires2ndContact") Then
                    RaisePropertyChanged(NameOf(Requires2ndContact))

                End If
                Me.PropertyModified(Of Boolean)("Requires2ndContact", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Requires2ndContact_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("Requires2ndContact", retVal) Then
                Return retVal
            End If

            ' The language key is "Requires2ndContact", the same string the visibility and label
            ' user-code lookups use.
            Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
        End Get
    End Property

    Public ReadOnly Property Requires2ndContact_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Neither ViewMode branch hides the field, so only user code can hide it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Requires2ndContact_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("Requires2ndContact")

            If (retVal = "") Then
                ' An empty user tooltip falls back to the key Requires2ndContact_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("Requires2ndContact_ToolTip", "Enter Requires 2nd Contact")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public Property RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The value is read from ItemModel when present; otherwise it is read from
            ' LKServiceTypeViewModel through GetValue(Of Boolean) by member name.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.RequiresDoctorDetails
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.RequiresDoctorDetails))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.RequiresDoctorDetails
                ' Only a reported change triggers PropertyChanged; PropertyModified below runs
                ' either way.
                If ChangePropertyValue(Me.ItemModel.RequiresDoctorDetails, value, "RequiresDoctorDetails") Then
                    RaisePropertyChanged(NameOf(RequiresDoctorDetails))

                End If
                Me.PropertyModified(Of Boolean)("RequiresDoctorDetails", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequiresDoctorDetails_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("RequiresDoctorDetails", retVal) Then
                Return retVal
            End If

            ' The label fallback is keyed by the property name, matching the user-code lookup key
            ' used just above.
            Return XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
        End Get
    End Property

    Public ReadOnly Property RequiresDoctorDetails_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Visible in every ViewMode unless user code returns Hide or a value other
                    ' than the three handled ones.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequiresDoctorDetails_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RequiresDoctorDetails")

            If (retVal = "") Then
                ' The tooltip falls back to the language string with the _ToolTip suffix.
                retVal = XperiosLanguage.GetLanguageString("RequiresDoctorDetails_ToolTip", "Enter Requires Doctor Details")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public Property ResourceServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid, so HasValue checks in
                ' ResourceServiceType_IsChecked and ResourceServiceType_Visible see a value there.
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            If (Me.ItemModel IsNot Nothing) Then
                ' Both branches return what ItemModel holds: the Guid when set, Nothing otherwise.
                ' When ItemModel exists but holds no Guid, the result is Nothing even if the
                ' lookup view model has one, because the lookup branch is only reached without an
                ' ItemModel.
                If Me.ItemModel.ResourceServiceType.HasValue Then
                    Return Me.ItemModel.ResourceServiceType
                Else
                    Return Nothing
                End If
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                ' This branch is only reached without an ItemModel. It asks GetValue for a
                ' nullable Guid under the LKServiceTypeModel member name.
                Return Me.LKServiceTypeViewModel.GetValue(Of Guid?)(NameOf(LKServiceTypeModel.ResourceServiceType))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Guid? = Me.ItemModel.ResourceServiceType
                ' On a real change three notifications go out. The first is for the value itself.
                ' The second is for its visibility, which depends on HasValue in Construct mode.
                ' The third is a name-based notification under
                ' "ResourceServiceType_ResourceServiceTypeLK" for whatever binds to that name.
                If ChangePropertyValue(Me.ItemModel.ResourceServiceType, value, "ResourceServiceType") Then
                    RaisePropertyChanged(NameOf(ResourceServiceType))
                    RaisePropertyChanged(NameOf(ResourceServiceType_Visible))

                    RaisePropertyChanged("ResourceServiceType_ResourceServiceTypeLK")
                End If
                ' PropertyModified receives the earlier nullable Guid, which may be Nothing, and
                ' runs even when ChangePropertyValue reported no change.
                Me.PropertyModified(Of Guid?)("ResourceServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceServiceType_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("ResourceServiceType", retVal) Then
                Return retVal
            End If

            Return XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
        End Get
    End Property

    ''' <summary>
    ''' This checkbox form of ResourceServiceType is checked exactly when the Guid has a value. It
    ''' keeps no state of its own, and every read recomputes it from ResourceServiceType, including
    ''' the lookup fallback and design mode.
    ''' </summary>
    Public Property ResourceServiceType_IsChecked As Boolean
        Get
            Return Me.ResourceServiceType.HasValue
        End Get
        Set(value As Boolean)

            ' oldValue records the checked state before any change, for the PropertyModified call
            ' at the end of the setter.
            Dim oldValue As Boolean = Me.ResourceServiceType.HasValue

            ' Clearing goes through the ResourceServiceType setter. It therefore has no effect
            ' when ItemModel is absent, and otherwise that setter raises its own notifications and
            ' PropertyModified entry.
            If (value = False) Then
                'If unselected, then set nullable guid to nothing.
                Me.ResourceServiceType = New Nullable(Of Guid)()
            Else

                ' Check whether a ServiceTypeLK exists for the list of valid ServiceTypeLK before allowing 
                ' the user to set the selected lookup option as required. Display a message if no items exist.
                If (Me.AvailableServiceTypeLK.Count = 0) Then
                    ' No value is assigned on this path, so the box reads back as unchecked even
                    ' though the user ticked it. The IsChecked notification raised below makes the
                    ' binding re-read that state. The title is built from the current label, for
                    ' example "Select Resource Service Type" when no user label exists.
                    DisplayMessage("Select " & Me.ResourceServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    ' The first entry of AvailableServiceTypeLK is picked even when a Guid is
                    ' already set, so ticking an already checked box replaces the current choice
                    ' with entry 0. For example, with three available entries, index 0 is chosen
                    ' and the other two are ignored.
                    Me.ResourceServiceType_ServiceTypeLK = Me.AvailableServiceTypeLK(0)
                    RaisePropertyChanged(NameOf(ResourceServiceType_ServiceTypeLK))
                End If

            End If

            ' These two notifications go out on every path, including the empty-list and unchanged
            ' ones, so bindings always re-read the checked state and the visibility.
            RaisePropertyChanged(NameOf(ResourceServiceType_IsChecked))
            RaisePropertyChanged(NameOf(ResourceServiceType_Visible))

            ' This is recorded under the IsChecked name with the earlier state, even when nothing
            ' changed, such as when the message path left the Guid empty. A change to the Guid
            ' also produces its own ResourceServiceType entry through that setter.
            Me.PropertyModified(Of Boolean)(NameOf(ResourceServiceType_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceServiceType_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            ' In Construct mode the field shows only when a Guid is set. Without
                            ' an ItemModel, the lookup view model's value decides this through the
                            ' getter's fallback.
                            If (Me.ResourceServiceType.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Outside Construct mode the field shows whether or not a Guid is set.
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ResourceServiceType")

            If (retVal = "") Then
                ' The tooltip falls back to the language key ResourceServiceType_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("ResourceServiceType_ToolTip", "Enter Resource Service Type")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public Property SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The lookup read uses NameOf, so renaming the LKServiceTypeModel member keeps this
            ' key in step at compile time.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.SendCancelEmail
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.SendCancelEmail))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' No ItemModel means no write and no notification, regardless of what the getter
            ' currently shows from the lookup view model.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.SendCancelEmail
                ' ChangePropertyValue receives the name as a literal string, while the
                ' notification uses NameOf. Both are "SendCancelEmail" now, but a rename would
                ' need the literal updated by hand.
                If ChangePropertyValue(Me.ItemModel.SendCancelEmail, value, "SendCancelEmail") Then
                    RaisePropertyChanged(NameOf(SendCancelEmail))

                End If
                Me.PropertyModified(Of Boolean)("SendCancelEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendCancelEmail_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("SendCancelEmail", retVal) Then
                ' A user-defined label is returned as soon as UserGetLabelDsc returns True.
                Return retVal
            End If

            Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
        End Get
    End Property

    Public ReadOnly Property SendCancelEmail_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' With Notspecified, both ViewMode branches show the flag.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendCancelEmail_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SendCancelEmail")

            If (retVal = "") Then
                ' The tooltip falls back to the key SendCancelEmail_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("SendCancelEmail_ToolTip", "Enter Send Cancel Email")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public Property SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' As for every flag here, ItemModel wins when present, then the lookup view model, and
            ' otherwise the result is False.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.SendNewApplicationEmail
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.SendNewApplicationEmail))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.SendNewApplicationEmail
                ' The literal name passed here must match the property name, just as
                ' PropertyModified's literal below must.
                If ChangePropertyValue(Me.ItemModel.SendNewApplicationEmail, value, "SendNewApplicationEmail") Then
                    RaisePropertyChanged(NameOf(SendNewApplicationEmail))

                End If
                ' The earlier value is reported even when nothing changed, the same as in every
                ' other setter in this file.
                Me.PropertyModified(Of Boolean)("SendNewApplicationEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendNewApplicationEmail_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("SendNewApplicationEmail", retVal) Then
                Return retVal
            End If

            ' The label falls back to the language key "SendNewApplicationEmail".
            Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
        End Get
    End Property

    Public ReadOnly Property SendNewApplicationEmail_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The field is visible in every ViewMode unless user code decides otherwise.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendNewApplicationEmail_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SendNewApplicationEmail")

            If (retVal = "") Then
                ' The tooltip falls back to the key SendNewApplicationEmail_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("SendNewApplicationEmail_ToolTip", "Enter Send New Application Email")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public Property SendNewApplicationToTeacherEmail As Boolean
        Get
            ' In design mode this flag reads False without consulting any model.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.SendNewApplicationToTeacherEmail
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.SendNewApplicationToTeacherEmail))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The setter is silent without an ItemModel, so a binding that writes to it sees no
            ' notification and no stored change.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.SendNewApplicationToTeacherEmail
                If ChangePropertyValue(Me.ItemModel.SendNewApplicationToTeacherEmail, value, "SendNewApplicationToTeacherEmail") Then
                    RaisePropertyChanged(NameOf(SendNewApplicationToTeacherEmail))

                End If
                ' oldValue captured above is passed even when ChangePropertyValue returned False.
                Me.PropertyModified(Of Boolean)("SendNewApplicationToTeacherEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("SendNewApplicationToTeacherEmail", retVal) Then
                Return retVal
            End If

            ' The language key equals the property name; the English text is only the fallback.
            Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
        End Get
    End Property

    Public ReadOnly Property SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Both ViewMode outcomes are True, so this flag's visibility never depends on
                    ' its value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendNewApplicationToTeacherEmail_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SendNewApplicationToTeacherEmail")

            If (retVal = "") Then
                ' The tooltip falls back to the key SendNewApplicationToTeacherEmail_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail_ToolTip", "Enter Send New Application To Teacher Email")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public Property SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The same two-source read applies: ItemModel, then LKServiceTypeViewModel, then
            ' False.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.SendNextLessonEmail
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.SendNextLessonEmail))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Writing needs an ItemModel; the lookup view model is read-only from this property's
            ' point of view.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.SendNextLessonEmail
                If ChangePropertyValue(Me.ItemModel.SendNextLessonEmail, value, "SendNextLessonEmail") Then
                    ' This notification is raised only for a real change reported by
                    ' ChangePropertyValue.
                    RaisePropertyChanged(NameOf(SendNextLessonEmail))

                End If
                Me.PropertyModified(Of Boolean)("SendNextLessonEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendNextLessonEmail_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("SendNextLessonEmail", retVal) Then
                Return retVal
            End If

            ' The label falls back to the key SendNextLessonEmail when no user-defined label is
            ' reported.
            Return XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
        End Get
    End Property

    Public ReadOnly Property SendNextLessonEmail_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' With Notspecified the flag is shown in every ViewMode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendNextLessonEmail_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SendNextLessonEmail")

            If (retVal = "") Then
                ' The tooltip falls back to the key SendNextLessonEmail_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("SendNextLessonEmail_ToolTip", "Enter Send Next Lesson Email")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public Property SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The value is read from ItemModel first; LKServiceTypeViewModel is used only when
            ' ItemModel is Nothing.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.SendResourceAssignedEmail
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.SendResourceAssignedEmail))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' As in the other flag setters, nothing is written or recorded without an ItemModel.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.SendResourceAssignedEmail
                If ChangePropertyValue(Me.ItemModel.SendResourceAssignedEmail, value, "SendResourceAssignedEmail") Then
                    RaisePropertyChanged(NameOf(SendResourceAssignedEmail))

                End If
                ' PropertyModified runs after any notification, with the value held before the
                ' assignment.
                Me.PropertyModified(Of Boolean)("SendResourceAssignedEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendResourceAssignedEmail_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("SendResourceAssignedEmail", retVal) Then
                Return retVal
            End If

            ' The label falls back to the key SendResourceAssignedEmail.
            Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
        End Get
    End Property

    Public ReadOnly Property SendResourceAssignedEmail_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Notspecified leaves the flag visible in every ViewMode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendResourceAssignedEmail_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SendResourceAssignedEmail")

            If (retVal = "") Then
                ' The tooltip falls back to the key SendResourceAssignedEmail_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail_ToolTip", "Enter Send Resource Assigned Email")
            End If

            Return retVal
        End Get
    End Property

    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public Property SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The last flag follows the same order: ItemModel, then the lookup view model by
            ' member name, then False.
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.SendScheduleChangeEmail
            ElseIf (Me.LKServiceTypeViewModel IsNot Nothing) Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)(NameOf(LKServiceTypeModel.SendScheduleChangeEmail))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Without an ItemModel the assignment is ignored entirely.
            If (Me.ItemModel IsNot Nothing) Then
                Dim oldValue As Boolean = Me.ItemModel.SendScheduleChangeEmail
                If ChangePropertyValue(Me.ItemModel.SendScheduleChangeEmail, value, "SendScheduleChangeEmail") Then
                    RaisePropertyChanged(NameOf(SendScheduleChangeEmail))

                End If
                ' This is reported with the pre-assignment value whether or not
                ' ChangePropertyValue saw a change.
                Me.PropertyModified(Of Boolean)("SendScheduleChangeEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendScheduleChangeEmail_Label As String
        Get
            Dim retVal As String = ""

            'Check for user defined label
            If UserGetLabelDsc("SendScheduleChangeEmail", retVal) Then
                Return retVal
            End If

            ' The label falls back to the key SendScheduleChangeEmail.
            Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
        End Get
    End Property

    Public ReadOnly Property SendScheduleChangeEmail_Visible As Boolean
        Get
            'Get the UserDefined Visibility CheckVisibilityEnum
            Select Case UserCodeCheckVisibility("SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Every ViewMode shows the flag when user code returns Notspecified.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Construct
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendScheduleChangeEmail_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SendScheduleChangeEmail")

            If (retVal = "") Then
                ' An empty or missing user tooltip falls back to the key
                ' SendScheduleChangeEmail_ToolTip.
                retVal = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail_ToolTip", "Enter Send Schedule Change Email")
            End If

            Return retVal
        End Get
    End Property

#End Region

End Class
