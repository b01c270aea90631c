' Gives a payment screen's bindings read-only fields taken from two lookup view models: the event
' delegate lookup and the card transaction lookup. Each field comes as a set of properties: a
' value getter, often a _Formatted string, a _Label text and a _Visible flag. The value getter
' returns a fixed sample in design mode and otherwise reads through the lookup with a
' null-conditional, so it yields Nothing or a default when no lookup is set. Labels, formatted
' strings and visibility each ask a user-code hook first (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and use the built-in default only when the hook declines. The card
' transaction lookup's setter keeps the CardTransaction key in step and marks either the record or
' its parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class EventPaymentViewModel
    Inherits ListModifyItemBaseViewModel
    'Child view models 

#Region "Event Delegate ViewModel: EventDelegate_EventDelegateLK"
    ''' <summary>
    ''' The VSEditor attribute pairs the property with a table name and column name (here
    ''' tblEventDelegate and AdditionalInformationForm), so code that reads the attribute can tie
    ''' the field to its stored column.
    ''' </summary>
    <VSEditor("tblEventDelegate", "AdditionalInformationForm")>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned so the designer has something to bind
            ' without a loaded lookup; the lookup is not touched on this path.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator yields Nothing when EventDelegate_EventDelegateLK is not set, so the
            ' result is Nothing both for a missing lookup and for a lookup with no form; the
            ' _Visible property treats either case as empty.
            Return EventDelegate_EventDelegateLK?.AdditionalInformationForm
        End Get
    End Property
    ''' <summary>
    ''' Label text for the field, resolved by a user override first and the shared text table
    ''' second.
    ''' </summary>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label As String
        Get
            Dim _returnLabel As String = ""
            ' UserGetLabelDsc fills _returnLabel by reference and returns True when user code
            ' supplies a label; whatever it placed in _returnLabel is returned as is, with no
            ' fallback applied.
            If Me.UserGetLabelDsc("EventDelegate_AdditionalInformationForm", _returnLabel) Then
                Return _returnLabel
            Else
                ' Fallback: GetTextString looks the label up by key and is given the English text
                ' to use as the default; the same pairing repeats for every label below.
                Return EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for the field, decided in three layers: a user-code verdict, then the view mode,
    ''' then whether the value is empty.
    ''' </summary>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible As Boolean
        Get
            ' Hidden and Visible from the hook are final. Default hands the decision to the
            ' built-in rule: in View mode an empty field is hidden, and in any other mode the
            ' field is always shown so it can be filled in.
            Select Case UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid? is empty here when it is Nothing, which covers both a missing
                        ' lookup and a lookup with no form set.
                        If EventDelegate_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value other than the three cases handled above;
            ' such a value hides the field.
            Return False
        End Get
    End Property
    <VSEditor("tblEventDelegate", "OfferDate")>
    Public ReadOnly Property EventDelegate_OfferDate As Date?
        Get
            ' The design-mode sample is a string that is converted implicitly to Date when
            ' returned, so the conversion follows the current culture's date parsing.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Nothing when the lookup is missing or carries no offer date.
            Return EventDelegate_EventDelegateLK?.OfferDate
        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Formatted As String
        Get
            Dim _returnValue As String = ""
            ' A user formatting hook can supply the whole display string; when it returns True its
            ' text is used and the default pattern below is skipped.
            If Me.UserGetFormattedValue("EventDelegate_OfferDate", _returnValue) Then
                Return _returnValue
            End If
            If EventDelegate_OfferDate.HasValue Then
                ' Formats with the current UI culture as a two-digit day, the culture's
                ' abbreviated month name and a two-digit year, all joined by hyphens, so the month
                ' name follows the user's UI language.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_OfferDate)
            Else
                ' A missing date shows as an empty string, which keeps the bound text blank
                ' instead of showing a default date.
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_OfferDate", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("OfferDate", "Offer Date")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_OfferDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing offer date hides the field.
                        If EventDelegate_OfferDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEventDelegate", "InviteDate")>
    Public ReadOnly Property EventDelegate_InviteDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Same lookup read as OfferDate; Nothing when there is no lookup or no invite date.
            Return EventDelegate_EventDelegateLK?.InviteDate
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Formatted As String
        Get
            Dim _returnValue As String = ""
            If Me.UserGetFormattedValue("EventDelegate_InviteDate", _returnValue) Then
                Return _returnValue
            End If
            If EventDelegate_InviteDate.HasValue Then
                ' Same dd-MMM-yy pattern and UI culture as the offer date, so all three
                ' event-delegate dates render alike.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_InviteDate)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_InviteDate", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("InviteDate", "Invite Date")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_InviteDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing invite date hides the field in View mode; in edit modes it
                        ' stays visible.
                        If EventDelegate_InviteDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEventDelegate", "ChangeRequestDate")>
    Public ReadOnly Property EventDelegate_ChangeRequestDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Nothing when there is no lookup or no change request date.
            Return EventDelegate_EventDelegateLK?.ChangeRequestDate
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted As String
        Get
            Dim _returnValue As String = ""
            If Me.UserGetFormattedValue("EventDelegate_ChangeRequestDate", _returnValue) Then
                Return _returnValue
            End If
            If EventDelegate_ChangeRequestDate.HasValue Then
                ' Same date pattern as the other event-delegate dates.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ChangeRequestDate)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_ChangeRequestDate", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when there is no change request date.
                        If EventDelegate_ChangeRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1000 on the attribute records the column's text limit for anything that reads the
    ''' attribute; this read-only getter does not enforce it.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ChangeRequestInfo Value)"
            ' May return Nothing when the lookup is missing.
            Return EventDelegate_EventDelegateLK?.ChangeRequestInfo
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_ChangeRequestInfo", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a Nothing string with "" by = gives True, so
                        ' this hides the field both for a missing lookup and for empty text.
                        If EventDelegate_ChangeRequestInfo = "" Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblEvent although the value is still read from the event delegate
    ''' lookup, so the event description arrives through the delegate rather than from an event view
    ''' model.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_EventDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EventDsc Value)"
            ' Nothing when the lookup is missing; the designer sees "(EventDsc Value)" instead.
            Return EventDelegate_EventDelegateLK?.EventDsc
        End Get
    End Property
    Public ReadOnly Property EventDelegate_EventDsc_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_EventDsc", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("EventDsc", "Event")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_EventDsc")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the other strings, Nothing and "" are both treated as empty, so
                        ' View mode hides an event with no description.
                        If EventDelegate_EventDsc = "" Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventDelegate_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ServiceType is a non-nullable Guid, so the ?. makes it nullable and If falls back to
            ' Guid.Empty when the lookup is missing; the property therefore never returns Nothing.
            Return If(EventDelegate_EventDelegateLK?.ServiceType, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceType_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_ServiceType", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so under the Default rule the service type is
                    ' always shown, even in View mode and even when it fell back to Guid.Empty;
                    ' only the hook can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            ' Nothing when the lookup is missing; MaxLength:=30 on the attribute is metadata only.
            Return EventDelegate_EventDelegateLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property EventDelegate_FirstName_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_FirstName", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_FirstName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing or empty first name hides the field in View mode.
                        If EventDelegate_FirstName = "" Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            ' Nothing when the lookup is missing, treated as empty by the _Visible check.
            Return EventDelegate_EventDelegateLK?.LastName
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LastName_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_LastName", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LastName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same empty-string rule as the first name.
                        If EventDelegate_LastName = "" Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property EventDelegate_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' A missing lookup reads as False, so the flag is never Nothing and a check box bound
            ' to it always has a definite state.
            Return If(EventDelegate_EventDelegateLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_BlockAllCommunication", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_BlockAllCommunication")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under the Default rule the flag is shown in every mode, because a False
                    ' value is not treated as empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("", "TransValue")>
    Public ReadOnly Property EventDelegate_TransValue As Decimal?
        Get
            ' The design-mode sample 1 is converted to Decimal? when returned.
            If Bootstrapper.isDesignMode Then Return 1
            ' Nothing when the lookup is missing or has no transaction value.
            Return EventDelegate_EventDelegateLK?.TransValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Formatted As String
        Get
            Dim _returnValue As String = ""
            If Me.UserGetFormattedValue("EventDelegate_TransValue", _returnValue) Then
                Return _returnValue
            End If
            ' "{0:c}" formats with the current culture's currency settings because no provider is
            ' passed. For example, 12.5 becomes "$12.50" under en-US. A Nothing value becomes an
            ' empty string, because String.Format writes null arguments as empty.
            Return String.Format("{0:c}", EventDelegate_TransValue)
        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_TransValue", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_TransValue")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With a Decimal? the comparison = 0 gives Nothing when the value is
                        ' Nothing, and If treats that as False. A zero value is therefore hidden
                        ' in View mode, but a missing value still shows.
                        If EventDelegate_TransValue = 0 Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property EventDelegate_PaidValue As Decimal?
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Nothing when the lookup is missing or has no paid value.
            Return EventDelegate_EventDelegateLK?.PaidValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Formatted As String
        Get
            Dim _returnValue As String = ""
            If Me.UserGetFormattedValue("EventDelegate_PaidValue", _returnValue) Then
                Return _returnValue
            End If
            ' Same currency formatting as TransValue; a Nothing paid value renders as an empty
            ' string.
            Return String.Format("{0:c}", EventDelegate_PaidValue)
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("EventDelegate_PaidValue", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If

        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_PaidValue")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same nullable comparison as TransValue: zero hides the field in View
                        ' mode, while Nothing leaves it visible.
                        If EventDelegate_PaidValue = 0 Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Card Transaction ViewModel: CardTransaction_CardTransactionLK"
    ''' <summary>
    ''' Holds the card transaction lookup that every CardTransaction_ property below reads through;
    ''' its ID is kept in step with the CardTransaction key.
    ''' </summary>
    Public Property CardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            ' The lookup is compared with the key only when CardTransaction has a value; a Nothing
            ' key skips the check entirely.
            If Me.CardTransaction.HasValue Then
                If m_CardTransaction_CardTransactionLK Is Nothing OrElse m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction Then
                    Task.Run(Async Function()
                             End Function)
                End If
            End If
            ' Returns the stored lookup field as it stands, so callers see Nothing until a lookup
            ' has been assigned through the setter.
            Return m_CardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' The new lookup is stored first, even when it is Nothing; clearing the lookup leaves
            ' the CardTransaction key unchanged.
            m_CardTransaction_CardTransactionLK = value
            ' The key is copied only when a lookup was given and its ID differs from the current
            ' key (or the key is Nothing). Assigning the same lookup again therefore raises no
            ' modified flag.
            If m_CardTransaction_CardTransactionLK IsNot Nothing AndAlso (Me.CardTransaction Is Nothing OrElse Me.CardTransaction <> m_CardTransaction_CardTransactionLK.ID) Then
                Me.CardTransaction = m_CardTransaction_CardTransactionLK.ID
                ' An attached record reports the change on its ParentCollection; a detached one
                ' flags itself, so the modification is recorded at the level that owns saving.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If

        End Set
    End Property
    Public ReadOnly Property CardTransaction_DisplayName As String
        Get
            ' The designer sees a fixed placeholder; at run time the text comes from the lookup's
            ' DisplayName, or Nothing when no lookup is set.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return CardTransaction_CardTransactionLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblCardTransaction", "Debtor")>
    Public ReadOnly Property CardTransaction_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. makes the Guid nullable, and If substitutes Guid.Empty for a missing lookup,
            ' so callers always get a Guid.
            Return If(CardTransaction_CardTransactionLK?.Debtor, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property CardTransaction_Debtor_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("CardTransaction_Debtor", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Both Default branches return True, so the debtor is always shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Debtor")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' A missing lookup yields Date.MinValue instead of Nothing, because the property type
            ' is a non-nullable Date.
            Return If(CardTransaction_CardTransactionLK?.TransDate, Date.MinValue)
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransDate_Formatted As String
        Get
            Dim _returnValue As String = ""
            If Me.UserGetFormattedValue("CardTransaction_TransDate", _returnValue) Then
                Return _returnValue
            End If
            ' There is no HasValue guard here, unlike the event-delegate dates. A missing lookup
            ' is formatted as Date.MinValue's day, month and two-digit year rather than as an
            ' empty string.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("CardTransaction_TransDate", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If

        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue, which is
                        ' the fallback used by the getter, so a missing lookup or an unset date
                        ' hides the field in View mode.
                        If CardTransaction_TransDate = Nothing Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' A missing lookup yields 0, so this value is never Nothing.
            Return If(CardTransaction_CardTransactionLK?.TransValue, 0)
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransValue_Formatted As String
        Get
            Dim _returnValue As String = ""
            If Me.UserGetFormattedValue("CardTransaction_TransValue", _returnValue) Then
                Return _returnValue
            End If
            ' The value is never Nothing, so the currency text is never empty; a missing lookup
            ' shows as zero in the current culture's currency format.
            Return String.Format("{0:c}", CardTransaction_TransValue)
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("CardTransaction_TransValue", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If

        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because the value is non-nullable, zero here covers both a real zero
                        ' amount and a missing lookup, and either one hides the field in View
                        ' mode.
                        If CardTransaction_TransValue = 0 Then

                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Falls back to Guid.Empty when no card transaction lookup is set.
            Return If(CardTransaction_CardTransactionLK?.InvoiceTransID, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("CardTransaction_InvoiceTransID", _returnLabel) Then
                Return _returnLabel
            Else
                Return EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If

        End Get
    End Property
    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' The Default rule shows the invoice transaction ID in every mode,
                        ' including a Guid.Empty fallback; only the hook can hide it.
                        Return True

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction_CardTransRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardTransRef Value)"
            ' Nothing when the lookup is missing; MaxLength:=100 on the attribute is metadata
            ' only.
            Return CardTransaction_CardTransactionLK?.CardTransRef
        End Get
    End Property
    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim _returnLabel As String = ""
            If Me.UserGetLabelDsc("CardTransaction_CardTransRef", _returnLabel) Then
                Return _returnLabel
            Else
                ' Fallback label text, using the same key-plus-English-default lookup as the other
                ' labels.
                Return EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If

        End Get
    End Property
#End Region

End Class
