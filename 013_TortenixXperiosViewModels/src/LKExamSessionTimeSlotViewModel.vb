' Wraps one exam session time slot model for data binding, giving each field three faces: a raw
' value, a caption and a visibility flag. Value properties read from the held model, and return
' fixed placeholders in design mode or when no model is held. Captions first ask the user-level
' label override and otherwise fall back to a language string with an English default. Visibility
' comes from a user-level rule, and some fields also hide when their value is empty. The model is
' fetched through the proxy only when none is held yet.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The model is kept in the base class's LKBaseModel slot, so base-class logic and this class's
''' properties always read the same instance.
''' </summary>
Public Class LKExamSessionTimeSlotViewModel
    Inherits LKBaseViewModel
    Implements ILKExamSessionTimeSlotViewModel
#Region " Public Properties - Overrides"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in design mode the model is never read, and bindings get a
            ' placeholder instead of failing on a null model.
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionTimeSlotModel.ID
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The caption is built by the base class's GetDisplayName, so any change to its rules
            ' belongs there rather than here.
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region " Public Properties"

    ''' <summary>
    ''' Setting the model raises a change only for this property name; dependent properties such as
    ''' SlotTime or Duration get no notification of their own from this setter.
    ''' </summary>
    Public Property LKExamSessionTimeSlotModel() As LKExamSessionTimeSlotModel Implements ILKExamSessionTimeSlotViewModel.LKExamSessionTimeSlotModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As LKExamSessionTimeSlotModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKExamSessionTimeSlotModel")
        End Set
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Label As String
        Get
            Dim value As String = ""
            ' UserGetLabelDsc fills value through its ByRef argument and returns True when a
            ' user-level caption exists; only on False does the language lookup, keyed by the
            ' field name, run with the English text as its default.
            If UserGetLabelDsc("ExamSessionTimeSlot", value) = False Then
                value = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Visible As Boolean
        Get
            ' Hide maps to False, while Show and Notspecified both map to True, so a field with no
            ' rule is shown.
            Select Case Me.UserCodeCheckVisibility("ExamSessionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for an enum value outside the three handled cases, which then hides the
            ' field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamSession As Guid Implements ILKExamSessionTimeSlotViewModel.ExamSession
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionTimeSlotModel.ExamSession
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ExamSession", value) = False Then
                value = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession")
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

    Public ReadOnly Property SlotTime As Date Implements ILKExamSessionTimeSlotViewModel.SlotTime
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then
                ' The string literal is converted to a Date on return, giving design-time bindings
                ' a fixed non-empty date.
                Return "01-Jan-2000"
            Else
                Return LKExamSessionTimeSlotModel.SlotTime
            End If
        End Get
    End Property

    Public ReadOnly Property SlotTime_Formatted As String
        Get
            Dim value As String = ""
            ' A user-level formatted value takes priority; otherwise the pattern gives a two-digit
            ' day, the month abbreviation of the current UI culture, and a two-digit year, with no
            ' time part shown.
            If UserGetFormattedValue("SlotTime", value) = False Then
                value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SlotTime)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property SlotTime_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("SlotTime", value) = False Then
                value = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property SlotTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no rule is set, an unset date (Date.MinValue) hides the field instead
                    ' of showing a meaningless date.
                    If SlotTime = Date.MinValue Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces As Byte Implements ILKExamSessionTimeSlotViewModel.AvailableSpaces
        Get
            ' Byte limits the value to 0 through 255; the placeholder 1 gives design-time bindings
            ' a non-zero number.
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then Return 1 Else Return LKExamSessionTimeSlotModel.AvailableSpaces
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AvailableSpaces", value) = False Then
                value = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AvailableSpaces")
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

    Public ReadOnly Property AllocatedSpaces As Byte Implements ILKExamSessionTimeSlotViewModel.AllocatedSpaces
        Get
            ' Uses the same placeholder rule as AvailableSpaces, so design views show 1 for both
            ' counts.
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then Return 1 Else Return LKExamSessionTimeSlotModel.AllocatedSpaces
        End Get
    End Property

    Public ReadOnly Property AllocatedSpaces_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AllocatedSpaces", value) = False Then
                value = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AllocatedSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllocatedSpaces")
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

    Public ReadOnly Property Duration As Integer Implements ILKExamSessionTimeSlotViewModel.Duration
        Get
            ' The placeholder of 1 keeps Duration_Visible true in design mode, because only a zero
            ' duration hides the field.
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then Return 1 Else Return LKExamSessionTimeSlotModel.Duration
        End Get
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Duration", value) = False Then
                value = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, a zero duration hides the field. For example, a model
                    ' whose Duration is 0 gives False here, while a Duration of 30 gives True.
                    If Duration = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant As Guid? Implements ILKExamSessionTimeSlotViewModel.ExamSessionApplicant
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Inside the Else branch the model is already known to be non-null, so only
                ' HasValue decides the result: a set applicant is passed through, and otherwise
                ' Nothing is returned.
                If LKExamSessionTimeSlotModel IsNot Nothing AndAlso LKExamSessionTimeSlotModel.ExamSessionApplicant.HasValue Then Return LKExamSessionTimeSlotModel.ExamSessionApplicant
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ExamSessionApplicant", value) = False Then
                value = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on the nullable Guid is True when the slot has no applicant, so
                    ' with no user rule an empty slot hides this field.
                    If ExamSessionApplicant Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " Public Methods"

    ''' <summary>
    ''' this routine ensures that the associated LKExamSessionTimeSlotModel is loaded
    ''' </summary>
    ''' <param name="ID">the Exam Session Time Slot ID to use</param>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' first check if we have it
        If Not Me.LKExamSessionTimeSlotModel Is Nothing Then Return New ServerReplyContext()

        ' not so get it
        Dim SResponse = Await New ExamSessionTimeSlotProxy().ExamSessionTimeSlotLookupItemAsync(ID)
        ' On failure the model stays as it was (still Nothing), so a later call tries the fetch
        ' again rather than keeping a failed result.
        If Not SResponse.Success Then Return SResponse.ToServerReplyContext()

        ' and save it 
        Me.LKExamSessionTimeSlotModel = SResponse.Model

        ' Success gives a new default reply, the same result as the early return when a model was
        ' already held, so callers cannot tell a fetch from a cache hit.
        Return (New ServerReplyContext())
    End Function

    ''' <summary>
    ''' A time slot lookup holds no lookups beyond its own row, so this waits for that row's model
    ''' (fetched only when none is held yet).
    ''' </summary>
    Public Async Function EnsureAllLookupsLoadedAsync() As Task
        ' ID is this class's own property. When a model is already held, EnsureItemLoadedAsync
        ' returns at once and no server call is made.
        Await EnsureItemLoadedAsync(ID)
    End Function

#End Region

End Class
