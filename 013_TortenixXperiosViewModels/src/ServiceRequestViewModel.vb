' Binds the fields of one service request record to the UI. Each field gets a value property plus
' companion properties for its label, visibility and tooltip, and the contact category and the
' dates also get a formatted text. Value getters try, in turn, a design-time placeholder, the
' ServiceRequestModel held in ItemModelBase, a LKServiceRequestViewModel row read by column name,
' and finally a fixed default. Value setters write only into ItemModel through ChangePropertyValue
' and raise notices for the field and its dependent companions when that call reports a change.
' They then mark the model, this view-model and, while Attached, the parent collection as
' modified, and log the old value with PropertyModified. Companion properties first ask the user
' hooks and otherwise fall back to XperiosLanguage strings, or to rules over ViewMode and the
' current value; every field setter does nothing until an ItemModel is bound.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModel : Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' View-model for one service request. The m_ fields hold LK lookup lists, plus the single LK
    ''' entry tied to each key field.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_Booker_BookerLK As LKBookerViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
    Private m_ResourceID_ResourceLK As LKResourceViewModel
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    ''' <summary>
    ''' Returns Nothing when ParentListCollection is Nothing. Any other collection type makes
    ''' DirectCast throw InvalidCastException. The setters below read it only while Attached.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ServiceRequestViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ServiceRequestViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. Every field getter and setter below reads and writes through
    ''' it.
    ''' </summary>
    Public Property ItemModel As ServiceRequestModel
        Get
            ' ItemModelBase is the only storage behind the field properties. When it is Nothing,
            ' every field getter falls through to the lookup row and every field setter does
            ' nothing. A model of any other class makes this cast throw InvalidCastException on
            ' each access, from getters and setters alike.
            Return DirectCast(ItemModelBase, ServiceRequestModel)
        End Get
        Set(value As ServiceRequestModel)
            ' Swaps the whole backing record. This setter raises no PropertyChanged of its own,
            ' but the field getters read ItemModel afresh each time, so they see the new record on
            ' their next read.
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblServiceRequest", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            Dim a As Guid
            ' Read order is: design-time placeholder, then the bound ItemModel, then the
            ' LKServiceRequestViewModel row, then the type default. A value from ItemModel wins
            ' even when the lookup row holds another.
            If Bootstrapper.IsDesignMode Then
                a = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' ItemModel is evaluated a second time here. Each evaluation repeats the cast of
                ' ItemModelBase, so the condition and this read both depend on that base value
                ' staying the same model.
                a = ItemModel.AcademicYear
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' The string key must match the column name the lookup row uses. Renaming the
                ' property does not update this literal, and a mismatch changes only what GetValue
                ' returns for this fallback.
                a = Me.LKServiceRequestViewModel.GetValue(Of Guid)("AcademicYear")
            Else
                ' For a Structure such as Guid, assigning Nothing gives the type's default value,
                ' not a null reference. The property therefore never returns Nothing.
                a = Nothing
            End If
            Return a
        End Get
        Set(value As Guid)
            ' Without an ItemModel the assignment is dropped silently. The
            ' LKServiceRequestViewModel fallback is only ever read, never written.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified below receives the
                ' prior value, not the new one.
                Dim a As Guid = ItemModel.AcademicYear
                ' The change notices are raised only when ChangePropertyValue returns True.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    ' The lookup property tied to this key is notified too, so a binding to it
                    ' re-reads after the key changes.
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These flags and the PropertyModified record run whether or not the value
                ' changed. Assigning the same value still marks the item as modified, and its
                ' collection too when Attached.
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                ' ParentCollection is touched only while Attached.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Every field setter and checkbox setter in this class passes True as the third
                ' argument, so this call matches the others.
                Me.PropertyModified(Of Guid)("AcademicYear", a, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is cached: the label is rebuilt on each read. No setter here raises a notice for a
    ''' _Label property, so a changed language text appears only when a binding reads the label
    ''' again.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim a As String = ""
            ' When UserGetLabelDsc returns True, its text in a is used. Otherwise the language
            ' string keyed by the property name is used, with the English text as fallback.
            If Not UserGetLabelDsc("AcademicYear", a) Then
                ' The first argument is the lookup key and the second is the English text used
                ' when no translation exists. For this field they differ only by the space.
                a = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Dim a As Boolean
            ' Hide forces hidden; Show and Notspecified show. Any other enum value also hides, so
            ' an unhandled member defaults to hidden.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                ' Guid key fields have no empty-value rule. Notspecified shows AcademicYear in
                ' every view mode, even while the key still holds its default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    a = True
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' The user hook is always consulted first. A non-empty user tooltip replaces the
            ' language text completely.
            Dim a As String = UserDefinedToolTip("AcademicYear")
            ' In Visual Basic a Nothing string compares equal to "". So a Nothing from
            ' UserDefinedToolTip also falls back to the language string, keyed by the property
            ' name plus "_ToolTip".
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "ActivityRate")>
    Public Property ActivityRate As Guid
        Get
            Dim a As Guid
            ' Same layered read as AcademicYear: design-time placeholder, then ItemModel, then the
            ' lookup row keyed "ActivityRate", then the Guid default.
            If Bootstrapper.IsDesignMode Then
                a = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                a = ItemModel.ActivityRate
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                a = Me.LKServiceRequestViewModel.GetValue(Of Guid)("ActivityRate")
            Else
                a = Nothing
            End If
            Return a
        End Get
        Set(value As Guid)
            ' Same write sequence as AcademicYear. The old rate is captured first, notices fire
            ' only on a real change, and the modified flags and the PropertyModified entry follow
            ' on every call while an ItemModel exists.
            If ItemModel IsNot Nothing Then
                Dim a As Guid = ItemModel.ActivityRate
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    ' ActivityRate_ActivityRateLK is the lookup entry paired with this key, so it
                    ' is re-read whenever the key changes.
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("ActivityRate", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("ActivityRate", a) Then
                a = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Dim a As Boolean
            ' Like the other Guid keys, ActivityRate has no ViewMode check. Hide is the only
            ' listed value that hides it.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    a = True
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("ActivityRate")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "Booker")>
    Public Property Booker As Guid
        Get
            Dim a As Guid
            ' Booker uses the same four-step read order as the other Guid keys.
            If Bootstrapper.IsDesignMode Then
                a = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                a = ItemModel.Booker
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' The column name passed to GetValue is "Booker". This literal must match the
                ' lookup row's column.
                a = Me.LKServiceRequestViewModel.GetValue(Of Guid)("Booker")
            Else
                a = Nothing
            End If
            Return a
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim a As Guid = ItemModel.Booker
                ' The notices below depend only on the True result of ChangePropertyValue. The
                ' flag-setting that follows does not depend on it.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    ' Booker_BookerLK is notified with the key so that any binding showing the
                    ' booker's lookup entry refreshes.
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("Booker", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Booker", a) Then
                a = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Dim a As Boolean
            ' No value test is made for Booker: with Notspecified it is shown whatever ViewMode
            ' is.
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    a = True
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("Booker")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Formatted As String
        Get
            Dim a As String = ""
            ' When the user hook does not supply text, this property returns the empty string
            ' whatever the category holds. Any visible formatted category text therefore comes
            ' from UserGetFormattedValue.
            If Not UserGetFormattedValue("ContactCategory", a) Then
                Dim c As Integer? = ContactCategory
                a = ""
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "ContactCategory")>
    Public Property ContactCategory As Integer?
        Get
            ' The local is Integer?, so a Nothing read from the lookup row passes through
            ' unchanged. Only the last branch substitutes 0.
            Dim a As Integer?
            If Bootstrapper.IsDesignMode Then
                ' Design mode gives 1, while having no source gives 0. ContactCategory_Visible
                ' treats 0 as empty in ViewMode 0.
                a = 1
            ElseIf ItemModel IsNot Nothing Then
                a = ItemModel.ContactCategory
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' The row value is read as Integer?, so a missing category in the row stays
                ' Nothing rather than becoming 0.
                a = Me.LKServiceRequestViewModel.GetValue(Of Integer?)("ContactCategory")
            Else
                a = 0
            End If
            Return a
        End Get
        Set(value As Integer?)
            ' A Nothing value is ignored, so this setter cannot clear the category. Only
            ' value.Value reaches the model.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                ' The prior value is kept as Integer? to match PropertyModified(Of Integer?)
                ' below, while ChangePropertyValue is called with Of Integer and value.Value.
                Dim a As Integer? = ItemModel.ContactCategory
                If Me.ChangePropertyValue(Of Integer)(ItemModel.ContactCategory, value.Value, "ContactCategory") Then
                    RaisePropertyChanged("ContactCategory")
                    ' ContactCategory_Formatted derives from this value, so it is refreshed with
                    ' it.
                    RaisePropertyChanged("ContactCategory_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer?)("ContactCategory", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("ContactCategory", a) Then
                a = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Dim a As Boolean
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 a category of 0 is hidden. A Nothing category compared with 0
                    ' yields Nothing, which If treats as False, so a null category is shown, not
                    ' hidden.
                    If ViewMode = 0 Then
                        ' The ContactCategory getter runs in full here. In design mode it yields
                        ' 1, so the field shows. With no model and no row it yields 0, so the
                        ' field is hidden in ViewMode 0.
                        If ContactCategory = 0 Then
                            a = False
                        Else
                            a = True
                        End If
                    Else
                        a = True
                    End If
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("ContactCategory")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property DateApprovedByTeacher_Formatted As String
        Get
            ' The result starts empty. If the user hook declines and the date is unset, the empty
            ' string is returned.
            Dim a As String = ""
            If Not UserGetFormattedValue("DateApprovedByTeacher", a) Then
                If DateApprovedByTeacher.HasValue Then
                    ' Formatting uses the UI culture, so the abbreviated month name follows the
                    ' display language. The result is a two-digit day, month abbreviation and
                    ' two-digit year, joined by hyphens.
                    a = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateApprovedByTeacher)
                End If
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "DateApprovedByTeacher")>
    Public Property DateApprovedByTeacher As DateTime?
        Get
            Dim a As DateTime?
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder only. CDate parses this text with the current culture.
                a = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset model date is mapped explicitly to Nothing, and a set one is returned
                ' as stored. The effect matches copying the nullable directly.
                If ItemModel.DateApprovedByTeacher.HasValue Then
                    a = ItemModel.DateApprovedByTeacher
                Else
                    a = Nothing
                End If
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' The fallback reads the row column as DateTime?, so an empty column gives Nothing
                ' and the field then counts as unchecked.
                a = Me.LKServiceRequestViewModel.GetValue(Of DateTime?)("DateApprovedByTeacher")
            Else
                a = Nothing
            End If
            Return a
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim a As DateTime? = ItemModel.DateApprovedByTeacher
                ' The comparison is made on nullable dates, so going from a date to Nothing or
                ' from Nothing to a date is a change that raises the notices below.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.DateApprovedByTeacher, value, "DateApprovedByTeacher") Then
                    RaisePropertyChanged("DateApprovedByTeacher")
                    RaisePropertyChanged("DateApprovedByTeacher_Formatted")
                    ' DateApprovedByTeacher_Visible reads this date, so it is re-evaluated
                    ' whenever the date changes.
                    RaisePropertyChanged("DateApprovedByTeacher_Visible")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("DateApprovedByTeacher", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateApprovedByTeacher_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("DateApprovedByTeacher", a) Then
                a = XperiosLanguage.GetLanguageString("DateApprovedByTeacher", "Date Approved By Teacher")
            End If
            Return a
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over the nullable date: True exactly when a date is set.
    ''' </summary>
    Public Property DateApprovedByTeacher_IsChecked As Boolean
        Get
            ' Reading goes through the full DateApprovedByTeacher getter. In design mode the
            ' placeholder date makes the box checked; with no model and no row the box is
            ' unchecked.
            Return DateApprovedByTeacher.HasValue
        End Get
        Set(value As Boolean)
            ' Holds the checked state before the change. It is logged below as the prior value of
            ' the checkbox.
            Dim a As Boolean = DateApprovedByTeacher.HasValue
            ' Checking stores today's local date with the time cleared; unchecking clears the
            ' date. Setting True while a date already exists replaces it with today. The date
            ' setter does the modification marking, and a second PropertyModified entry for the
            ' checkbox follows.
            DateApprovedByTeacher = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            ' This notice and the one for _Visible are raised on every assignment, including
            ' unchecking a date that was already empty.
            RaisePropertyChanged("DateApprovedByTeacher_IsChecked")
            RaisePropertyChanged("DateApprovedByTeacher_Visible")
            ' This entry is logged even when no ItemModel is bound and the date setter above
            ' changed nothing.
            Me.PropertyModified(Of Boolean)("DateApprovedByTeacher_IsChecked", a, True)
        End Set
    End Property

    Public ReadOnly Property DateApprovedByTeacher_Visible As Boolean
        Get
            Dim a As Boolean
            Select Case UserCodeCheckVisibility("DateApprovedByTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an unset date is hidden. In every other view mode Notspecified
                    ' shows the field.
                    If ViewMode = 0 Then
                        ' Worked case: in ViewMode 0 with no date set, the field is hidden. Once
                        ' the checkbox stores today's date, HasValue becomes True and the field
                        ' shows.
                        If Not DateApprovedByTeacher.HasValue Then
                            a = False
                        Else
                            a = True
                        End If
                    Else
                        a = True
                    End If
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property DateApprovedByTeacher_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("DateApprovedByTeacher")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("DateApprovedByTeacher_ToolTip", "Enter Date Approved By Teacher")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property DateProcessed_Formatted As String
        Get
            Dim a As String = ""
            ' Same rule as DateApprovedByTeacher_Formatted. The user hook comes first, then
            ' dd-MMM-yy in the UI culture for a set date, otherwise the empty string.
            If Not UserGetFormattedValue("DateProcessed", a) Then
                If DateProcessed.HasValue Then
                    a = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateProcessed)
                End If
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "DateProcessed")>
    Public Property DateProcessed As DateTime?
        Get
            Dim a As DateTime?
            ' The fixed design-time date makes DateProcessed_IsChecked read True and
            ' DateProcessed_Visible show the field in designers.
            If Bootstrapper.IsDesignMode Then
                a = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DateProcessed.HasValue Then
                    a = ItemModel.DateProcessed
                Else
                    a = Nothing
                End If
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' Lookup column "DateProcessed" is read as a nullable date, so an empty column
                ' yields Nothing.
                a = Me.LKServiceRequestViewModel.GetValue(Of DateTime?)("DateProcessed")
            Else
                a = Nothing
            End If
            Return a
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim a As DateTime? = ItemModel.DateProcessed
                ' _Formatted and _Visible are raised together with the value, because both read
                ' DateProcessed and can change when it goes between set and unset.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.DateProcessed, value, "DateProcessed") Then
                    RaisePropertyChanged("DateProcessed")
                    RaisePropertyChanged("DateProcessed_Formatted")
                    RaisePropertyChanged("DateProcessed_Visible")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("DateProcessed", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateProcessed_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("DateProcessed", a) Then
                a = XperiosLanguage.GetLanguageString("DateProcessed", "Date Processed")
            End If
            Return a
        End Get
    End Property

    Public Property DateProcessed_IsChecked As Boolean
        Get
            ' Derived entirely from DateProcessed, with no stored state of its own. Any change to
            ' the date changes this result.
            Return DateProcessed.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state, recorded for PropertyModified after the date has been
            ' replaced.
            Dim a As Boolean = DateProcessed.HasValue
            ' Same rule as the other date checkboxes: True overwrites any existing date with
            ' today, False clears it.
            DateProcessed = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("DateProcessed_IsChecked")
            RaisePropertyChanged("DateProcessed_Visible")
            ' Logged whether or not an ItemModel exists. The DateProcessed setter above logs its
            ' own date entry only when one does.
            Me.PropertyModified(Of Boolean)("DateProcessed_IsChecked", a, True)
        End Set
    End Property

    Public ReadOnly Property DateProcessed_Visible As Boolean
        Get
            Dim a As Boolean
            Select Case UserCodeCheckVisibility("DateProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 with Notspecified, an unset DateProcessed hides the field
                        ' and a set one shows it. Other view modes always show it.
                        If Not DateProcessed.HasValue Then
                            a = False
                        Else
                            a = True
                        End If
                    Else
                        a = True
                    End If
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property DateProcessed_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("DateProcessed")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("DateProcessed_ToolTip", "Enter Date Processed")
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "Debtor")>
    Public Property Debtor As Guid
        Get
            Dim a As Guid
            ' Debtor follows the same read order as the other Guid keys, with "Debtor" as the
            ' lookup column.
            If Bootstrapper.IsDesignMode Then
                a = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                a = ItemModel.Debtor
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                a = Me.LKServiceRequestViewModel.GetValue(Of Guid)("Debtor")
            Else
                a = Nothing
            End If
            Return a
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim a As Guid = ItemModel.Debtor
                ' As with the other keys, the old debtor is captured before this call so that
                ' PropertyModified logs the value being replaced.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    ' Debtor_DebtorLK is the lookup entry paired with this key. Notifying it lets
                    ' a bound debtor description follow the new key.
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("Debtor", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Debtor", a) Then
                a = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Dim a As Boolean
            ' No empty-value test for Debtor: Notspecified shows it in every view mode.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    a = True
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("Debtor")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "Duration")>
    Public Property Duration As Integer
        Get
            Dim a As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode gives 1. With no source the value is 0, which Duration_Visible hides
                ' in ViewMode 0.
                a = 1
            ElseIf ItemModel IsNot Nothing Then
                a = ItemModel.Duration
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' The row value is read as a plain Integer, unlike ContactCategory's Integer?, so
                ' the fallback cannot yield Nothing.
                a = Me.LKServiceRequestViewModel.GetValue(Of Integer)("Duration")
            Else
                a = 0
            End If
            Return a
        End Get
        Set(value As Integer)
            ' Integer cannot be Nothing, so there is no null guard here. Nor is there any range
            ' check: zero and negative durations reach ChangePropertyValue unchanged.
            If ItemModel IsNot Nothing Then
                Dim a As Integer = ItemModel.Duration
                If Me.ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then
                    RaisePropertyChanged("Duration")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("Duration", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Duration", a) Then
                a = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Dim a As Boolean
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Duration is not nullable, so 0 counts as no duration here and hides the
                    ' field in ViewMode 0.
                    If ViewMode = 0 Then
                        ' Worked cases in ViewMode 0: a duration of 0 hides the field and 90 shows
                        ' it. In design mode the getter yields 1, so the field shows.
                        If Duration = 0 Then
                            a = False
                        Else
                            a = True
                        End If
                    Else
                        a = True
                    End If
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("Duration")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim a As String = ""
            ' Same formatting rule as the other dates: user text first, then dd-MMM-yy in the UI
            ' culture, otherwise the empty string for an unset date.
            If Not UserGetFormattedValue("FromDate", a) Then
                If FromDate.HasValue Then
                    a = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
                End If
            End If
            Return a
        End Get
    End Property

    <VSEditor("tblServiceRequest", "FromDate")>
    Public Property FromDate As DateTime?
        Get
            Dim a As DateTime?
            If Bootstrapper.IsDesignMode Then
                a = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset model FromDate becomes Nothing, which makes FromDate_IsChecked False
                ' and hides the field in ViewMode 0.
                If ItemModel.FromDate.HasValue Then
                    a = ItemModel.FromDate
                Else
                    a = Nothing
                End If
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                ' Fallback read of the lookup column "FromDate" as a nullable date.
                a = Me.LKServiceRequestViewModel.GetValue(Of DateTime?)("FromDate")
            Else
                a = Nothing
            End If
            Return a
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim a As DateTime? = ItemModel.FromDate
                ' A change between a set and an unset date counts as a change, so the _Formatted
                ' and _Visible notices below fire for both checking and unchecking.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.FromDate, value, "FromDate") Then
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")
                    RaisePropertyChanged("FromDate_Visible")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("FromDate", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("FromDate", a) Then
                a = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return a
        End Get
    End Property

    Public Property FromDate_IsChecked As Boolean
        Get
            ' True exactly when FromDate has a value, whichever source supplied it: the design
            ' placeholder, the model or the lookup row.
            Return FromDate.HasValue
        End Get
        Set(value As Boolean)
            Dim a As Boolean = FromDate.HasValue
            ' Checking replaces any existing FromDate with today's local date, time cleared. This
            ' goes through the FromDate setter, so the item is marked modified there as well.
            FromDate = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            ' Raised on every assignment, even when the FromDate setter reported no change.
            RaisePropertyChanged("FromDate_IsChecked")
            RaisePropertyChanged("FromDate_Visible")
            Me.PropertyModified(Of Boolean)("FromDate_IsChecked", a, True)
        End Set
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Dim a As Boolean
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    a = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    a = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Unlike ContactCategory, an unset date is always hidden in ViewMode 0,
                        ' since HasValue is never Nothing.
                        If Not FromDate.HasValue Then
                            a = False
                        Else
                            a = True
                        End If
                    Else
                        a = True
                    End If
                Case Else
                    a = False
            End Select
            Return a
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim a As String = UserDefinedToolTip("FromDate")
            If a = "" Then
                a = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            End If
            Return a
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a MaxLength of 10000. The setter below does not check length, so
    ''' longer text reaches the model unchanged.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Notes", MaxLength:=10000)>
    Public Property Notes As String
        Get
            Dim a As String
            ' Design mode shows a placeholder text so that the editor has visible content.
            If Bootstrapper.IsDesignMode Then
                a = "(Notes Value)"
            ElseIf ItemModel IsNot Nothing Then
                a = ItemModel.Notes
            ElseIf Me.LKServiceRequestViewModel IsNot Nothing Then
                a = Me.LKServiceRequestViewModel.GetValue(Of String)("Notes")
            Else
                ' With no source the result is Nothing, not the empty string. Visual Basic's =
                ' treats the two alike, but Is Nothing and String methods do not.
                a = Nothing
            End If
            Return a
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so Notes can be replaced by any string, the empty one
            ' included, but never set to Nothing here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim a As String = ItemModel.Notes
                ' String values pass through ChangePropertyValue unchanged. Leading and trailing
                ' spaces are not trimmed here.
                If Me.ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
                    ' Notes has no Formatted or Visible member to refresh, so only its own notice
                    ' is raised.
                    RaisePropertyChanged("Notes")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("Notes", a, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim a As String = ""
            ' Notes uses the same label lookup as the other fields, with the key equal to the
            ' English default text.
            If Not UserGetLabelDsc("Notes", a) Then
                a = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return a
        End Get
    End Property

End Class
