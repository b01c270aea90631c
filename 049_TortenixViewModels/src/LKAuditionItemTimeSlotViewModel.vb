' Wraps one audition item time slot model for binding, giving each field a matching label and
' visibility flag, plus formatted text for the slot time. Value properties read straight from
' LKAuditionItemTimeSlotModel. In design mode, or while no model is set, they return fixed
' placeholder values, so views can bind before GetItem has run. Label, visibility and formatting
' first ask the base-class user helpers, keyed by field name, and use built-in text and rules only
' when those report no override. GetItem fetches the model by ID through the data proxy and
' replaces it only on success.
Imports Tortenix.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Imports Zendevio.ViewModels

Public Class LKAuditionItemTimeSlotViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionItemTimeSlotViewModel

    ''' <summary>
    ''' Single source for every value property below; replacing it changes what all of them return,
    ''' and while it is Nothing they return placeholders.
    ''' </summary>
    Public Property LKAuditionItemTimeSlotModel As LKAuditionItemTimeSlotModel Implements ILKAuditionItemTimeSlotViewModel.LKAuditionItemTimeSlotModel

    ''' <summary>
    ''' Design mode or a missing model yields a fixed placeholder ID instead of reading through a
    ''' Nothing model; the other value properties follow the same guard.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemTimeSlotModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionItemTimeSlotModel.ID
        End Get
    End Property
    Public ReadOnly Property AuditionItemTimeSlot_Label As String
        Get
            Dim strL As String = ""
            ' UserGetLabelDsc fills strL and returns True when a user label exists for the key;
            ' otherwise the localised string for the same key is used, with the English text as
            ' default. Every _Label property below follows this pattern.
            If Not UserGetLabelDsc("AuditionItemTimeSlot", strL) Then strL = Language.GetLanguageString("AuditionItemTimeSlot", "Audition Item Time Slot")
            Return strL
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Visible As Boolean
        Get
            ' Disabled and Hidden both hide the field, Visible and Optional show it, and any other
            ' setting hides it; the same mapping repeats for each field, except where Optional
            ' also checks for a value.
            Select Case UserCodeCheckVisibility("AuditionItemTimeSlot")
                Case CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Optional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionItem As Guid Implements ILKAuditionItemTimeSlotViewModel.AuditionItem
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemTimeSlotModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionItemTimeSlotModel.AuditionItem
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Label As String
        Get
            Dim strL As String = ""
            If Not UserGetLabelDsc("AuditionItem", strL) Then strL = Language.GetLanguageString("AuditionItem", "Audition Item")
            Return strL
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem")
                Case CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Optional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SlotTime As Date Implements ILKAuditionItemTimeSlotViewModel.SlotTime
        Get
            ' Design-time date so the formatted and visibility properties still have a value to
            ' work with.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemTimeSlotModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKAuditionItemTimeSlotModel.SlotTime
        End Get
    End Property
    Public ReadOnly Property SlotTime_Formatted As String
        Get
            Dim str As String = ""
            ' Without a user format the date is shown in the current UI culture as day,
            ' abbreviated month and two-digit year, so the time of day is dropped; e.g. 5 March
            ' 2024 14:30 gives 05-Mar-24 in an English culture.
            If Not UserGetFormattedValue("SlotTime", str) Then str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SlotTime)
            Return str
        End Get
    End Property

    Public ReadOnly Property SlotTime_Label As String
        Get
            Dim strL As String = ""
            If Not UserGetLabelDsc("SlotTime", strL) Then strL = Language.GetLanguageString("SlotTime", "Slot Time")
            Return strL
        End Get
    End Property

    Public ReadOnly Property SlotTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SlotTime")
                Case CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Optional
                    ' Under Optional the slot time is hidden while it equals the default Date
                    ' value, that is when no time has been set.
                    If SlotTime = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AvailableSpaces As Byte Implements ILKAuditionItemTimeSlotViewModel.AvailableSpaces
        Get
            ' Both space counts return 1 rather than 0 in design mode or without a model.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemTimeSlotModel Is Nothing Then Return CType(1, Byte)
            Return LKAuditionItemTimeSlotModel.AvailableSpaces
        End Get
    End Property
    Public ReadOnly Property AvailableSpaces_Label As String
        Get
            Dim strL As String = ""
            If Not UserGetLabelDsc("AvailableSpaces", strL) Then strL = Language.GetLanguageString("AvailableSpaces", "Available Spaces")
            Return strL
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AvailableSpaces")
                Case CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Optional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AllocatedSpaces As Byte Implements ILKAuditionItemTimeSlotViewModel.AllocatedSpaces
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemTimeSlotModel Is Nothing Then Return CType(1, Byte)
            Return LKAuditionItemTimeSlotModel.AllocatedSpaces
        End Get
    End Property
    Public ReadOnly Property AllocatedSpaces_Label As String
        Get
            Dim strL As String = ""
            If Not UserGetLabelDsc("AllocatedSpaces", strL) Then strL = Language.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            Return strL
        End Get
    End Property

    Public ReadOnly Property AllocatedSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedSpaces")
                Case CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Optional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Duration As Integer Implements ILKAuditionItemTimeSlotViewModel.Duration
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemTimeSlotModel Is Nothing Then Return CType(1, Integer)
            Return LKAuditionItemTimeSlotModel.Duration
        End Get
    End Property
    Public ReadOnly Property Duration_Label As String
        Get
            Dim strL As String = ""
            If Not UserGetLabelDsc("Duration", strL) Then strL = Language.GetLanguageString("Duration", "Duration")
            Return strL
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Optional
                    ' Duration = Nothing compares against 0, so under Optional a duration of 0 is
                    ' hidden while 45 is shown.
                    If Duration = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            'updated 29-Oct-20

            AbbrvDsc = GetAbbrv()
            ' Assigning to the property name inside Get sets its return value; the GetAbbrv result
            ' is used unless it is empty, in which case an abbreviation is derived from
            ' DisplayName.
            If AbbrvDsc = "" Then AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
            Return AbbrvDsc
        End Get
    End Property

    ''' <summary>
    ''' Recomputed from GetDisplayName on every read; nothing is cached, so AbbrvDsc always derives
    ''' from the current name.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            'updated 29-Oct-20

            DisplayName = GetDisplayName()
            Return DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Loads the slot by ID; on failure the proxy reply is returned and the current model is kept,
    ''' so the properties keep showing old data or placeholders.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        'updated 18-Jun-21
        Dim SR As ServerLKModelReplyContext(Of LKAuditionItemTimeSlotModel)
        Dim pxy As New AuditionItemTimeSlotProxy

        SR = Await pxy.AuditionItemTimeSlotLookupItemAsync(ID, False)
        If Not SR.Success Then Return SR.ToServerReplyContext
        ' Only the model is replaced; this method raises no property-change notification for the
        ' new values.
        LKAuditionItemTimeSlotModel = SR.Model

        ' On success a fresh ServerReplyContext is returned rather than the proxy reply.
        Return New ServerReplyContext
    End Function


End Class
