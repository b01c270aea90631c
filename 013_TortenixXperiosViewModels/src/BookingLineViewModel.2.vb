' Presents the fields of one booking line record (held in ItemModel) to data-bound views, and
' gives each field a value property plus label, visibility and tooltip properties. In design mode
' the getters return fixed placeholder values; otherwise they read the current ItemModel. The
' setters write into the model through ChangePropertyValue, raise change notifications, flag the
' model, this view model and (when attached) the parent collection as modified, and then report
' the old value through PropertyModified. Labels, tooltips and visibility first consult user hooks
' and fall back to language strings or built-in defaults. Status codes are mapped to display text.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class BookingLineViewModel

#Region "Properties"

#Region "Data Properties"
#Region "ApplicantsTeacherName"

    ''' <summary>
    ''' The attribute's arguments tie this editor to the ApplicantsTeacherName column of
    ''' tblBookingLine, with a maximum length of 256.
    ''' </summary>
    <VSEditor("tblBookingLine", "ApplicantsTeacherName", MaxLength:=256)>
    Public Property ApplicantsTeacherName As String
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                ' Designers have no ItemModel to read, so a fixed text lets the bound control
                ' render something.
                Return "(ApplicantsTeacherName Value)"
            End If

            ' ItemModel is read once into a local, so the null check and the read below use the
            ' same reference.
            Dim ref = ItemModel
            If Not ref Is Nothing Then
                Return ref.ApplicantsTeacherName
            End If

            ' With no model the value is Nothing; the Visible check below treats that the same as
            ' empty text.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: nothing is written, no flags are set and
            ' PropertyModified is not called. To clear the field, callers must assign "" instead.
            If value IsNot Nothing Then
                Dim ref = ItemModel
                If Not ref Is Nothing Then
                    ' The previous value is captured before ChangePropertyValue runs, so that
                    ' PropertyModified receives the value from before the change.
                    Dim old = ref.ApplicantsTeacherName
                    ' The change notification is raised only when ChangePropertyValue reports a
                    ' change.
                    If ChangePropertyValue(Of String)(ref.ApplicantsTeacherName, value, "ApplicantsTeacherName") Then
                        RaisePropertyChanged("ApplicantsTeacherName")
                    End If
                    ' This line and the three after it run whether or not the value actually
                    ' differed, so assigning the same text still flags the model and the view
                    ' model as modified.
                    ref.MarkAsModified()
                    ' The parent collection is flagged only while this line is attached to it.
                    ' ParentCollection is not touched otherwise.
                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    ' The trailing True is passed through unchanged. The same call shape is used
                    ' by every setter in this class.
                    PropertyModified(Of String)("ApplicantsTeacherName", old, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicantsTeacherName_Label As String
        Get
            Dim _ret As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the language
            ' string keyed by the field name is used, with the English caption passed alongside
            ' the key.
            If UserGetLabelDsc("ApplicantsTeacherName", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
            End If
            Return _ret
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherName_Visible As Boolean
        Get
            ' A Hide or Show result from the user hook overrides everything. The built-in rules
            ' apply only when the hook returns Notspecified.
            Select Case UserCodeCheckVisibility("ApplicantsTeacherName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Query Then
                        ' In VB, comparing a Nothing string with "" yields True. So in Query mode
                        ' the field is hidden both when the text is empty and when there is no
                        ' model. For example, a value of "Smith" stays visible.
                        If ApplicantsTeacherName = "" Then Return False
                    End If
                    Return True
            End Select

            ' Reached only when the hook returns an enum value other than the three handled above;
            ' such a field is hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherName_ToolTip As String
        Get
            ' Any non-empty user-defined tooltip is returned as is. An empty or Nothing result
            ' falls back to the language key formed from the field name plus "_ToolTip".
            Dim _ret As String = Me.UserDefinedToolTip("ApplicantsTeacherName")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("ApplicantsTeacherName_ToolTip", "Enter Applicants Teacher Name")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "AuditionTimeSlot"

    <VSEditor("tblBookingLine", "AuditionTimeSlot")>
    Public Property AuditionTimeSlot As Guid?
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                ' This is a design-time placeholder only; it is never read from the model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim ref = ItemModel
            If Not ref Is Nothing Then
                ' The model value is returned only when it holds a Guid. Otherwise control falls
                ' through to Nothing below.
                If ref.AuditionTimeSlot IsNot Nothing Then Return ref.AuditionTimeSlot
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            ' Unlike the string setters, this setter accepts Nothing and writes it to the model.
            ' AuditionTimeSlot_IsChecked relies on this to clear the slot.
            Dim ref = ItemModel
            If Not ref Is Nothing Then

                Dim old = ref.AuditionTimeSlot
                If ChangePropertyValue(Of Guid?)(ref.AuditionTimeSlot, value, "AuditionTimeSlot") Then
                    RaisePropertyChanged("AuditionTimeSlot")
                    ' Visibility in Query mode depends on whether the slot is Nothing, so bound
                    ' visibility must be re-evaluated whenever the value changes.
                    RaisePropertyChanged("AuditionTimeSlot_Visible")

                    ' Also raises a change for the AuditionTimeSlot_AuditionTimeSlotLK name, so
                    ' that bindings to that name refresh together with the id.
                    RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
                End If
                ref.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("AuditionTimeSlot", old, True)

            End If

        End Set
    End Property

    Public ReadOnly Property AuditionTimeSlot_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("AuditionTimeSlot", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return _ret
        End Get
    End Property

    ''' <summary>
    ''' This property acts as a checkbox over the optional slot. It is checked exactly when a slot
    ''' Guid is present.
    ''' </summary>
    Public Property AuditionTimeSlot_IsChecked As Boolean
        Get
            Return AuditionTimeSlot IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim old As Boolean
            ' The old checked state is taken before any clearing, so PropertyModified below sees
            ' the state from before the toggle.
            old = AuditionTimeSlot IsNot Nothing
            ' Unchecking assigns Nothing through the AuditionTimeSlot setter, which writes the
            ' model and sets the modified flags itself. Checking assigns no Guid, so the getter
            ' stays False until a slot is set. For example, setting True while the slot is Nothing
            ' still reads back False.
            If value = False Then
                AuditionTimeSlot = Nothing
            End If
            RaisePropertyChanged("AuditionTimeSlot_IsChecked")
            RaisePropertyChanged("AuditionTimeSlot_Visible")
            ' The checkbox change is reported separately from the slot change, using the Boolean
            ' checked state from before the toggle.
            PropertyModified(Of Boolean)("AuditionTimeSlot_IsChecked", old, True)
        End Set
    End Property

    Public ReadOnly Property AuditionTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionTimeSlot")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Query Then
                        ' In Query mode a missing slot hides the field; in other view modes it
                        ' shows even when empty.
                        If AuditionTimeSlot Is Nothing Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_ToolTip As String
        Get
            Dim _ret As String = Me.UserDefinedToolTip("AuditionTimeSlot")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("AuditionTimeSlot_ToolTip", "Enter Audition Time Slot")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "BookingID"

    <VSEditor("tblBookingLine", "BookingID")>
    Public Property BookingID As Guid
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time id is a placeholder only and is not meaningful data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no model, execution reaches End Get and VB returns the default Guid value for
            ' this non-nullable property.
            Dim ref = ItemModel
            If Not ref Is Nothing Then
                Return ref.BookingID
            End If

        End Get
        Set(value As Guid)

            Dim ref = ItemModel
            If Not ref Is Nothing Then

                Dim old = ref.BookingID
                ' A non-nullable Guid cannot be cleared here; every assignment passes a concrete
                ' id to ChangePropertyValue.
                If ChangePropertyValue(Of Guid)(ref.BookingID, value, "BookingID") Then
                    RaisePropertyChanged("BookingID")

                    ' Raises the change for the BookingID_BookingIDLK name, so bindings to that
                    ' name refresh with the id.
                    RaisePropertyChanged("BookingID_BookingIDLK")
                End If
                ref.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("BookingID", old, True)

            End If

        End Set
    End Property

    Public ReadOnly Property BookingID_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("BookingID", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("BookingID", "Booking ID")
            End If
            Return _ret
        End Get
    End Property

    Public ReadOnly Property BookingID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The Query-mode branch adds no condition, so when the hook returns
                    ' Notspecified the booking id is shown in every view mode.
                    If ViewMode = ViewModeEnum.Query Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingID_ToolTip As String
        Get
            Dim _ret As String = Me.UserDefinedToolTip("BookingID")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("BookingID_ToolTip", "Enter Booking ID")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "BookingLineID"

    ''' <summary>
    ''' This setter follows the same flow as the BookingID setter, but no related name is raised
    ''' after BookingLineID changes.
    ''' </summary>
    <VSEditor("tblBookingLine", "BookingLineID")>
    Public Property BookingLineID As Guid
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim ref = ItemModel
            If Not ref Is Nothing Then
                Return ref.BookingLineID
            End If

        End Get
        Set(value As Guid)

            Dim ref = ItemModel
            If Not ref Is Nothing Then

                Dim old = ref.BookingLineID
                If ChangePropertyValue(Of Guid)(ref.BookingLineID, value, "BookingLineID") Then
                    RaisePropertyChanged("BookingLineID")

                End If
                ref.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("BookingLineID", old, True)

            End If

        End Set
    End Property

    Public ReadOnly Property BookingLineID_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("BookingLineID", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineID", "Booking Line ID")
            End If
            Return _ret
        End Get
    End Property

    Public ReadOnly Property BookingLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with BookingID, the Query-mode branch adds no condition, so the line id
                    ' is always shown unless the hook hides it.
                    If ViewMode = ViewModeEnum.Query Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingLineID_ToolTip As String
        Get
            Dim _ret As String = Me.UserDefinedToolTip("BookingLineID")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineID_ToolTip", "Enter Booking Line ID")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "BookingLineNo"

    <VSEditor("tblBookingLine", "BookingLineNo")>
    Public Property BookingLineNo As Integer
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                ' A positive design-time number keeps the field visible in designers that use
                ' Query mode.
                Return 1
            End If

            ' With no model, VB returns the Integer default of 0 at End Get.
            Dim ref = ItemModel
            If Not ref Is Nothing Then
                Return ref.BookingLineNo
            End If

        End Get
        Set(value As Integer)

            Dim ref = ItemModel
            If Not ref Is Nothing Then

                Dim old = ref.BookingLineNo
                If ChangePropertyValue(Of Integer)(ref.BookingLineNo, value, "BookingLineNo") Then
                    RaisePropertyChanged("BookingLineNo")

                End If
                ref.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("BookingLineNo", old, True)

            End If

        End Set
    End Property

    Public ReadOnly Property BookingLineNo_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("BookingLineNo", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineNo", "Booking Line No")
            End If
            Return _ret
        End Get
    End Property

    Public ReadOnly Property BookingLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Query Then
                        ' Zero counts as empty in Query mode. For example, with no model the
                        ' getter yields 0, so the field is hidden; a line number of 3 is shown.
                        If BookingLineNo = 0 Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingLineNo_ToolTip As String
        Get
            Dim _ret As String = Me.UserDefinedToolTip("BookingLineNo")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineNo_ToolTip", "Enter Booking Line No")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "BookingLineStatus"

    Public ReadOnly Property BookingLineStatus_Formatted As String
        Get
            Dim _ret As String = ""
            ' A user hook may supply the display text. When it returns False, the single-letter
            ' status code is translated by the Select below.
            If UserGetFormattedValue("BookingLineStatus", _ret) = False Then
                Select Case BookingLineStatus
                    ' VB string comparison treats Nothing and "" as equal, so both a missing
                    ' status and an empty one match this case and display as "".
                    Case Nothing
                        Return ""
                    Case "A"
                        Return "Active"
                    Case "E"
                        Return "Two Tier Event"
                    Case "G"
                        Return "Group Direct Purchase"
                    Case "H"
                        Return "Hire Direct Purchase"
                    Case "Q"
                        Return "Queue For Schedule"
                    Case "T"
                        Return "Tuition Direct Purchase"
                    Case "U"
                        Return "Upload Evidence"
                    Case "V"
                        Return "Requires Verification"
                    Case "W"
                        Return "Waiting List"
                    ' Any code not listed, for example "X", displays as empty text rather than as
                    ' the raw code.
                    Case Else
                        Return ""
                End Select

            End If
            ' Reached only when UserGetFormattedValue returned True; _ret then holds the hook's
            ' text.
            Return _ret
        End Get
    End Property

    <VSEditor("tblBookingLine", "BookingLineStatus", MaxLength:=1)>
    Public Property BookingLineStatus As String
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                ' "A" is one of the mapped codes, so designers show "Active" in the formatted
                ' property.
                Return "A"
            End If

            Dim ref = ItemModel
            If Not ref Is Nothing Then
                Return ref.BookingLineStatus
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing value leaves the status untouched and
            ' sets no modified flags.
            If value IsNot Nothing Then
                Dim ref = ItemModel
                If Not ref Is Nothing Then
                    Dim old = ref.BookingLineStatus
                    If ChangePropertyValue(Of String)(ref.BookingLineStatus, value, "BookingLineStatus") Then
                        RaisePropertyChanged("BookingLineStatus")
                        ' The formatted text is derived from the status, so it must be re-read
                        ' whenever the code changes.
                        RaisePropertyChanged("BookingLineStatus_Formatted")
                    End If
                    ref.MarkAsModified()
                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("BookingLineStatus", old, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BookingLineStatus_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("BookingLineStatus", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineStatus", "Booking Line Status")
            End If
            Return _ret
        End Get
    End Property

    Public ReadOnly Property BookingLineStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Query Then
                        ' With the status Nothing or "", the field is hidden in Query mode. Note
                        ' that an unmapped code such as "X" stays visible even though its
                        ' formatted text is empty.
                        If BookingLineStatus = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingLineStatus_Active_Visible As Boolean
        Get
            ' Each status option has its own visibility key, built as the field name, an
            ' underscore and the option name. Unlike the field-level checks, the options are shown
            ' by default in every view mode.
            Select Case UserCodeCheckVisibility("BookingLineStatus_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the "E" (Two Tier Event) option: hidden only when the hook says Hide.
    ''' </summary>
    Public ReadOnly Property BookingLineStatus_TwoTierEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_TwoTierEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BookingLineStatus_GroupDirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_GroupDirectPurchase")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BookingLineStatus_HireDirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_HireDirectPurchase")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the "Q" (Queue For Schedule) option; no Query-mode rule applies.
    ''' </summary>
    Public ReadOnly Property BookingLineStatus_QueueForSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_QueueForSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BookingLineStatus_TuitionDirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_TuitionDirectPurchase")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BookingLineStatus_UploadEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_UploadEvidence")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BookingLineStatus_RequiresVerification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineStatus_RequiresVerification")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BookingLineStatus_WaitingList_Visible As Boolean
        Get
            ' This is the last of the nine option checks, one for each mapped status code. Any
            ' unrecognised hook result hides the option.
            Select Case UserCodeCheckVisibility("BookingLineStatus_WaitingList")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingLineStatus_ToolTip As String
        Get
            Dim _ret As String = Me.UserDefinedToolTip("BookingLineStatus")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineStatus_ToolTip", "Enter Booking Line Status")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "BookingLineType"

    ''' <summary>
    ''' The attribute limits this column to one character, like BookingLineStatus, but no formatted
    ''' mapping exists for the type codes.
    ''' </summary>
    <VSEditor("tblBookingLine", "BookingLineType", MaxLength:=1)>
    Public Property BookingLineType As String
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                ' A design-time placeholder text only; it is never read from the model.
                Return "(BookingLineType Value)"
            End If

            Dim ref = ItemModel
            If Not ref Is Nothing Then
                Return ref.BookingLineType
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored; only non-null text reaches ChangePropertyValue.
            If value IsNot Nothing Then
                Dim ref = ItemModel
                If Not ref Is Nothing Then
                    Dim old = ref.BookingLineType
                    If ChangePropertyValue(Of String)(ref.BookingLineType, value, "BookingLineType") Then
                        RaisePropertyChanged("BookingLineType")
                    End If
                    ref.MarkAsModified()
                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("BookingLineType", old, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BookingLineType_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("BookingLineType", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineType", "Booking Line Type")
            End If
            Return _ret
        End Get
    End Property

    Public ReadOnly Property BookingLineType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Query Then
                        ' Nothing and "" both hide the type in Query mode, as for the other string
                        ' fields.
                        If BookingLineType = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingLineType_ToolTip As String
        Get
            Dim _ret As String = Me.UserDefinedToolTip("BookingLineType")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("BookingLineType_ToolTip", "Enter Booking Line Type")
            End If
            Return _ret
        End Get
    End Property

#End Region

#Region "BookingPupil"

    ''' <summary>
    ''' This is an optional pupil reference. It follows the same nullable pattern as
    ''' AuditionTimeSlot, including the IsChecked companion property.
    ''' </summary>
    <VSEditor("tblBookingLine", "BookingPupil")>
    Public Property BookingPupil As Guid?
        Get
            'Design Time View Requires a Value to view
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim ref = ItemModel
            If Not ref Is Nothing Then
                ' When the model holds no pupil, the getter falls through and returns Nothing.
                If ref.BookingPupil IsNot Nothing Then Return ref.BookingPupil
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            ' Nothing is accepted here and written to the model, so clearing the pupil also marks
            ' the line modified.
            Dim ref = ItemModel
            If Not ref Is Nothing Then

                Dim old = ref.BookingPupil
                If ChangePropertyValue(Of Guid?)(ref.BookingPupil, value, "BookingPupil") Then
                    RaisePropertyChanged("BookingPupil")
                    ' Visibility is raised because the Query-mode rule depends on whether a pupil
                    ' is set. No related lookup name is raised for this field.
                    RaisePropertyChanged("BookingPupil_Visible")

                End If
                ref.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("BookingPupil", old, True)

            End If

        End Set
    End Property

    Public ReadOnly Property BookingPupil_Label As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("BookingPupil", _ret) = False Then
                _ret = XperiosLanguage.GetLanguageString("BookingPupil", "Booking Pupil")
            End If
            Return _ret
        End Get
    End Property

    Public Property BookingPupil_IsChecked As Boolean
        Get
            ' The checkbox is checked exactly when a pupil Guid is present.
            Return BookingPupil IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim old As Boolean
            old = BookingPupil IsNot Nothing
            ' Unchecking clears the pupil through the BookingPupil setter. Checking leaves the
            ' value unchanged, so the getter stays False until a pupil is assigned.
            If value = False Then
                BookingPupil = Nothing
            End If
            RaisePropertyChanged("BookingPupil_IsChecked")
            RaisePropertyChanged("BookingPupil_Visible")
            PropertyModified(Of Boolean)("BookingPupil_IsChecked", old, True)
        End Set
    End Property


    Public ReadOnly Property BookingPupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingPupil")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Query Then
                        ' A missing pupil hides the field only in Query mode.
                        If BookingPupil Is Nothing Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BookingPupil_ToolTip As String
        Get
            ' The tooltip falls back to the "BookingPupil_ToolTip" language key when no
            ' user-defined text is returned.
            Dim _ret As String = Me.UserDefinedToolTip("BookingPupil")
            If _ret = "" Then
                _ret = XperiosLanguage.GetLanguageString("BookingPupil_ToolTip", "Enter Booking Pupil")
            End If
            Return _ret
        End Get
    End Property

#End Region


#End Region

#End Region
End Class
