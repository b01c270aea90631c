' Exposes read-only fields of the record returned by ProgressedFrom_HireLK, and returns fixed
' literals instead whenever Bootstrapper.IsDesignMode is set. Most fields come as a group: the
' value itself; a _Label that lets UserGetLabelDsc override the text before falling back to
' XperiosLanguage; and a _Visible getter. The _Visible getter lets UserCodeCheckVisibility decide
' first and applies a view-mode rule only when that returns Notspecified. Dates, the deposit
' amount and the tuition status code also get a _Formatted string, where UserGetFormattedValue may
' supply the text before the built-in formatting runs. In Default view mode, empty strings and
' nullable values without a value are hidden, so those _Visible getters read the value property,
' and therefore ProgressedFrom_HireLK, again. Every property here is ReadOnly, so this part of the
' class only reads state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

#Region "Progressed From Details"

    ''' <summary>
    ''' Has no value property of its own in this region; when user code returns Notspecified, the
    ''' inner Select has only Case Else, so the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Individual_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked first in every _Visible getter here, keyed by the
            ' property name without the _Visible suffix; Hide and Show decide outright and only
            ' Notspecified falls through to the view-mode rule.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return (True)
                    End Select
                ' Any enum value other than the three named ones hides the field rather than
                ' showing it.
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records source table, column and a MaxLength of 30 as metadata; the getter
    ''' itself neither trims nor checks the length of what it returns.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_DebtorFirstName As String
        Get
            ' At design time a fixed literal is returned and ProgressedFrom_HireLK is not called
            ' at all.
            If Bootstrapper.IsDesignMode Then Return ("(FirstName Value)")
            ' The null-conditional ?. yields Nothing when ProgressedFrom_HireLK returns Nothing,
            ' so this property can be Nothing and callers must allow for it.
            Return (Me.ProgressedFrom_HireLK())?.DebtorFirstName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DebtorFirstName_Label As String
        Get
            ' label_text is filled by UserGetLabelDsc and used as is when that call returns True;
            ' the override key is the prefixed property name.
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_DebtorFirstName", label_text) Then
                ' The fallback looks up the unprefixed column key, so this label shares its
                ' language entry with any other field keyed DebtorFirstName, and passes an English
                ' default text.
                Return XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return label_text
        End Get
    End Property

    ''' <summary>
    ''' With no user-code decision, Default view mode hides an empty first name and every other view
    ''' mode shows it regardless of content.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Trace: if ProgressedFrom_HireLK returns Nothing, the value is
                            ' Nothing, and Nothing = "" is True in Visual Basic string comparison,
                            ' so a missing record hides the field exactly as an empty name does.
                            If Me.ProgressedFrom_DebtorFirstName = "" Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(LastName Value)")
            ' Each read calls ProgressedFrom_HireLK afresh; the _Visible getter below reads this
            ' property once more, so one binding refresh can call it several times.
            Return (Me.ProgressedFrom_HireLK())?.DebtorLastName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DebtorLastName_Label As String
        Get
            Dim label_text As String = ""
            ' Override key ProgressedFrom_DebtorLastName; language key DebtorLastName with its
            ' English default.
            If Not UserGetLabelDsc("ProgressedFrom_DebtorLastName", label_text) Then
                Return XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Same empty-or-Nothing rule as the first name, applied only in
                            ' Default view mode.
                            If Me.ProgressedFrom_DebtorLastName = "" Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength here is 100, not the 30 recorded on the name columns.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(ContactName Value)")
            ' Nothing when no record comes back from ProgressedFrom_HireLK.
            Return (Me.ProgressedFrom_HireLK())?.DebtorContactName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DebtorContactName_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_DebtorContactName", label_text) Then
                Return XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Hidden in Default view mode when the contact name is empty or the
                            ' record is absent; shown in any other mode.
                            If Me.ProgressedFrom_DebtorContactName = "" Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property type is a plain Boolean, so the If(..., False) fallback turns a missing record
    ''' into False instead of Nothing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property ProgressedFrom_DebtorBlockAllCommunication As Boolean
        Get
            ' At design time the value is False, so a designer never sees the flag set.
            If Bootstrapper.IsDesignMode Then Return (False)
            Return If((Me.ProgressedFrom_HireLK())?.DebtorBlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DebtorBlockAllCommunication_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_DebtorBlockAllCommunication", label_text) Then
                Return XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            End If
            Return label_text
        End Get
    End Property

    ''' <summary>
    ''' There is no Default-mode emptiness test, because False is a real value; with Notspecified
    ''' the flag is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DebtorBlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description text from the resource group table, recorded with MaxLength 100.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(ResourceGroupDsc Value)")
            ' Nothing when ProgressedFrom_HireLK returns Nothing.
            Return (Me.ProgressedFrom_HireLK())?.ResourceGroupDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ResourceGroupDsc_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ResourceGroupDsc", label_text) Then
                ' The language key is ResourceGroupDsc, but the English default reads Resource
                ' Group.
                Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Empty or Nothing hides the field in Default view mode only.
                            If Me.ProgressedFrom_ResourceGroupDsc = "" Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(ServiceTypeDsc Value)")
            ' Nothing when no record is returned.
            Return (Me.ProgressedFrom_HireLK())?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ServiceTypeDsc", label_text) Then
                ' Language key ServiceTypeDsc, English default Service Type.
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Empty or Nothing hides the field in Default view mode only.
                            If Me.ProgressedFrom_ServiceTypeDsc = "" Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte value; unlike the string fields, it is never Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            ' CByte(0) both supplies the value for a missing record and keeps the If expression
            ' typed as Byte, so a missing record reads as 0 and cannot be told apart from a stored
            ' 0.
            Return If((Me.ProgressedFrom_HireLK())?.ServiceTypeCategory, CByte(0))
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ServiceTypeCategory", label_text) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return label_text
        End Get
    End Property

    ''' <summary>
    ''' No emptiness rule, since 0 is a real value; with Notspecified the category is shown in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid; the ?. on a Guid? member stays Nothing when no record is returned.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property ProgressedFrom_ProgressedTo As Nullable(Of Guid)
        Get
            ' The parsed Guid has a value, so at design time the Default-mode HasValue test below
            ' passes and the field is shown.
            If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Return (Me.ProgressedFrom_HireLK())?.ProgressedTo
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ProgressedTo", label_text) Then
                Return XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Default view mode hides the field when HasValue is False, which
                            ' covers both a missing record and a record whose ProgressedTo has no
                            ' value.
                            If Not ProgressedFrom_ProgressedTo.HasValue Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Reads the ProgressedFrom Guid carried by the record that ProgressedFrom_HireLK
            ' returns, not a value held by this view model.
            Return (Me.ProgressedFrom_HireLK())?.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ProgressedFrom", label_text) Then
                Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Same HasValue rule as ProgressedTo: hidden in Default view mode when
                            ' there is no Guid.
                            If Not ProgressedFrom_ProgressedFrom.HasValue Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification As Nullable(Of Date)
        Get
            ' The string literal is converted to Date by Visual Basic's implicit conversion, which
            ' needs Option Strict Off and parses using the current culture.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Me.ProgressedFrom_HireLK())?.ProgressedNotification
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' The override is consulted before the HasValue test, so user code can supply text
            ' even when there is no date.
            If UserGetFormattedValue("ProgressedFrom_ProgressedNotification", formattedValue) Then Return formattedValue
            ' With no date, the result is formattedValue exactly as UserGetFormattedValue left it.
            If Not ProgressedFrom_ProgressedNotification.HasValue Then Return formattedValue
            ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year;
            ' month names come from CurrentUICulture, not CurrentCulture.
            Return (String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ProgressedNotification))
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ProgressedNotification", label_text) Then
                Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Tested on the raw nullable value, not on the _Formatted text, so a
                            ' user-code format does not affect visibility.
                            If Not ProgressedFrom_ProgressedNotification.HasValue Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The recorded MaxLength of 1 matches the single-letter codes that _Formatted maps below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_TuitionStatus As String
        Get
            ' At design time the code is A, which _Formatted shows as Active.
            If Bootstrapper.IsDesignMode Then Return ("A")
            Return (Me.ProgressedFrom_HireLK())?.TuitionStatus
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TuitionStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' User code may replace the whole mapping below for this field.
            If UserGetFormattedValue("ProgressedFrom_TuitionStatus", formattedValue) Then Return formattedValue
            ' Covers a missing record; Case Else would also return "" for Nothing.
            If Me.ProgressedFrom_TuitionStatus Is Nothing Then Return ""
            ' Matching is exact, so under the default binary compare a lower-case code, a padded
            ' code or any letter not listed reaches Case Else and shows nothing.
            Select Case Me.ProgressedFrom_TuitionStatus
                Case "A"
                    Return "Active"
                Case "C"
                    Return "Cancelled Application"
                Case "D"
                    Return "Offer Declined"
                Case "E"
                    Return "Evaluating"
                Case "L"
                    Return "Considering"
                Case "M"
                    Return "Modification Requested"
                Case "O"
                    Return "Offered"
                Case "R"
                    Return "RequestedCancellation"
                Case "V"
                    Return "Validation Required"
                Case "W"
                    Return "Waiting List"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TuitionStatus_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_TuitionStatus", label_text) Then
                Return XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TuitionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Tests the raw code, not the _Formatted text, so in Default view mode
                            ' an unlisted code such as X keeps the field visible even though its
                            ' formatted text is "".
                            If Me.ProgressedFrom_TuitionStatus = "" Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-status getters from here on ask UserCodeCheckVisibility under their own keys and
    ''' have no view-mode rule, so each is shown when it returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is ProgressedFrom_TuitionStatus_Cancelled, not the Cancelled Application text, so
    ''' user code must match this exact key.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed OfferDeclined; the status text is Offer Declined.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TuitionStatus_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed Considering, the text mapped from code L.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TuitionStatus_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TuitionStatus_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed RequestedCancellation, the text mapped from code R.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed ValidationRequired, the text mapped from code V.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed ProgressedFrom_TuitionStatus_Waiting, while the status text is Waiting List.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property


    <VSEditor("tblDeposit", "DepositDate")>
    Public ReadOnly Property ProgressedFrom_DepositDate As Nullable(Of Date)
        Get
            ' As with ProgressedNotification, the literal becomes a Date through implicit
            ' conversion.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            ' Nothing when either the record or its DepositDate has no value.
            Return (Me.ProgressedFrom_HireLK())?.DepositDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DepositDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' The override is checked first, so it can supply text for a missing date.
            If UserGetFormattedValue("ProgressedFrom_DepositDate", formattedValue) Then Return formattedValue
            If Not ProgressedFrom_DepositDate.HasValue Then Return formattedValue
            ' Same dd-MMM-yy pattern and CurrentUICulture as the progressed notification date.
            Return (String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_DepositDate))
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DepositDate_Label As String
        Get
            Dim label_text As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_DepositDate", label_text) Then
                Return XperiosLanguage.GetLanguageString("DepositDate", "Deposit Date")
            End If
            Return label_text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DepositDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DepositDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Hidden in Default view mode when there is no deposit date; shown in
                            ' other modes.
                            If Not ProgressedFrom_DepositDate.HasValue Then Return (False)
                            Return (True)
                        Case Else
                            Return (True)
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    <VSEditor("", "DepositHeld")>
    Public ReadOnly Property ProgressedFrom_DepositHeld As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            ' The 0D fallback makes a missing record read as zero, so the amount is never Nothing
            ' and zero cannot be told apart from no record.
            Return If((Me.ProgressedFrom_HireLK())?.DepositHeld, 0D)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DepositHeld_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ProgressedFrom_DepositHeld", formattedValue) Then Return formattedValue
            ' Without a provider, {0:c} formats by CurrentCulture rather than the CurrentUICulture
            ' used for the dates; for example, 1234.5 under en-GB gives £1,234.50. There is no
            ' HasValue test because the value is never Nothing, so a missing record shows zero
            ' currency.
            Return (String.Format("{0:c}", ProgressedFrom_DepositHeld))
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DepositHeld_Label As String
        Get
            Dim label_text As String = ""
            ' Override key ProgressedFrom_DepositHeld; language key DepositHeld with English
            ' default Deposit Held.
            If Not UserGetLabelDsc("ProgressedFrom_DepositHeld", label_text) Then
                Return XperiosLanguage.GetLanguageString("DepositHeld", "Deposit Held")
            End If
            Return label_text
        End Get
    End Property

#End Region

End Class
