' Supplies one read-only Boolean per message content type so a view can show or hide each option,
' each computed on every read rather than stored. Every getter passes a fixed key, which is the
' property name without the _Visible suffix, to UserCodeCheckVisibility and turns the returned
' CheckVisibilityEnum into a Boolean. Hide gives False, Show and Notspecified both give True, and
' any other value gives False. The properties share no state and need no call order; each read
' makes its own lookup, so the result follows whatever UserCodeCheckVisibility returns at that
' moment. To add a content type, copy one block and change the property name and the key literal
' together.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class MessageContentTemplateViewModel

#Region " Visibilty Properties "

    ''' <summary>
    ''' Visibility of the TuitionApplication option. Worked case: if UserCodeCheckVisibility returns
    ''' Notspecified, the Hide and Show cases miss, the Notspecified case matches and the getter
    ''' returns True, so a key with no explicit setting leaves the option shown.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionApplication_Visible As Boolean
        Get
            ' The key is a plain string literal, so the compiler does not tie it to the property
            ' name. Renaming the property leaves the lookup key unchanged, and editing the literal
            ' silently queries a different key.
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is treated the same as Show, which makes visible the default
                ' whenever nothing explicit is returned for the key.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum value other than the three named ones lands here and
                ' hides the option, including an integer cast to the enum that matches no defined
                ' member.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TuitionOfferReminder is looked up separately from TuitionOffer below, so hiding one key does
    ''' not hide the other; each needs its own setting.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionOfferReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionOfferReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Among the named results, only an explicit Hide turns TuitionOffer False. The Accepted and
    ''' Rejected offer outcomes each carry their own key and are not affected by this one.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TuitionOfferAccepted is independent of the DDExists and DDRequired variants further down;
    ''' hiding this key leaves those two governed only by their own keys.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionOfferAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionOfferAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nothing is cached, so TuitionWithdrawalProcessed is re-evaluated on every get. A caller that
    ''' reads it once keeps that value until it reads again.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ApplicationForApprovalSuccess and ApplicationPriorToEvidenceUploadSuccess below are read
    ''' independently, so either option can be hidden alone.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ApplicationForApprovalSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ApplicationForApprovalSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key literal is spelled out in full; shortening it to match a shorter display name would
    ''' query a different key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ApplicationPriorToEvidenceUploadSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ApplicationPriorToEvidenceUploadSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Worked case: a Hide result matches the first Case and returns False before the Show and
    ''' Notspecified cases are compared.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ActivityTransfer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ActivityTransfer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Select Case evaluates UserCodeCheckVisibility once, so the getter makes exactly one lookup
    ''' per read even though three cases are compared.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TuitionOfferRejected pairs with TuitionOfferAccepted above, but the two outcomes use
    ''' separate keys, so showing acceptance does not imply showing rejection.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionOfferRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionOfferRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property has no setter, so its value can change only through what
    ''' UserCodeCheckVisibility returns for this key, not by assigning the property.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionScheduled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionScheduled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The StatusChanged key carries no Tuition, Group or Hire prefix, and its setting is not
    ''' shared with any of the prefixed keys in this part.
    ''' </summary>
    Public ReadOnly Property MessageContentType_StatusChanged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_StatusChanged")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TuitionProgression is distinct from TuitionProgressionChange further down and from
    ''' GroupProgression and HireProgression; each of the four is looked up by its own key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Worked case: a Show result skips the Hide case, matches the Show case and returns True.
    ''' </summary>
    Public ReadOnly Property MessageContentType_InvoicePaymentProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_InvoicePaymentProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This key begins with AcademicYear rather than Tuition, so a search for keys starting with
    ''' MessageContentType_Tuition will not find it.
    ''' </summary>
    Public ReadOnly Property MessageContentType_AcademicYearTuitionSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_AcademicYearTuitionSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DDExists and DDRequired below are separate keys for the same accepted offer. Both can be
    ''' shown at once, and neither inherits the setting of TuitionOfferAccepted.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionOfferAcceptedDDExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionOfferAcceptedDDExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Group and Hire DDRequired properties later in this part have the same shape, but
    ''' changing one of their keys has no effect here.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionOfferAcceptedDDRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionOfferAcceptedDDRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TuitionTeacherRejection is separate from TuitionOfferRejected, so the two rejection options
    ''' can be shown or hidden independently.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionTeacherRejection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionTeacherRejection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This key extends TuitionProgression with Change but is passed as its own literal, so the
    ''' TuitionProgression setting does not carry over.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionProgressionChange_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionProgressionChange")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The confirmation and the plain TuitionConnectionRequest below are separate keys, so a
    ''' request can be visible while its confirmation is hidden.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionConnectionRequestConfirmation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionConnectionRequestConfirmation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This option is shown unless the lookup for its key yields Hide or a value outside the three
    ''' named members.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionConnectionRequest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionConnectionRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ProgressionReapplication has no Tuition, Group or Hire prefix, unlike the other progression
    ''' keys, and is not linked to them.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ProgressionReapplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ProgressionReapplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each property has its own Select Case. Changing the Notspecified result to False here would
    ''' hide only this option, so changing the default everywhere means editing every block.
    ''' </summary>
    Public ReadOnly Property MessageContentType_VenueLessonConfirmationReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_VenueLessonConfirmationReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupApplication is the first of the Group keys. The Group blocks mirror the Tuition ones by
    ''' name but look up their own keys, so Tuition settings never affect them.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupAcceptance and HireAcceptance further down share a naming pattern only; they are looked
    ''' up separately.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupAcceptance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupAcceptance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupAuditionInvite is the only audition key in this part, so hiding it affects this
    ''' property alone.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupAuditionInvite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupAuditionInvite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupOffer and the Accepted and Rejected variants that follow each need their own setting.
    ''' Hiding GroupOffer leaves those variants shown when their keys are unspecified.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupOfferAccepted is independent of the GroupOfferAcceptedDDExists and
    ''' GroupOfferAcceptedDDRequired keys further down.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupOfferAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupOfferAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Exactly two results show this option, Show and Notspecified; Hide and every other value give
    ''' False.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupOfferRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupOfferRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reading this property in a loop calls UserCodeCheckVisibility every time, so keep a local
    ''' copy if the result is needed repeatedly.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is the Group counterpart of TuitionOfferAcceptedDDExists and is read from its own key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupOfferAcceptedDDExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupOfferAcceptedDDExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This can be True while GroupOfferAcceptedDDExists is False, because the two keys are read
    ''' separately and nothing here relates their results.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupOfferAcceptedDDRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupOfferAcceptedDDRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Worked case: Show returns True, Hide returns False, and a key reported as Notspecified
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Processed and Rejected withdrawal options use separate keys, so either outcome can be
    ''' offered alone.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Group and Hire withdrawal rejection keys are independent of each other; this one affects
    ''' only the Group option.
    ''' </summary>
    Public ReadOnly Property MessageContentType_GroupWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_GroupWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' HireProgression is the first of the Hire keys. The Hire blocks use some key names with no
    ''' Tuition or Group counterpart, such as HireAssignment and HireRequestAcceptance.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' HireAcceptance differs from HireRequestAcceptance and HireOfferAccepted below, and all three
    ''' are separate keys.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireAcceptance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireAcceptance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is the property name minus the _Visible suffix; a view binds to the property name,
    ''' while the lookup uses the shorter key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Among the named results, only Hide turns HireRequestAcceptance False.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireRequestAcceptance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireRequestAcceptance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Hiding HireOffer does not hide HireOfferAccepted or HireOfferRejected, which are read from
    ''' their own keys.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This key is HireOfferAccepted, while the DD variants below drop Offer and use
    ''' HireAcceptedDDRequired and HireAcceptedDDExists, unlike the Tuition and Group forms.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireOfferAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireOfferAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' HireAssignment is the only assignment key in this part, and its getter depends on no other
    ''' property.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DDRequired is declared before DDExists here, the reverse of the Tuition and Group pairs.
    ''' Declaration order has no effect on the results.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireAcceptedDDRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireAcceptedDDRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Worked case: Notspecified for this key and Hide for HireAcceptedDDRequired gives True here
    ''' and False for the property above.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireAcceptedDDExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireAcceptedDDExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Show result makes this rejected-offer option True even while HireOffer itself is hidden.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireOfferRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireOfferRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This block has the same shape as GroupWithdrawalProcessed. Because both repeat the
    ''' three-case mapping, any change to that mapping must be made in each block.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' HireWithdrawalRejected is the last of the Hire keys and, like the others, gives True for
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property MessageContentType_HireWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_HireWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' NoteOfInterest and its Delete and Update variants below are three independent keys. Hiding
    ''' the base key keeps the variants visible when their keys are unspecified.
    ''' </summary>
    Public ReadOnly Property MessageContentType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Worked case: Hide for this key and Show for NoteOfInterest give False here and True for the
    ''' base option.
    ''' </summary>
    Public ReadOnly Property MessageContentType_NoteOfInterestDelete_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_NoteOfInterestDelete")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This returns True unless the lookup for this key yields Hide or an unnamed enum value.
    ''' </summary>
    Public ReadOnly Property MessageContentType_NoteOfInterestUpdate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_NoteOfInterestUpdate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' PupilReportNotification is not tied to any Tuition, Group or Hire key, so the option is
    ''' governed only by its own lookup.
    ''' </summary>
    Public ReadOnly Property MessageContentType_PupilReportNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PupilReportNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' RequestSLASigning and SLASignOffReminder below use different key wording, so a search for
    ''' one key will not find the other.
    ''' </summary>
    Public ReadOnly Property MessageContentType_RequestSLASigning_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_RequestSLASigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The reminder option can be visible while RequestSLASigning is hidden, because nothing here
    ''' links their results.
    ''' </summary>
    Public ReadOnly Property MessageContentType_SLASignOffReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_SLASignOffReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is the first of three ConsultationEvent keys; SessionNotification, BookingReminder and
    ''' BookingCancellation are each looked up alone.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ConsultationEventSessionNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ConsultationEventSessionNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Worked case: if the lookup returns Hide for this key only, this getter returns False while
    ''' the other two ConsultationEvent options stay True under Notspecified.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ConsultationEventBookingReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ConsultationEventBookingReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is the last block in the region. No collection or loop here enumerates these
    ''' properties, so a new content type needs its own property and key literal.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ConsultationEventBookingCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ConsultationEventBookingCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
