' Wraps one ConsultationEventBooking_SelectBookerSummaryModel as a list item for binding. Each
' model field is exposed as a property, with _Label, _Visible and _ToolTip companions and, for the
' two dates, a _Formatted text. Getters read through ItemModel, return fixed values in design mode
' and type defaults when no model is set. Setters write through ChangePropertyValue, raise change
' notifications, mark the model, this item and, when attached, the parent collection as modified,
' and then report the old value to PropertyModified. Label, tooltip, format and visibility first
' ask user-code hooks in the base class and fall back to built-in defaults. The collection given
' to the constructor is the link that setters and both Parent… properties go through.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ConsultationEventBooking_SelectBookerSummaryViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. The constructor assigns it only outside
    ''' design mode. Setters use it to flag the collection as modified, and
    ''' ParentUpdateableViewModel and ParentContainerViewModel use it to reach further up.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventBooking_SelectBookerSummaryViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed access to the base class's ItemModelBase. Every field property below reads and writes
    ''' through it and treats Nothing as "no row": getters fall back to the type default and setters
    ''' return without doing anything.
    ''' </summary>
    Public Property ItemModel As ConsultationEventBooking_SelectBookerSummaryModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ConsultationEventBooking_SelectBookerSummaryModel)
            ItemModelBase = value
        End Set
    End Property

#Region " ActivityPlanDsc "
    ''' <summary>
    ''' The attribute carries a table name, a column name and a MaxLength of 100 as metadata. The
    ''' setter below does not check the length itself, so a longer string is passed on to the model
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblActivityPlan",
              "ActivityPlanDsc",
              MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            Dim Result As String
            ' The design-mode check comes before ItemModel is read, so the getter returns a fixed
            ' text even when no model has been assigned.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            ElseIf ItemModel Is Nothing Then
                ' With no model the getter returns Nothing. ActivityPlanDsc_Visible then compares
                ' this to "" and hides the field in ViewDetail mode.
                Result = Nothing
            Else
                Result = ItemModel.ActivityPlanDsc
            End If
            Return Result
        End Get
        Set(value As String)
            ' A Nothing value is dropped rather than written, so a binding can never set this
            ' field to null. An empty string still goes through and is stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            ' The previous value is captured before the write so it can be handed to
            ' PropertyModified after the model has changed.
            Dim oldvalue As String = ItemModel.ActivityPlanDsc

            ' Change notification depends on ChangePropertyValue's Boolean result. The flag
            ' updates after this If run on every call that passed the two guards, including calls
            ' that set the same value again.
            If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                RaisePropertyChanged("ActivityPlanDsc")
            End If

            ' The model is marked first, then the parent collection, then this item. All three are
            ' set before PropertyModified runs, so that hook sees every flag already updated.
            ItemModel.MarkAsModified()
            ' Only an attached item flags its collection as modified. An item constructed with
            ' Attach False changes only its own model and its own Modified flag.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Receives the property name and the value that was in the model before this call, not
            ' the new one.
            PropertyModified(Of String)("ActivityPlanDsc", oldvalue)
        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            ' The key serves both as the user-label lookup name and as the language-resource key.
            Const LABELNAME = "ActivityPlanDsc"
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result by reference and returns True when a user-defined label
            ' exists. Only when it returns False does the language lookup run, with the key and an
            ' English default text.
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Activity Plan")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' A user-code rule takes priority: Hide or Show decides the result outright, and only
            ' Default falls through to the built-in rule below.
            Select Case Me.UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' The built-in rule differs only in ViewDetail mode. Every other view mode
                    ' shows the field regardless of its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' VB's = operator treats Nothing as equal to "". Both an empty description
                        ' and a missing model (whose getter returns Nothing) therefore hide the
                        ' field in ViewDetail mode.
                        If Me.ActivityPlanDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' members handled above.
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' A user-defined tooltip is used when one exists. An empty result falls back to the
            ' text "Enter" followed by the property name.
            Dim Result As String = UserDefinedToolTip("ActivityPlanDsc")
            If Result = "" Then Result = "Enter ActivityPlanDsc"
            Return Result
        End Get
    End Property
#End Region

#Region " ConsultationEventBooking "
    ''' <summary>
    ''' Unlike the string fields, this attribute carries no MaxLength argument.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking",
              "ConsultationEventBooking")>
    Public Property ConsultationEventBooking As System.Guid
        Get
            Dim Result As System.Guid
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                ' Assigning Nothing to a Guid yields the type's default value, so a missing model
                ' gives the default Guid rather than a null.
                Result = Nothing
            Else
                Result = ItemModel.ConsultationEventBooking
            End If
            Return Result
        End Get
        Set(value As System.Guid)
            ' Guid is a value type, so there is no Nothing check on value. Only a missing model
            ' stops the write.
            If ItemModel Is Nothing Then Return
            Dim oldvalue As System.Guid = ItemModel.ConsultationEventBooking

            If ChangePropertyValue(Of System.Guid)(ItemModel.ConsultationEventBooking, value, "ConsultationEventBooking") Then
                RaisePropertyChanged("ConsultationEventBooking")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)("ConsultationEventBooking", oldvalue)
        End Set
    End Property
    Public ReadOnly Property ConsultationEventBooking_Label As String
        Get
            Const LABELNAME = "ConsultationEventBooking"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Consultation Event Booking")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationEventBooking")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' The Select has only a Case Else, so the Default branch shows this field in
                    ' every view mode without looking at its value.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            ' As in the other _Visible properties, this line runs only for a user-code result
            ' outside Hide, Show and Default.
            Return False
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ConsultationEventBooking")
            If Result = "" Then Result = "Enter ConsultationEventBooking"
            Return Result
        End Get
    End Property
#End Region

#Region " ConsultationEventSession "
    ''' <summary>
    ''' The attribute names the same table as ConsultationEventBooking, while the value is read from
    ''' ItemModel.ConsultationEventSession.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking",
              "ConsultationEventSession")>
    Public Property ConsultationEventSession As System.Guid
        Get
            Dim Result As System.Guid
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                ' With no model the default Guid is returned, and the setter below will not store
                ' anything.
                Result = Nothing
            Else
                Result = ItemModel.ConsultationEventSession
            End If
            Return Result
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim oldvalue As System.Guid = ItemModel.ConsultationEventSession

            ' The write, notification and flag sequence matches the other Guid setters in this
            ' class. Only the property name passed along differs.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then
                RaisePropertyChanged("ConsultationEventSession")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)("ConsultationEventSession", oldvalue)
        End Set
    End Property
    Public ReadOnly Property ConsultationEventSession_Label As String
        Get
            Const LABELNAME = "ConsultationEventSession"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Consultation Event Session")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        ' The Default branch always returns True here, so only a user-code Hide
                        ' can remove this field.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ConsultationEventSession")
            If Result = "" Then Result = "Enter ConsultationEventSession"
            Return Result
        End Get
    End Property
#End Region

#Region " ContactID "
    ''' <summary>
    ''' Same shape as the other Guid fields; the attribute ties it to the ContactID column.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking",
              "ContactID")>
    Public Property ContactID As System.Guid
        Get
            Dim Result As System.Guid
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                ' The default Guid comes back when there is no model, so a binding shows that
                ' value rather than an empty field.
                Result = Nothing
            Else
                Result = ItemModel.ContactID
            End If
            Return Result
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim oldvalue As System.Guid = ItemModel.ContactID

            ' A Guid equal to the current one still leads to MarkAsModified and the Modified flags
            ' after this If, as in every setter here.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)("ContactID", oldvalue)
        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Const LABELNAME = "ContactID"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Contact ID")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        ' The Default branch shows ContactID in every view mode regardless of its
                        ' value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' The override is looked up under the property's own name, "ContactID".
            Dim Result As String = UserDefinedToolTip("ContactID")
            If Result = "" Then Result = "Enter ContactID"
            Return Result
        End Get
    End Property
#End Region

#Region " DateBooked "
    ''' <summary>
    ''' Read-only text companion of DateBooked. The DateBooked setter raises a notification for it,
    ''' so a bound label refreshes together with the date.
    ''' </summary>
    Public ReadOnly Property DateBooked_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-code formatted value wins. UserGetFormattedValue fills Result by reference
            ' and returns True when it supplied one.
            If Not UserGetFormattedValue("DateBooked", Result) Then
                ' The fallback pattern "dd-MMM-yy" gives a two-digit day, the current UI culture's
                ' abbreviated month name and a two-digit year. Any time-of-day part of the value
                ' is not shown.
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateBooked)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblConsultationEventBooking",
              "DateBooked")>
    Public Property DateBooked As System.DateTime
        Get
            Dim Result As System.DateTime
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal according to the current culture's date rules.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel Is Nothing Then
                ' Nothing assigned to a DateTime yields Date.MinValue. This is exactly the value
                ' DateBooked_Visible tests to hide the field in ViewDetail mode when no model is
                ' set.
                Result = Nothing
            Else
                Result = ItemModel.DateBooked
            End If
            Return Result
        End Get
        Set(value As System.DateTime)
            If ItemModel Is Nothing Then Return
            Dim oldvalue As System.DateTime = ItemModel.DateBooked

            ' Two notifications are raised because DateBooked_Formatted is derived from this value
            ' and would otherwise show stale text.
            If ChangePropertyValue(Of System.DateTime)(ItemModel.DateBooked, value, "DateBooked") Then
                RaisePropertyChanged("DateBooked")
                RaisePropertyChanged("DateBooked_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The old value is passed as a plain DateTime, the same type the model property holds
            ' here.
            PropertyModified(Of System.DateTime)("DateBooked", oldvalue)
        End Set
    End Property
    Public ReadOnly Property DateBooked_Label As String
        Get
            Const LABELNAME = "DateBooked"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Date Booked")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DateBooked_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateBooked")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Date.MinValue stands for "no date" in ViewDetail mode. It covers both a
                        ' missing model and a model whose DateBooked was never set. Any other date
                        ' shows the field.
                        If Me.DateBooked = Date.MinValue Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DateBooked_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DateBooked")
            If Result = "" Then Result = "Enter DateBooked"
            Return Result
        End Get
    End Property
#End Region

#Region " DebtorFirstName "
    ''' <summary>
    ''' Tied to the tblContact table with a MaxLength of 30. As with the other string fields, the
    ''' length is not enforced in this setter.
    ''' </summary>
    <VSEditor("tblContact",
              "DebtorFirstName",
              MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text differs from the property name, while the model property
                ' read below is DebtorFirstName.
                Return "(FirstName Value)"
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                Result = ItemModel.DebtorFirstName
            End If
            Return Result
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the name can be cleared only by setting "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldvalue As String = ItemModel.DebtorFirstName

            ' DebtorFirstName_Visible is raised along with the value because in ViewDetail mode
            ' its result depends on whether the name is empty. Clearing the name to "" hides it
            ' there at once.
            If ChangePropertyValue(Of String)(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                RaisePropertyChanged("DebtorFirstName")
                RaisePropertyChanged("DebtorFirstName_Visible")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("DebtorFirstName", oldvalue)
        End Set
    End Property
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Const LABELNAME = "DebtorFirstName"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Debtor First Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' An empty name, or a missing model returning Nothing, hides the field in
                        ' ViewDetail mode; VB's = treats the two alike.
                        If Me.DebtorFirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            ' The override is looked up under the key "FirstName", not the property name. The
            ' fallback text uses the same word.
            Dim Result As String = UserDefinedToolTip("FirstName")
            If Result = "" Then Result = "Enter FirstName"
            Return Result
        End Get
    End Property
#End Region

#Region " DebtorLastName "
    ''' <summary>
    ''' Tied to tblContact with a MaxLength of 30, the same limits as DebtorFirstName.
    ''' </summary>
    <VSEditor("tblContact",
              "DebtorLastName",
              MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                Result = ItemModel.DebtorLastName
            End If
            Return Result
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldvalue As String = ItemModel.DebtorLastName

            ' As with the first name, the _Visible companion is re-raised so a ViewDetail layout
            ' reacts when the last name becomes empty or non-empty.
            If ChangePropertyValue(Of String)(ItemModel.DebtorLastName, value, "DebtorLastName") Then
                RaisePropertyChanged("DebtorLastName")
                RaisePropertyChanged("DebtorLastName_Visible")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("DebtorLastName", oldvalue)
        End Set
    End Property
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Const LABELNAME = "DebtorLastName"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Debtor Last Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Hidden in ViewDetail mode when empty or when no model is set.
                        If Me.DebtorLastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            ' The override is looked up under "LastName", and the fallback becomes "Enter
            ' LastName".
            Dim Result As String = UserDefinedToolTip("LastName")
            If Result = "" Then Result = "Enter LastName"
            Return Result
        End Get
    End Property
#End Region

#Region " DiaryID "
    ''' <summary>
    ''' The attribute names the tblDiary table and DiaryID column. The value is still read from and
    ''' written to this item's own model.
    ''' </summary>
    <VSEditor("tblDiary",
              "DiaryID")>
    Public Property DiaryID As System.Guid
        Get
            Dim Result As System.Guid
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                ' Read straight from the model. No Nothing check is needed because Guid is a value
                ' type.
                Result = ItemModel.DiaryID
            End If
            Return Result
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim oldvalue As System.Guid = ItemModel.DiaryID

            ' Only a change reported by ChangePropertyValue raises the DiaryID notification.
            ' DiaryID_Visible is never re-raised, since its result does not depend on the value.
            If ChangePropertyValue(Of System.Guid)(ItemModel.DiaryID, value, "DiaryID") Then
                RaisePropertyChanged("DiaryID")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)("DiaryID", oldvalue)
        End Set
    End Property
    Public ReadOnly Property DiaryID_Label As String
        Get
            Const LABELNAME = "DiaryID"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Diary ID")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        ' Shown in every view mode by default.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DiaryID")
            If Result = "" Then Result = "Enter DiaryID"
            Return Result
        End Get
    End Property
#End Region

#Region " Notes "
    ''' <summary>
    ''' The largest MaxLength in this class, 4000, carried as attribute metadata only.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking",
              "Notes",
              MaxLength:=4000)>
    Public Property Notes As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                Result = ItemModel.Notes
            End If
            Return Result
        End Get
        Set(value As String)
            ' A Nothing value is skipped, so bound notes can be cleared only by writing "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldvalue As String = ItemModel.Notes

            ' Notes_Visible is not re-raised here. A layout in ViewDetail mode picks up the
            ' empty/non-empty change only when it next reads Notes_Visible.
            If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
                RaisePropertyChanged("Notes")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("Notes", oldvalue)
        End Set
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Const LABELNAME = "Notes"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Notes")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Empty or missing notes are hidden in ViewDetail mode; every other mode
                        ' always shows the field.
                        If Me.Notes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Notes")
            If Result = "" Then Result = "Enter Notes"
            Return Result
        End Get
    End Property
#End Region

#Region " PupilFirstName "
    ''' <summary>
    ''' The first attribute argument is an empty table name; only the column name and a MaxLength of
    ''' 30 are given.
    ''' </summary>
    <VSEditor("",
              "PupilFirstName",
              MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Return "(PupilFirstName Value)"
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                ' Read directly from the model, with no trimming or formatting.
                Result = ItemModel.PupilFirstName
            End If
            Return Result
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldvalue As String = ItemModel.PupilFirstName

            ' Only PupilFirstName itself is notified on change; the _Visible companion is not.
            If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                RaisePropertyChanged("PupilFirstName")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("PupilFirstName", oldvalue)
        End Set
    End Property
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Const LABELNAME = "PupilFirstName"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Pupil First Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Hidden in ViewDetail mode when empty or when no model is set.
                        If Me.PupilFirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PupilFirstName")
            If Result = "" Then Result = "Enter PupilFirstName"
            Return Result
        End Get
    End Property
#End Region

#Region " PupilLastName "
    ''' <summary>
    ''' Like PupilFirstName, the attribute passes an empty table name with a MaxLength of 30.
    ''' </summary>
    <VSEditor("",
              "PupilLastName",
              MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Return "(PupilLastName Value)"
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                Result = ItemModel.PupilLastName
            End If
            Return Result
        End Get
        Set(value As String)
            ' A Nothing value returns before the model is touched, so no flags are set for it.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldvalue As String = ItemModel.PupilLastName

            ' A change raises only the PupilLastName notification.
            If ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then
                RaisePropertyChanged("PupilLastName")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("PupilLastName", oldvalue)
        End Set
    End Property
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Const LABELNAME = "PupilLastName"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Pupil Last Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Hidden in ViewDetail mode when empty or when no model is set.
                        If Me.PupilLastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PupilLastName")
            If Result = "" Then Result = "Enter PupilLastName"
            Return Result
        End Get
    End Property
#End Region

#Region " SessionNo "
    <VSEditor("tblConsultationEventBooking",
              "SessionNo")>
    Public Property SessionNo As Integer
        Get
            Dim Result As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero number, so SessionNo_Visible shows the field
                ' in ViewDetail mode at design time.
                Return 1
            ElseIf ItemModel Is Nothing Then
                ' Nothing assigned to an Integer yields 0, which SessionNo_Visible then hides in
                ' ViewDetail mode.
                Result = Nothing
            Else
                Result = ItemModel.SessionNo
            End If
            Return Result
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            Dim oldvalue As Integer = ItemModel.SessionNo

            ' Any Integer is accepted. There is no range check, so 0 or a negative session number
            ' is written as given.
            If ChangePropertyValue(Of Integer)(ItemModel.SessionNo, value, "SessionNo") Then
                RaisePropertyChanged("SessionNo")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)("SessionNo", oldvalue)
        End Set
    End Property
    Public ReadOnly Property SessionNo_Label As String
        Get
            Const LABELNAME = "SessionNo"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Session No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Zero counts as "no session" in ViewDetail mode. For example, 0 hides the
                        ' field and 3 shows it, while in any other mode both are shown.
                        If Me.SessionNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("SessionNo")
            If Result = "" Then Result = "Enter SessionNo"
            Return Result
        End Get
    End Property
#End Region

#Region " StartDateTime "
    ''' <summary>
    ''' Same fallback pattern as DateBooked_Formatted, so the time held in StartDateTime is dropped.
    ''' Two starts on the same day format identically.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("StartDateTime", Result) Then
                ' A model value of null is first turned into Date.MinValue by the StartDateTime
                ' getter, and that value is what gets formatted.
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblDiary, but the value lives on this item's model as a nullable
    ''' DateTime.
    ''' </summary>
    <VSEditor("tblDiary",
              "StartDateTime")>
    Public Property StartDateTime As System.DateTime
        Get
            Dim Result As System.DateTime
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                ' The model property is nullable. GetValueOrDefault turns null into Date.MinValue,
                ' so callers always get a plain DateTime.
                Result = ItemModel.StartDateTime.GetValueOrDefault()
            End If
            Return Result
        End Get
        Set(value As System.DateTime)
            If ItemModel Is Nothing Then Return
            ' The old value is flattened the same way, so a previous null reaches PropertyModified
            ' as Date.MinValue.
            Dim oldvalue As System.DateTime = ItemModel.StartDateTime.GetValueOrDefault()

            ' The non-nullable value is widened to DateTime? for the comparison and write. As a
            ' result, this setter can never store null; even Date.MinValue is stored as a real
            ' value.
            If ChangePropertyValue(Of System.DateTime?)(ItemModel.StartDateTime, value, "StartDateTime") Then
                RaisePropertyChanged("StartDateTime")
                ' The _Formatted companion is re-raised with the value because its text is
                ' computed from it.
                RaisePropertyChanged("StartDateTime_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.DateTime)("StartDateTime", oldvalue)
        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Const LABELNAME = "StartDateTime"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Start Date Time")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' A null model value and a stored Date.MinValue both read back as
                        ' Date.MinValue and hide the field in ViewDetail mode.
                        If Me.StartDateTime = Date.MinValue Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("StartDateTime")
            If Result = "" Then Result = "Enter StartDateTime"
            Return Result
        End Get
    End Property
#End Region

#Region " TuitionApplicant "
    ''' <summary>
    ''' Same shape as the other Guid fields, tied to the TuitionApplicant column.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking",
              "TuitionApplicant")>
    Public Property TuitionApplicant As System.Guid
        Get
            Dim Result As System.Guid
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                Result = Nothing
            Else
                ' Read straight from the model; with no model the getter returns the default Guid.
                Result = ItemModel.TuitionApplicant
            End If
            Return Result
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim oldvalue As System.Guid = ItemModel.TuitionApplicant

            ' A change raises only the TuitionApplicant notification; its _Visible companion does
            ' not depend on the value.
            If ChangePropertyValue(Of System.Guid)(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                RaisePropertyChanged("TuitionApplicant")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)("TuitionApplicant", oldvalue)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Const LABELNAME = "TuitionApplicant"
            Dim Result As String = ""
            If Not UserGetLabelDsc(LABELNAME, Result) Then
                Result = XperiosLanguage.GetLanguageString(LABELNAME, "Tuition Applicant")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        ' Shown in every view mode by default.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("TuitionApplicant")
            If Result = "" Then Result = "Enter TuitionApplicant"
            Return Result
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Delegates upward through the parent collection. It is Nothing for an item built in design
    ''' mode, because the constructor skips assigning the collection there.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel

        Get
            ' The null check keeps callers from needing one of their own; they receive Nothing
            ' instead of an exception.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property


    ''' <summary>
    ''' Resolved the same way as ParentUpdateableViewModel, through the parent collection, and
    ''' Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel

        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Links the item to its collection and optionally registers it. Attach decides both whether
    ''' the item is added to VmList and whether its setters later flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventBooking_SelectBookerSummaryViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode neither the parent link nor the Attached flag is set and nothing is added
        ' to a list. ParentCollection is therefore not assigned by this constructor there.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Adding to VmList happens here in the constructor, so callers must not add an
            ' attached item again or it will appear twice.
            If Attach Then Me.ParentCollection.VmList.Add(Me) 'Add this to the Collection
        End If 'IsDesignMode
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so both
        ' already see it. The parent link is also in place for them when not in design mode.
        ItemTypeDsc = "ConsultationEventBooking_SelectBookerSummarys"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Shared factory that returns a fresh item on every read; instances are not cached.
    ''' </summary>
    Public Shared ReadOnly Property ConsultationEventBooking_SelectBookerSummaryViewModel_DesignMode As ConsultationEventBooking_SelectBookerSummaryViewModel
        Get
            ' A new, empty collection is built each time. Outside design mode the True flag would
            ' add the item to that throwaway collection's VmList.
            Dim Result As New ConsultationEventBooking_SelectBookerSummaryViewModel(New ConsultationEventBooking_SelectBookerSummaryViewModelCollection, True)
            Dim Model As New ConsultationEventBooking_SelectBookerSummaryModel()
            ' A default-constructed model is assigned after construction, so non-design-mode
            ' getters read that model's initial values rather than the fixed design-mode values.
            Result.ItemModelBase = Model
            Return Result
        End Get
    End Property

End Class
