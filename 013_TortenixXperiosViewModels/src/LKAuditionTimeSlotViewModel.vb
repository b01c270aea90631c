' A bindable wrapper around one audition time slot record, exposing each of its fields together
' with a display label, a visibility flag and, for the slot time, formatted text. Value getters
' read through LKAuditionTimeSlotModel, which casts the model held by LKBaseViewModel; in design
' mode or while no model is set they return fixed placeholder values instead. Label, visibility
' and formatting getters first ask user-code hooks and only fall back to language strings or
' built-in rules when a hook declines. EnsureItemLoadedAsync fills the model from
' AuditionTimeSlotProxy, so bindings show real data only after it has succeeded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAuditionTimeSlotViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionTimeSlotViewModel

    Public Property LKAuditionTimeSlotModel() As LKAuditionTimeSlotModel Implements ILKAuditionTimeSlotViewModel.LKAuditionTimeSlotModel
        Get
            ' CType returns Nothing when no base model is set, which the other getters test for; a
            ' base model of a different type would throw InvalidCastException here.
            Return CType(Me.LKBaseModel, LKAuditionTimeSlotModel)
        End Get
        Set(value As LKAuditionTimeSlotModel)
            Me.LKBaseModel = value
            ' Only this property's name is raised here, so the individual field getters below are
            ' not announced by name from this setter.
            Me.RaisePropertyChanged("LKAuditionTimeSlotModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and an unloaded view model both yield the empty Guid, so designers and
            ' early bindings never dereference a missing model.
            If Bootstrapper.IsDesignMode OrElse LKAuditionTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAuditionTimeSlotModel.ID
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_Label As String
        Get
            Dim sRet As String = ""
            ' The hook fills sRet when it returns True; otherwise the language lookup is used,
            ' with the English text as the default when no translation exists.
            If UserGetLabelDsc("AuditionTimeSlot", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True; any other enum value
            ' falls through to the final False.
            Select Case UserCodeCheckVisibility("AuditionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Audition As Guid Implements ILKAuditionTimeSlotViewModel.Audition
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAuditionTimeSlotModel.Audition
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("Audition", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SlotTime As Date Implements ILKAuditionTimeSlotViewModel.SlotTime
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionTimeSlotModel Is Nothing Then
                ' Placeholder date shown in the designer or before the model is loaded.
                Return CDate("01-Jan-2000")
            End If
            Return LKAuditionTimeSlotModel.SlotTime
        End Get
    End Property

    Public ReadOnly Property SlotTime_Formatted As String
        Get
            Dim sRet As String = ""
            ' A user hook may supply the whole formatted text; the built-in fallback uses the UI
            ' culture for month names.
            If UserGetFormattedValue("SlotTime", sRet) = False Then
                ' The dd-MMM-yy pattern drops the time of day, so two slots on the same day at
                ' different hours render the same text here.
                sRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SlotTime)
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property SlotTime_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("SlotTime", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property SlotTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date with Nothing tests against the type's default value, so an
                    ' unset slot time hides the field unless user code forces Show.
                    If SlotTime = Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces As Byte Implements ILKAuditionTimeSlotViewModel.AvailableSpaces
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionTimeSlotModel Is Nothing Then
                ' Byte placeholder for design mode or a missing model.
                Return 1
            End If
            Return LKAuditionTimeSlotModel.AvailableSpaces
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("AvailableSpaces", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AllocatedSpaces As Byte Implements ILKAuditionTimeSlotViewModel.AllocatedSpaces
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionTimeSlotModel Is Nothing Then
                ' Same placeholder rule as AvailableSpaces, so design-time views show one
                ' allocated space.
                Return 1
            End If
            Return LKAuditionTimeSlotModel.AllocatedSpaces
        End Get
    End Property

    Public ReadOnly Property AllocatedSpaces_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("AllocatedSpaces", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property AllocatedSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Duration As Integer Implements ILKAuditionTimeSlotViewModel.Duration
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionTimeSlotModel Is Nothing Then
                Return 1
            End If
            Return LKAuditionTimeSlotModel.Duration
        End Get
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("Duration", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A duration of zero hides the field by default, but an explicit Show from
                    ' user code still displays it.
                    If Duration = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Defers entirely to the base implementation; the override adds no behaviour.
            Return MyBase.DisplayName
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The proxy is called only when no model is set, so an already-loaded view model returns
        ' at once without checking that its ID matches the requested one.
        If LKAuditionTimeSlotModel Is Nothing Then
            With Await New AuditionTimeSlotProxy().AuditionTimeSlotLookupItemAsync(ID)
                If Not .Success Then
                    ' On failure the model stays unset and the proxy's reply is passed back as the
                    ' result, so callers can inspect it.
                    Return .ToServerReplyContext
                End If
                ' Assigning through the property setter raises PropertyChanged for
                ' LKAuditionTimeSlotModel.
                Me.LKAuditionTimeSlotModel = .Model
            End With
        End If
        ' A new default ServerReplyContext is returned both when the model was already present and
        ' after a successful load.
        Return New ServerReplyContext
    End Function

End Class
