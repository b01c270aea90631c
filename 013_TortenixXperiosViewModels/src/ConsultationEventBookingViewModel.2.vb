' Presents one consultation event booking to bound views. Each editable field is read from the
' item model when there is one, then from the lookup view model's stored value, and otherwise
' returns a type default. Session and contact details are read-only projections of looked-up
' items. Every field has companion label, visibility and tooltip properties, and dates also have
' formatted text; each of these asks a user-code override first, then falls back to language
' strings or view-mode rules. Setters write only through the item model, then raise change
' notifications and mark the model, the parent collection and this view model as modified. The
' constructor wires the item to its collection and optional lookup view model before
' InitialiseViewModel runs.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventBookingViewModel

#Region "Properties"

    ''' <summary>
    ''' A user-defined tooltip wins. Otherwise the language string keyed by the field name plus
    ''' "_ToolTip" is used, with the English text passed as the fallback.
    ''' </summary>
    Public ReadOnly Property ReminderSent_ToolTip As String
        Get
            Dim _tooltip As String = UserDefinedToolTip("ReminderSent")

            ' Only an empty result triggers the fallback. VB string equality treats Nothing as
            ' empty, so a missing user tooltip also falls back.
            If _tooltip = "" Then _tooltip = XperiosLanguage.GetLanguageString("ReminderSent_ToolTip", "Enter Reminder Sent")

            Return _tooltip
        End Get
    End Property
    ''' <summary>
    ''' Read order: design mode returns a fixed sample; otherwise the booking model's field, then
    ''' the lookup view model's value, and otherwise 0.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            ' In the designer there is no model, so a placeholder keeps bound controls populated.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return DirectCast(ItemModel, ConsultationEventBookingModel).SessionNo
            ElseIf LKConsultationEventBookingViewModel IsNot Nothing Then
                ' The column name string is the key into the lookup view model's stored values.
                Return LKConsultationEventBookingViewModel.GetValue(Of Integer)("SessionNo")
            Else
                ' Nothing converts to 0 for an Integer. The Browse visibility rule below treats
                ' that as no session number.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            ' With no item model the assignment is dropped. The lookup view model is never written
            ' from here.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before the change so PropertyModified can be
                ' given the old value.
                Dim offvalue As Integer = DirectCast(ItemModel, ConsultationEventBookingModel).SessionNo
                ' ChangePropertyValue's result only decides whether PropertyChanged is raised. The
                ' modified flags below are set on every assignment, even when the value is the
                ' same.
                If ChangePropertyValue(DirectCast(ItemModel, ConsultationEventBookingModel).SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                ' Flags spread outward: the model, then the parent collection only if this item is
                ' attached, then this view model. A detached item never marks a collection.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionNo", offvalue, True)
            End If

        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns False, _label is replaced by the language string keyed by the
    ''' bare field name, with the English caption as fallback.
    ''' </summary>
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim _label As String = ""

            If Not UserGetLabelDsc("SessionNo", _label) Then _label = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' An explicit Hide or Show from user code wins. Notspecified falls back to the view mode, and
    ''' any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse mode a session number of 0 hides the field. For example,
                            ' SessionNo 0 gives False and SessionNo 3 gives True; every other view
                            ' mode shows it.
                            If SessionNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim _tooltip As String = UserDefinedToolTip("SessionNo")

            If _tooltip = "" Then _tooltip = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")

            Return _tooltip
        End Get
    End Property
    ''' <summary>
    ''' This field uses the same read path as SessionNo. Design mode and the no-source case both
    ''' return False, so an unset value looks the same as an unchecked one.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "TeacherPresentAtStart")>
    Public Property TeacherPresentAtStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            If ItemModel IsNot Nothing Then
                Return DirectCast(ItemModel, ConsultationEventBookingModel).TeacherPresentAtStart
            ElseIf LKConsultationEventBookingViewModel IsNot Nothing Then
                Return LKConsultationEventBookingViewModel.GetValue(Of Boolean)("TeacherPresentAtStart")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim offvalue As Boolean = DirectCast(ItemModel, ConsultationEventBookingModel).TeacherPresentAtStart
                ' Only the field name and the new value differ from the SessionNo setter; the
                ' modified-flag sequence that follows is identical.
                If ChangePropertyValue(DirectCast(ItemModel, ConsultationEventBookingModel).TeacherPresentAtStart, value, "TeacherPresentAtStart") Then
                    RaisePropertyChanged("TeacherPresentAtStart")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TeacherPresentAtStart", offvalue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property TeacherPresentAtStart_Label As String
        Get
            Dim _label As String = ""

            If Not UserGetLabelDsc("TeacherPresentAtStart", _label) Then _label = XperiosLanguage.GetLanguageString("TeacherPresentAtStart", "Teacher Present At Start")
            Return _label
        End Get
    End Property
    Public ReadOnly Property TeacherPresentAtStart_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("TeacherPresentAtStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is only a Case Else branch, so with no user override the field shows
                    ' in every view mode, including Browse, even when it is False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherPresentAtStart_ToolTip As String
        Get
            Dim _tooltip As String = UserDefinedToolTip("TeacherPresentAtStart")

            If _tooltip = "" Then _tooltip = XperiosLanguage.GetLanguageString("TeacherPresentAtStart_ToolTip", "Enter Teacher Present At Start")

            Return _tooltip
        End Get
    End Property
    ''' <summary>
    ''' This is a Guid reference to an applicant. With neither a model nor a lookup value the getter
    ''' returns the default Guid.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design-time placeholder, parsed from text on each read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return DirectCast(ItemModel, ConsultationEventBookingModel).TuitionApplicant
            ElseIf LKConsultationEventBookingViewModel IsNot Nothing Then
                Return LKConsultationEventBookingViewModel.GetValue(Of Guid)("TuitionApplicant")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim offvalue As Guid = DirectCast(ItemModel, ConsultationEventBookingModel).TuitionApplicant
                If ChangePropertyValue(DirectCast(ItemModel, ConsultationEventBookingModel).TuitionApplicant, value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                    ' The lookup-derived property is also notified, so any display of the chosen
                    ' applicant refreshes together with its key.
                    RaisePropertyChanged("TuitionApplicant_TuitionApplicantLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TuitionApplicant", offvalue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim _label As String = ""

            If Not UserGetLabelDsc("TuitionApplicant", _label) Then _label = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return _label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with TeacherPresentAtStart, no view mode hides this field unless user
                    ' code does.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim _tooltip As String = UserDefinedToolTip("TuitionApplicant")

            If _tooltip = "" Then _tooltip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")

            Return _tooltip
        End Get
    End Property


#End Region
    ''' <summary>
    ''' A typed view of the base LKViewModel. DirectCast throws at runtime if a lookup view model of
    ''' another type was assigned, and yields Nothing when none is set.
    ''' </summary>
    Public ReadOnly Property LKConsultationEventBookingViewModel As LKConsultationEventBookingViewModel
        Get
            Return DirectCast(LKViewModel, LKConsultationEventBookingViewModel)
        End Get
    End Property
    ''' <summary>
    ''' A detached item with no parent collection has no root. Otherwise the collection's root is
    ''' returned, so every item in one collection reports the same root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
    Public Sub New(ParentCollection As ConsultationEventBookingViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' All wiring is assigned before InitialiseViewModel runs, so initialisation sees the
        ' collection, model, lookup view model and flags.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional gives a Nothing parent view model, rather than an exception, when
        ' no collection is passed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching adds this item to the collection's VmList through ParentCollection, so Attach
        ' needs a collection. Detached items stay out of the list.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "ConsultationEventBookings"

        ' This must stay last because it depends on the fields set above.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies a fresh lookup view model holding a new, empty lookup model, and replaces whatever
    ''' LKViewModel held before.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim _LKViewModel As New LKConsultationEventBookingViewModel
        _LKViewModel.LKConsultationEventBookingModel = New LKConsultationEventBookingModel
        LKViewModel = _LKViewModel
    End Sub

    ''' <summary>
    ''' When a parent collection exists, its session list is returned, so every item in that
    ''' collection reads the same list. Only a standalone item uses its own field.
    ''' </summary>
    Public Property ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ConsultationEventSessionLK
            Else

                Return m_ConsultationEventSessionLK
            End If
        End Get
        Set(value As List(Of LKConsultationEventSessionViewModel))
            ' Assigning only changes what the getter returns for items without a parent
            ' collection. The notification is raised under the name ConsultationEventSession.
            If ChangePropertyValue(m_ConsultationEventSessionLK, value, "") Then RaisePropertyChanged("ConsultationEventSession")
        End Set
    End Property
    ''' <summary>
    ''' Source order: a non-Nothing result from GetAvailableLK wins and is copied into a new list.
    ''' Otherwise the full session list is filtered by FilterLookup under the key
    ''' ConsultationEventSession; with neither source the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
        Get
            Dim availableItems = GetAvailableLK(Of LKConsultationEventSessionViewModel)()
            If availableItems IsNot Nothing Then
                Return availableItems.ToList()
            ElseIf ConsultationEventSessionLK IsNot Nothing Then
                Return FilterLookup("ConsultationEventSession", ConsultationEventSessionLK)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' A read-only projection of the looked-up session item: every ConsultationEventSession_
    ''' property reads from ConsultationEventSession_ConsultationEventSessionLK, and nothing here
    ''' writes back.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEvent")>
    Public ReadOnly Property ConsultationEventSession_ConsultationEvent As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim item = ConsultationEventSession_ConsultationEventSessionLK
            ' When no session is selected, If converts Nothing to the default Guid.
            Return If(item Is Nothing, Nothing, item.ConsultationEvent)
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ConsultationEvent_Label As String
        Get
            Dim _label As String = ""
            ' The user override key is the prefixed name, but the language key is the bare column
            ' name.
            If Not UserGetLabelDsc("ConsultationEventSession_ConsultationEvent", _label) Then _label = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ConsultationEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TeacherID follows the same lookup path as ConsultationEvent and yields the default Guid when
    ''' no session item is found.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "TeacherID")>
    Public ReadOnly Property ConsultationEventSession_TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim item = ConsultationEventSession_ConsultationEventSessionLK
            Return If(item Is Nothing, Nothing, item.TeacherID)
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_TeacherID_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession_TeacherID", _label) Then _label = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' With no session item the default Date is returned. The Browse visibility rule treats that
    ''' value as empty.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "FromDate")>
    Public ReadOnly Property ConsultationEventSession_FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder date so the designer shows a sample.
                Return CDate("01-Jan-2000")
            End If
            Dim item = ConsultationEventSession_ConsultationEventSessionLK
            Return If(item Is Nothing, Nothing, item.FromDate)
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied format wins. Otherwise the value is written as two-digit day, abbreviated
    ''' month name and two-digit year using the current UI culture, so month names follow the UI
    ''' language.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_FromDate_Formatted As String
        Get
            Dim _formattedvalue As String = ""
            ' There is no HasValue check here. A missing session item formats the default Date
            ' instead of giving an empty string.
            If Not UserGetFormattedValue("ConsultationEventSession_FromDate", _formattedvalue) Then _formattedvalue = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ConsultationEventSession_FromDate)
            Return _formattedvalue
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_FromDate_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession_FromDate", _label) Then _label = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Comparing with Nothing tests for the default Date, so an unselected
                            ' session hides From Date in Browse mode.
                            If ConsultationEventSession_FromDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' To Date follows the same lookup, default, formatting and visibility rules as From Date.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ToDate")>
    Public ReadOnly Property ConsultationEventSession_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim item = ConsultationEventSession_ConsultationEventSessionLK
            Return If(item Is Nothing, Nothing, item.ToDate)
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToDate_Formatted As String
        Get
            Dim _formattedvalue As String = ""
            If Not UserGetFormattedValue("ConsultationEventSession_ToDate", _formattedvalue) Then _formattedvalue = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ConsultationEventSession_ToDate)
            Return _formattedvalue
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToDate_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession_ToDate", _label) Then _label = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' As with From Date, the default Date value hides the field only in
                            ' Browse mode.
                            If ConsultationEventSession_ToDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable date: it has no value when there is no session item or when the session's
    ''' LastNotification is empty.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "LastNotification")>
    Public ReadOnly Property ConsultationEventSession_LastNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim item = ConsultationEventSession_ConsultationEventSessionLK
            ' Because the other branch is Date?, Nothing here stays a null value rather than
            ' becoming the default Date.
            Return If(item Is Nothing, Nothing, item.LastNotification)
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_LastNotification_Formatted As String
        Get
            Dim _formattedvalue As String = ""
            If Not UserGetFormattedValue("ConsultationEventSession_LastNotification", _formattedvalue) Then
                ' Text is produced only when a value exists, so a missing notification gives an
                ' empty string, unlike From Date and To Date.
                If ConsultationEventSession_LastNotification.HasValue Then _formattedvalue = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ConsultationEventSession_LastNotification)
            End If
            Return _formattedvalue
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_LastNotification_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession_LastNotification", _label) Then _label = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_LastNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' HasValue is used because the property is nullable. A session that
                            ' was never notified is hidden in Browse mode.
                            If Not ConsultationEventSession_LastNotification.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Contact fields are read from ContactID_ContactLK with the null-conditional operator, so a
    ''' missing contact yields Nothing rather than an exception.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows bracketed sample text in place of the real name.
                Return "(ContactName Value)"
            End If
            Return ContactID_ContactLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_ContactName", _label) Then _label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' VB string equality treats Nothing as empty. A missing contact and an
                            ' empty name therefore both hide the field in Browse mode.
                            If ContactID_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean from the contact lookup: with no contact, If converts Nothing to False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim item = ContactID_ContactLK
            Return If(item Is Nothing, Nothing, item.Individual)
        End Get
    End Property
    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_Individual", _label) Then _label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no Browse rule for Individual, so a False value still shows unless
                    ' user code hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Title uses the same null-conditional contact read as ContactName; MaxLength is passed to the
    ''' editor attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Return ContactID_ContactLK?.Title
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_Title", _label) Then _label = XperiosLanguage.GetLanguageString("Title", "Title")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' A blank or missing title hides the field in Browse mode only.
                            If ContactID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First Name reads the contact lookup item and yields Nothing when there is no contact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return ContactID_ContactLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_FirstName", _label) Then _label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' A missing contact or empty first name hides the field when browsing;
                            ' edit-type modes always show it.
                            If ContactID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Middle Name follows the same read and visibility pattern as the other contact name fields.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            End If
            Return ContactID_ContactLK?.MiddleName
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_MiddleName", _label) Then _label = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' A middle name that is often blank is hidden in Browse mode rather
                            ' than shown as an empty row.
                            If ContactID_MiddleName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last Name reads the contact lookup item; no contact gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return ContactID_ContactLK?.LastName
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_LastName", _label) Then _label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Nothing and an empty string both count as blank here, so the field
                            ' hides in Browse mode for either.
                            If ContactID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Known As uses the same null-conditional contact read and Browse rule as the name fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If
            Return ContactID_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_KnownAs", _label) Then _label = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            If ContactID_KnownAs = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Email is read from the contact lookup item; with no contact the result is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Return ContactID_ContactLK?.Email
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContactID_Email", _label) Then _label = XperiosLanguage.GetLanguageString("Email", "Email")
            Return _label
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' An empty or missing email hides the field only in Browse mode; every
                            ' other view mode shows it.
                            If ContactID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
