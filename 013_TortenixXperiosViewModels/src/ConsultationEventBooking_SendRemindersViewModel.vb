' Presents one row of a send-reminders list as a bindable item whose editable values are all read
' from and written to a ConsultationEventBooking_SendRemindersModel kept in the inherited
' ItemModelBase slot. Each value comes with label, visibility and tooltip companions that ask the
' base class for user-defined overrides first and fall back to built-in defaults otherwise. Every
' value setter follows the same order: hand the new value to ChangePropertyValue, raise change
' notification on success, mark the model, this item and, when attached, the parent collection as
' modified, then report the old value to PropertyModified. A model must be assigned after
' construction, because until then getters return Nothing and setters exit early. In design mode
' the getters return fixed placeholders and the constructor links no parent collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
''' <summary>
''' The class declares no fields of its own; all state lives in the assigned model and in members
''' inherited from ListItemBaseViewModel, such as ParentListCollection, Attached, Modified and
''' ViewMode.
''' </summary>
Public Class ConsultationEventBooking_SendRemindersViewModel
    Inherits ListItemBaseViewModel


#Region " ViewModel Collection Property - EDITABLE "
    ''' <summary>
    ''' Typed view of the inherited ParentListCollection, which the constructor fills from its
    ''' argument outside design mode; the setters touch it only when Attached is True, so a detached
    ''' item never needs it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventBooking_SendRemindersViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property
#End Region

#Region " Base Model Property "
    ''' <summary>
    ''' The model lives in the base class's ItemModelBase, so assigning through either name makes it
    ''' visible through both; each generated getter returns Nothing and each setter exits while it
    ''' is unset.
    ''' </summary>
    Public Property ItemModel As ConsultationEventBooking_SendRemindersModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As ConsultationEventBooking_SendRemindersModel)
            Me.ItemModelBase = value
        End Set
    End Property
#End Region

    '
    ' GENERATED VIEW MODEL PROPERTIES
    '
#Region " BusinessName - EDITABLE "
    ''' <summary>
    ''' The attribute ties the field to a table name, a column name and a MaxLength of 128; the
    ''' setter below does no length check of its own and passes any non-Nothing string to the model.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName As String
        Get
            ' Design-time surfaces get a readable placeholder without touching a model, which does
            ' not exist there.
            If Bootstrapper.IsDesignMode Then
                Return "(BusinessName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.BusinessName
        End Get
        Set(value As String)
            ' A Nothing value is dropped before any flag is set, so a binding can clear this field
            ' only to an empty string, never to Nothing.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.BusinessName
            ' Update Value
            If ChangePropertyValue(ItemModel.BusinessName, value, NameOf(BusinessName)) Then
                MyBase.RaisePropertyChanged(NameOf(BusinessName))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(BusinessName), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property BusinessName_Label As String
        Get
            Dim mDsc As String = ""
            ' UserGetLabelDsc gets first say: when it returns True the text it leaves in mDsc is
            ' used; otherwise the label comes from XperiosLanguage keyed by the property name,
            ' with the English text passed as the second argument.
            If UserGetLabelDsc(NameOf(BusinessName), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(BusinessName), "Business Name")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property BusinessName_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(BusinessName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' VB's = treats Nothing as equal to "", so in list view both an empty name and a
                ' Nothing read from a missing model hide the field; in any other view mode it
                ' stays visible.
                If Me.BusinessName = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property BusinessName_ToolTip As String
        Get
            Dim mDsc As String
            ' A tooltip registered under the property name wins; an empty or Nothing result, which
            ' VB also compares equal to "", falls back to the generic prompt.
            mDsc = UserDefinedToolTip(NameOf(BusinessName))
            If mDsc = "" Then mDsc = "Enter BusinessName"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " ConsultationEventBooking - MANDATORY "
    ''' <summary>
    ''' Guid key of the booking; because Guid is a value type the setter needs no Nothing check,
    ''' only the missing-model check.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ConsultationEventBooking")>
    Public Property ConsultationEventBooking As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Nothing in a Guid getter yields the Guid default value, so a missing model
            ' reads as that value rather than as an absent one.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ConsultationEventBooking
        End Get
        Set(value As Guid)

            ' Any Guid passed in is accepted and goes through the same modified-flag sequence as
            ' the string fields.
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.ConsultationEventBooking
            ' Update Value
            If ChangePropertyValue(ItemModel.ConsultationEventBooking, value, NameOf(ConsultationEventBooking)) Then
                MyBase.RaisePropertyChanged(NameOf(ConsultationEventBooking))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(ConsultationEventBooking), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ConsultationEventBooking_Label As String
        Get
            Dim mDsc As String = ""
            ' The label lookup key is the property name, so a user override or language entry for
            ' this field must be stored under "ConsultationEventBooking".
            If UserGetLabelDsc(NameOf(ConsultationEventBooking), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ConsultationEventBooking), "Consultation Event Booking")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ConsultationEventBooking))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EditView Then
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip(NameOf(ConsultationEventBooking))
            If mDsc = "" Then mDsc = "Enter ConsultationEventBooking"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " ConsultationEventDsc - EDITABLE "
    ''' <summary>
    ''' Tagged with a different table from the contact and configuration fields and limited to 100
    ''' characters in its attribute; the label default reads "Consultation Event" rather than
    ''' echoing the property name.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
    Public Property ConsultationEventDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ConsultationEventDsc Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ConsultationEventDsc
        End Get
        Set(value As String)
            ' Same Nothing and missing-model guards as the other string setters; an empty string
            ' passes and replaces the stored description.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.ConsultationEventDsc
            ' Update Value
            If ChangePropertyValue(ItemModel.ConsultationEventDsc, value, NameOf(ConsultationEventDsc)) Then
                MyBase.RaisePropertyChanged(NameOf(ConsultationEventDsc))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(ConsultationEventDsc), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ConsultationEventDsc_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(ConsultationEventDsc), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ConsultationEventDsc), "Consultation Event")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property ConsultationEventDsc_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ConsultationEventDsc))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' In list view a booking with no event description hides this column for that row,
                ' while in edit view the field stays visible even when empty.
                If Me.ConsultationEventDsc = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property ConsultationEventDsc_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip(NameOf(ConsultationEventDsc))
            If mDsc = "" Then mDsc = "Enter ConsultationEventDsc"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " ContactEmail - EDITABLE "
    ''' <summary>
    ''' Contact e-mail, tagged with tblContact, kept separate from EmailAddress, which is tagged
    ''' with tblConfiguration.
    ''' </summary>
    <VSEditor("tblContact", "ContactEmail", MaxLength:=100)>
    Public Property ContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder uses the shorter "Email" wording, matching the tooltip key used
                ' further down.
                Return "(Email Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactEmail
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the previously stored address stays in place and no
            ' modified flag is raised.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.ContactEmail
            ' Update Value
            If ChangePropertyValue(ItemModel.ContactEmail, value, NameOf(ContactEmail)) Then
                MyBase.RaisePropertyChanged(NameOf(ContactEmail))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(ContactEmail), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ContactEmail_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactEmail), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ContactEmail), "Contact Email")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property ContactEmail_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ContactEmail))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' Rows without a contact e-mail hide the field only in list view.
                If Me.ContactEmail = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property ContactEmail_ToolTip As String
        Get
            Dim mDsc As String
            ' The override is looked up under the key "Email", not the property name, so a user
            ' tooltip for this field must be registered under that key; the fallback prompt uses
            ' the same wording.
            mDsc = UserDefinedToolTip("Email")
            If mDsc = "" Then mDsc = "Enter Email"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " ContactFirstName - EDITABLE "
    ''' <summary>
    ''' Contact first name, with a MaxLength of 30 in its attribute, shared with the two surname and
    ''' teacher name fields.
    ''' </summary>
    <VSEditor("tblContact", "ContactFirstName", MaxLength:=30)>
    Public Property ContactFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactFirstName
        End Get
        Set(value As String)
            ' As in the other string setters, Nothing leaves the model untouched while an empty
            ' string is written through.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.ContactFirstName
            ' Update Value
            If ChangePropertyValue(ItemModel.ContactFirstName, value, NameOf(ContactFirstName)) Then
                MyBase.RaisePropertyChanged(NameOf(ContactFirstName))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(ContactFirstName), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ContactFirstName_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactFirstName), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ContactFirstName), "Contact First Name")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property ContactFirstName_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ContactFirstName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                If Me.ContactFirstName = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property ContactFirstName_ToolTip As String
        Get
            Dim mDsc As String
            ' The key "FirstName" is also used by TeacherFirstName_ToolTip, so one user-defined
            ' tooltip under that key appears on both first-name fields.
            mDsc = UserDefinedToolTip("FirstName")
            If mDsc = "" Then mDsc = "Enter FirstName"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " ContactID - MANDATORY "
    ''' <summary>
    ''' Guid key of the contact; its setter has the same shape as the booking key setter, guarded
    ''' only by the missing-model check.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no model the Guid default value is returned, which the list cannot tell apart
            ' from a contact whose key holds that value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(value As Guid)

            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.ContactID
            ' Update Value
            If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) Then
                MyBase.RaisePropertyChanged(NameOf(ContactID))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(ContactID), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim mDsc As String = ""
            ' Like the other labels, a False from UserGetLabelDsc falls back to the language
            ' lookup with "Contact ID" as the English text.
            If UserGetLabelDsc(NameOf(ContactID), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ContactID), "Contact ID")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ContactID))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.EditView Then
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip(NameOf(ContactID))
            ' An empty override result falls back to "Enter ContactID", built from the property
            ' name.
            If mDsc = "" Then mDsc = "Enter ContactID"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " ContactLastName - EDITABLE "
    ''' <summary>
    ''' Contact surname, limited to 30 characters in its attribute like the first name.
    ''' </summary>
    <VSEditor("tblContact", "ContactLastName", MaxLength:=30)>
    Public Property ContactLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactLastName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.ContactLastName
            ' Update Value
            If ChangePropertyValue(ItemModel.ContactLastName, value, NameOf(ContactLastName)) Then
                MyBase.RaisePropertyChanged(NameOf(ContactLastName))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(ContactLastName), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ContactLastName_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactLastName), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ContactLastName), "Contact Last Name")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property ContactLastName_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ContactLastName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' Empty or Nothing surnames hide the field in list view, following the same VB
                ' string comparison as the other text fields.
                If Me.ContactLastName = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property ContactLastName_ToolTip As String
        Get
            Dim mDsc As String
            ' The key "LastName" is shared with TeacherLastName_ToolTip, so a user tooltip under
            ' that key shows on both surname fields.
            mDsc = UserDefinedToolTip("LastName")
            If mDsc = "" Then mDsc = "Enter LastName"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " EmailAddress - EDITABLE "
    ''' <summary>
    ''' Like BusinessName and TelNo this field is tagged with tblConfiguration, with a MaxLength of
    ''' 128.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailAddress", MaxLength:=128)>
    Public Property EmailAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmailAddress Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.EmailAddress
        End Get
        Set(value As String)
            ' Nothing is ignored here too; the write, the modified flags and PropertyModified
            ' happen only past both guards.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.EmailAddress
            ' Update Value
            If ChangePropertyValue(ItemModel.EmailAddress, value, NameOf(EmailAddress)) Then
                MyBase.RaisePropertyChanged(NameOf(EmailAddress))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(EmailAddress), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property EmailAddress_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(EmailAddress), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(EmailAddress), "Email Address")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property EmailAddress_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(EmailAddress))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' In list view a row whose address is empty or Nothing hides this field.
                If Me.EmailAddress = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property EmailAddress_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip(NameOf(EmailAddress))
            ' The fallback prompt is built from the property name, unlike the contact name and
            ' e-mail tooltips, which use shorter keys.
            If mDsc = "" Then mDsc = "Enter EmailAddress"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " StartDateTime - EDITABLE "
    ''' <summary>
    ''' Display text for StartDateTime: UserGetFormattedValue may supply the whole string; otherwise
    ''' a missing date shows as "" and a present one is formatted with a two-digit day, abbreviated
    ''' month name and two-digit year joined by hyphens, with the month name taken from the current
    ''' UI culture.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim mValue As String = ""
            If UserGetFormattedValue(NameOf(StartDateTime), mValue) Then Return mValue
            If Me.StartDateTime.HasValue = False Then Return ""
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives an empty table name, unlike every other field here, and sets no
    ''' MaxLength.
    ''' </summary>
    <VSEditor("", "StartDateTime")>
    Public Property StartDateTime As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            ' A model without a date yields Nothing, which _Formatted, _IsChecked and _Visible all
            ' treat as "no date".
            If ItemModel.StartDateTime.HasValue = False Then Return Nothing
            Return ItemModel.StartDateTime
        End Get
        Set(value As Date?)
            ' Nothing is a valid value for this nullable date, so only the missing-model check
            ' guards the write and clearing the date goes through the same sequence as setting it.
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.StartDateTime
            ' Update Value
            If ChangePropertyValue(ItemModel.StartDateTime, value, NameOf(StartDateTime)) Then
                MyBase.RaisePropertyChanged(NameOf(StartDateTime))
                RaisePropertyChanged(NameOf(StartDateTime_Formatted))
                RaisePropertyChanged(NameOf(StartDateTime_Visible))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(StartDateTime), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(StartDateTime), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(StartDateTime), "Start Date Time")
            Return mDsc
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of StartDateTime: checked means a date is present, and the getter reads it
    ''' through StartDateTime, so design mode always shows it checked.
    ''' </summary>
    Public Property StartDateTime_IsChecked As Boolean
        Get
            Return StartDateTime.HasValue
        End Get
        Set(value As Boolean)
            ' Save Current Value
            Dim mCurrentValue As Boolean = StartDateTime.HasValue
            ' Update the View Model / Model Property
            If value = False Then
                Me.StartDateTime = Nothing
            Else
                Me.StartDateTime = Date.Now.Date
            End If
            ' Update the Checkbox ViewModel Property
            RaisePropertyChanged(NameOf(StartDateTime_IsChecked))
            RaisePropertyChanged(NameOf(StartDateTime_Visible))
            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(StartDateTime_IsChecked), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(StartDateTime))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' A nullable check replaces the empty-string test used by the text fields: in list
                ' view a row without a date hides this field.
                If StartDateTime.HasValue = False Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip(NameOf(StartDateTime))
            ' A user tooltip for the date wins; otherwise the prompt is built from the property
            ' name.
            If mDsc = "" Then mDsc = "Enter StartDateTime"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " TeacherFirstName - EDITABLE "
    ''' <summary>
    ''' Teacher first name, tagged with tblContact and limited to 30 characters like the contact
    ''' name fields.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is the same as ContactFirstName's, so the two fields look
                ' identical in a designer.
                Return "(FirstName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherFirstName
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so binding cannot clear the teacher name to Nothing,
            ' only to an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.TeacherFirstName
            ' Update Value
            If ChangePropertyValue(ItemModel.TeacherFirstName, value, NameOf(TeacherFirstName)) Then
                MyBase.RaisePropertyChanged(NameOf(TeacherFirstName))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(TeacherFirstName), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(TeacherFirstName), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName), "Teacher First Name")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(TeacherFirstName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' List-view rows without a teacher first name hide the field.
                If Me.TeacherFirstName = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip("FirstName")
            If mDsc = "" Then mDsc = "Enter FirstName"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " TeacherLastName - EDITABLE "
    ''' <summary>
    ''' Teacher surname, with the same table tag and length limit as the teacher first name.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherLastName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.TeacherLastName
            ' Update Value
            If ChangePropertyValue(ItemModel.TeacherLastName, value, NameOf(TeacherLastName)) Then
                MyBase.RaisePropertyChanged(NameOf(TeacherLastName))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(TeacherLastName), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(TeacherLastName), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(TeacherLastName), "Teacher Last Name")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(TeacherLastName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' Rows with an empty or Nothing teacher surname hide the field only in list view.
                If Me.TeacherLastName = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip("LastName")
            If mDsc = "" Then mDsc = "Enter LastName"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region

#Region " TelNo - EDITABLE "
    ''' <summary>
    ''' Telephone number tagged with tblConfiguration and limited to 20 characters in its attribute;
    ''' the setter passes it through as text without any format check.
    ''' </summary>
    <VSEditor("tblConfiguration", "TelNo", MaxLength:=20)>
    Public Property TelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TelNo Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TelNo
        End Get
        Set(value As String)
            ' Same guards as the other string setters: Nothing is ignored and a missing model
            ' stops the write before any flag is set.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Save Current Value
            Dim mCurrentValue = ItemModel.TelNo
            ' Update Value
            If ChangePropertyValue(ItemModel.TelNo, value, NameOf(TelNo)) Then
                MyBase.RaisePropertyChanged(NameOf(TelNo))
            End If
            ' Model Modifified
            ItemModel.MarkAsModified()
            ' Update View Model Status
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True

            ' View Model Property Modified
            MyBase.PropertyModified(NameOf(TelNo), mCurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property TelNo_Label As String
        Get
            Dim mDsc As String = ""
            If UserGetLabelDsc(NameOf(TelNo), mDsc) = False Then Return XperiosLanguage.GetLanguageString(NameOf(TelNo), "Tel No")
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property TelNo_Visible As Boolean
        Get
            ' Default Visibility
            Dim IsVisibile As Boolean = True

            ' User Platform Code
            Select Case MyBase.UserCodeCheckVisibility(NameOf(TelNo))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                Case Else : Return False
            End Select

            ' Model Value Conditions - Default
            If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                ' In list view a row with no telephone number hides the field.
                If Me.TelNo = "" Then IsVisibile = False ' If no value then don't show on list
            End If

            ' Return Default Condition
            Return IsVisibile
        End Get
    End Property
    Public ReadOnly Property TelNo_ToolTip As String
        Get
            Dim mDsc As String
            mDsc = UserDefinedToolTip(NameOf(TelNo))
            ' An empty override result falls back to "Enter TelNo".
            If mDsc = "" Then mDsc = "Enter TelNo"
            ' ** Set Default ToolTip **
            Return mDsc
        End Get
    End Property
#End Region


    '
    ' END OF GENERATED VIEW MODEL PROPERTIES
    '

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Walks up through the parent collection; returns Nothing for an item with no
            ' collection, such as one constructed in design mode, where the constructor does not
            ' set it.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ' Combo Box Property for Dropdown Container
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same walk as ParentUpdateableViewModel, but returns the collection's container view
            ' model, which dropdowns bound to this row reach through here.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode the collection is stored and, when Attach is True, this item adds itself
    ''' to the collection's VmList, so it is listed as soon as it is built; Attach also decides
    ''' whether later edits mark that collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventBooking_SendRemindersViewModelCollection, Attach As Boolean)
        MyBase.New
        If Bootstrapper.IsDesignMode = False Then
            ' The collection is stored under the base list-collection interface; ParentCollection
            ' reads it back through that same base member.
            Me.ParentListCollection = CType(ParentCollection, IListBaseViewCollection)
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set Entity Description Name
        Me.ItemTypeDsc = "ConsultationEventBooking_SendReminderss"
        ' No model is assigned in the constructor, so both calls run on an item without a model;
        ' callers must set ItemModel or ItemModelBase afterwards before any value reads or writes
        ' take effect.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a sample item for designers over a fresh collection with Attach True and a new empty
    ''' model. When called in design mode the constructor skips linking, so VmList is not touched,
    ''' and the value getters return their placeholders regardless of the model.
    ''' </summary>
    Public Shared ReadOnly Property ConsultationEventBooking_SendRemindersViewModel_DesignMode As ConsultationEventBooking_SendRemindersViewModel
        Get
            Dim mVM As ConsultationEventBooking_SendRemindersViewModel
            mVM = New ConsultationEventBooking_SendRemindersViewModel(New ConsultationEventBooking_SendRemindersViewModelCollection(), True)
            Dim mModel As ConsultationEventBooking_SendRemindersModel
            mModel = New ConsultationEventBooking_SendRemindersModel()
            ' Assign Model to View Model
            mVM.ItemModelBase = mModel
            Return mVM
        End Get
    End Property

End Class
