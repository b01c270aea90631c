' Provides the tuition applicant list view model with grid column captions, a save signal for the
' root view model, display flags and a lookup that loads one application by ID. Each caption is
' worked out again on every read, first from user-defined labels and then from the language table,
' and nothing in this class stores the result. IncrementUpdateStages scans the items in VmList
' and, if any has pending changes, raises the root view model's UpdateStages counter.
' GetLookupItemAsync fetches a record through TuitionApplicantProxy, builds a
' TuitionApplicantViewModel around it and waits for its data load. Only then does it make that
' item current, which is the item CurrentTuitionApplicantViewModel hands back.
Imports Tortenix.Xperios.ApplicationCore
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Extensions

Partial Public Class TuitionApplicantViewModelCollection

#Region "Header Lables"
        ''' <summary>
        ''' Every caption follows the same order: a user-defined label found by UserGetLabelDsc
        ''' wins, and XLabel is returned as that call filled it in. Only when that call returns
        ''' False does the language lookup run, keyed by the field name, with the English text as
        ''' fallback. Keep the key passed to both calls identical, or a user override and a
        ''' translation can end up on different keys.
        ''' </summary>
        Public ReadOnly Property AcceptedDate_ColLabel() As String
            Get
                ' XLabel is a fresh local on every read, so a label found for one column can never
                ' carry over into another column's caption.
                Dim XLabel As String = ""
                ' The key is the bare field name without the _ColLabel suffix, so AcceptedDate
                ' serves as both the user label key and the language key.
                If UserGetLabelDsc("AcceptedDate", XLabel) = False Then
                    ' Example: with no user label and no translation the caption reads "Accepted
                    ' Date", and a translation stored under AcceptedDate replaces that English
                    ' text.
                    Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Activity_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Activity", XLabel) = False Then
                    ' The fallback equals the key here, so an unlabelled, untranslated column
                    ' shows exactly "Activity".
                    Return XperiosLanguage.GetLanguageString("Activity", "Activity")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ActivityPlan_ColLabel() As String
            Get
                Dim XLabel As String = ""
                ' ActivityPlan and ActivityRate below are separate keys, so each column can be
                ' relabelled or translated on its own.
                If UserGetLabelDsc("ActivityPlan", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ActivityRate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ActivityRate", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property AdditionalInformationForm_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("AdditionalInformationForm", XLabel) = False Then
                    ' The fallback splits the key into words, giving "Additional Information Form"
                    ' for the key AdditionalInformationForm.
                    Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property AdditionalInformationXML_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("AdditionalInformationXML", XLabel) = False Then
                    ' The all-capital run XML stays together as one word in the fallback, giving
                    ' "Additional Information XML".
                    Return XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ApplicationDateTime_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ApplicationDateTime", XLabel) = False Then
                    ' One key covers the whole date and time column; there is no separate caption
                    ' for the date part or the time part.
                    Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ApplicationRef_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ApplicationRef", XLabel) = False Then
                    ' The short form in the key is kept as written in the English text:
                    ' "Application Ref".
                    Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Booker_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Booker", XLabel) = False Then
                    ' Like Activity, the key and the fallback are the same single word.
                    Return XperiosLanguage.GetLanguageString("Booker", "Booker")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Bursary1_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Bursary1", XLabel) = False Then
                    ' The digit becomes its own word in the fallback, so the key Bursary1 gives
                    ' "Bursary 1".
                    Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Bursary1Amt_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Bursary1Amt", XLabel) = False Then
                    ' Both the digit and Amt are split out, giving "Bursary 1 Amt", and this key
                    ' is separate from Bursary1, so the amount column does not inherit the
                    ' Bursary1 caption.
                    Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Bursary2_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Bursary2", XLabel) = False Then
                    ' Bursary2 repeats the Bursary1 pattern under its own key, so overriding one
                    ' bursary caption leaves the other as it was.
                    Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Bursary2Amt_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Bursary2Amt", XLabel) = False Then
                    ' Falls back to "Bursary 2 Amt"; its key is separate from Bursary1Amt's, so
                    ' the two amount columns can carry different captions.
                    Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ChangeRequestDate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ChangeRequestDate", XLabel) = False Then
                    ' The date and the info column for change requests use separate keys, so they
                    ' can be relabelled apart.
                    Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ChangeRequestInfo_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ChangeRequestInfo", XLabel) = False Then
                    ' Falls back to "Change Request Info" when neither a user label nor a
                    ' translation exists for ChangeRequestInfo.
                    Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ConnectionRequestCnt_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ConnectionRequestCnt", XLabel) = False Then
                    ' Cnt is kept as written in the fallback, giving "Connection Request Cnt".
                    Return XperiosLanguage.GetLanguageString("ConnectionRequestCnt", "Connection Request Cnt")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Debtor_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Debtor", XLabel) = False Then
                    ' Another case where the key and the English fallback are the same word.
                    Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Discount_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Discount", XLabel) = False Then
                    ' The key Discount gives "Discount", the same text the DiscountDsc column
                    ' falls back to.
                    Return XperiosLanguage.GetLanguageString("Discount", "Discount")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property DiscountCodeID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("DiscountCodeID", XLabel) = False Then
                    ' ID stays in capitals as its own word, giving "Discount Code ID".
                    Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
                End If
                Return XLabel
            End Get
        End Property
        ''' <summary>
        ''' The fallback text here is the same as the one for Discount_ColLabel, so both columns
        ''' show the same caption unless one of them is overridden or translated.
        ''' </summary>
        Public ReadOnly Property DiscountDsc_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("DiscountDsc", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property FinishDate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("FinishDate", XLabel) = False Then
                    ' FinishDate and StartDate each have their own key, so the two date columns
                    ' can be captioned differently.
                    Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Gender_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Gender", XLabel) = False Then
                    ' Key and fallback are the same word, "Gender".
                    Return XperiosLanguage.GetLanguageString("Gender", "Gender")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property HireID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("HireID", XLabel) = False Then
                    ' ID is split off as a separate word, giving "Hire ID".
                    Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property HireRequired_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("HireRequired", XLabel) = False Then
                    ' HireRequired is a separate key from HireID, so each hire column gets its own
                    ' caption.
                    Return XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property InterestSource_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("InterestSource", XLabel) = False Then
                    ' Falls back to "Interest Source" for the key InterestSource.
                    Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property LastConnectionRequest_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("LastConnectionRequest", XLabel) = False Then
                    ' LastConnectionRequest and ConnectionRequestCnt use different keys, so
                    ' relabelling one connection column does not change the other.
                    Return XperiosLanguage.GetLanguageString("LastConnectionRequest", "Last Connection Request")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property LeaveReason_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("LeaveReason", XLabel) = False Then
                    ' LeaveReason and LeaveReasonInfo below are two keys, so the reason and its
                    ' extra info can be captioned differently.
                    Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property LeaveReasonInfo_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("LeaveReasonInfo", XLabel) = False Then
                    ' Falls back to "Leave Reason Info" when no user label and no translation is
                    ' found.
                    Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property LeaveRequestDate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("LeaveRequestDate", XLabel) = False Then
                    ' Falls back to "Leave Request Date", and its key is separate from
                    ' LeaveRequestNotificationDate's.
                    Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property LeaveRequestInfo_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("LeaveRequestInfo", XLabel) = False Then
                    ' Falls back to "Leave Request Info" for the key LeaveRequestInfo.
                    Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
                End If
                Return XLabel
            End Get
        End Property
        ''' <summary>
        ''' The fallback text is just "Notification", not the spelled-out field name as in most
        ''' other captions.
        ''' </summary>
        Public ReadOnly Property LeaveRequestNotificationDate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("LeaveRequestNotificationDate", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Narrative_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Narrative", XLabel) = False Then
                    ' Key and fallback are the same word, "Narrative".
                    Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Notes_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Notes", XLabel) = False Then
                    ' Key and fallback are the same word, "Notes".
                    Return XperiosLanguage.GetLanguageString("Notes", "Notes")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property OfferDate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("OfferDate", XLabel) = False Then
                    ' OfferDate and OfferDetails are separate keys with their own fallbacks.
                    Return XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property OfferDetails_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("OfferDetails", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("OfferDetails", "Offer Details")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ParentGuardianEmail_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ParentGuardianEmail", XLabel) = False Then
                    ' The fallback splits the key into three words before Email: "Parent Guardian
                    ' Email".
                    Return XperiosLanguage.GetLanguageString("ParentGuardianEmail", "Parent Guardian Email")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ProgressedFrom_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ProgressedFrom", XLabel) = False Then
                    ' Falls back to "Progressed From"; ProgressedNotification below uses its own
                    ' key.
                    Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ProgressedNotification_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ProgressedNotification", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ProspectusItem_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ProspectusItem", XLabel) = False Then
                    ' Falls back to "Prospectus Item" for the key ProspectusItem.
                    Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property PupilDOB_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("PupilDOB", XLabel) = False Then
                    ' DOB stays in capitals as a single word, giving "Pupil DOB".
                    Return XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property PupilFirstName_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("PupilFirstName", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property PupilID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("PupilID", XLabel) = False Then
                    ' ID is split off, giving "Pupil ID", under its own key, separate from the
                    ' pupil name keys.
                    Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property PupilLastName_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("PupilLastName", XLabel) = False Then
                    ' PupilFirstName and PupilLastName are separate keys, so each name column can
                    ' be relabelled alone.
                    Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property PupilSchoolClass_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("PupilSchoolClass", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property PupilSchoolYear_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("PupilSchoolYear", XLabel) = False Then
                    ' PupilSchoolClass and PupilSchoolYear each have their own key and fallback.
                    Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property RejectionDetails_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("RejectionDetails", XLabel) = False Then
                    ' Falls back to "Rejection Details" for the key RejectionDetails.
                    Return XperiosLanguage.GetLanguageString("RejectionDetails", "Rejection Details")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property ServiceType_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("ServiceType", XLabel) = False Then
                    ' Falls back to "Service Type" for the key ServiceType.
                    Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property StartDate_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("StartDate", XLabel) = False Then
                    ' Falls back to "Start Date", paired with the FinishDate caption above.
                    Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Subject_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Subject", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("Subject", "Subject")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Subsidy_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Subsidy", XLabel) = False Then
                    ' Key and fallback are the same word, "Subsidy".
                    Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Tags_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Tags", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("Tags", "Tags")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property TeacherID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("TeacherID", XLabel) = False Then
                    ' ID is split off as a separate word, giving "Teacher ID".
                    Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Term1InvoiceLineID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Term1InvoiceLineID", XLabel) = False Then
                    ' The Term1 to Term6 invoice line captions differ only in the digit, and each
                    ' uses its own key, so a change to one term's caption leaves the others as
                    ' they are.
                    Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Term2InvoiceLineID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Term2InvoiceLineID", XLabel) = False Then
                    ' Example: with no user label and no translation, key Term2InvoiceLineID gives
                    ' "Term 2 Invoice Line ID".
                    Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Term3InvoiceLineID", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Term4InvoiceLineID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Term4InvoiceLineID", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Term5InvoiceLineID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Term5InvoiceLineID", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property Term6InvoiceLineID_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("Term6InvoiceLineID", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property TransferedFrom_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("TransferedFrom", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
                End If
                Return XLabel
            End Get
        End Property
        Public ReadOnly Property TuitionApplicant_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("TuitionApplicant", XLabel) = False Then
                    ' Falls back to "Tuition Applicant", which is separate from the "Tuition" text
                    ' used by Tuition_Header.
                    Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
                End If
                Return XLabel
            End Get
        End Property
        ''' <summary>
        ''' The fallback text keeps the key as written, with no space inserted.
        ''' </summary>
        Public ReadOnly Property VATCode_ColLabel() As String
            Get
                Dim XLabel As String = ""
                If UserGetLabelDsc("VATCode", XLabel) = False Then
                    Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
                End If
                Return XLabel
            End Get
        End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' IsDependancyViewModel defaults to True and is passed unchanged to the base constructor with
    ''' both view models.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)
        ' Both view models reach the base constructor as given, with no check for Nothing;
        ' IncrementUpdateStages tests the root itself, but ParentViewIsTuition does not.
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
    End Sub

#End Region

#Region " Functions "


    ''' <summary>
    ''' Marks the root view model for saving when at least one listed item has been added, modified
    ''' or deleted. UpdateStages rises by exactly one per call, however many items changed. For
    ''' example, three modified items still add only 1.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        ' With no root there is nothing to mark, so the call does nothing.
        If RootViewModel IsNot Nothing Then
            ' Items whose ItemModelBase is Nothing count as unchanged. The Count result is
            ' converted to Boolean, so any count of 1 or more is True and 0 is False.
            If VmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count() Then
                ' Example: an empty list, or one whose items are all unchanged, leaves
                ' UpdateStages as it was, while two calls with one item modified add 2 in total,
                ' because nothing here remembers an earlier call.
                RootViewModel.UpdateStages += 1 'Force the view model to save if any of the collection has been modified.
            End If
        End If
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Activities are shown by default.
    ''' </summary>
    Private m_ShowActivities As Boolean = True
    Public Property ShowActivities As Boolean
        Get
            ' The getter reads the backing field directly and never raises PropertyChanged.
            Return m_ShowActivities
        End Get
        Set(value As Boolean)
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If MyBase.ChangePropertyValue(m_ShowActivities, value) Then
                ' The name passed must match the property name, because listeners match on this
                ' string and a renamed property with an unchanged string would leave them watching
                ' the old name.
                Me.RaisePropertyChanged("ShowActivities")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The current list item is handed back as a TuitionApplicantViewModel. If CurrentListViewModel
    ''' is declared with a wider type, an item of another type makes this conversion throw
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property CurrentTuitionApplicantViewModel As TuitionApplicantViewModel
        Get
            ' When no item is current, Nothing is returned, since converting Nothing to a class
            ' type gives Nothing.
            Return Me.CurrentListViewModel
        End Get
    End Property
    ''' <summary>
    ''' The check is made against RootViewModel, not ParentViewModel, and the root must not be
    ''' Nothing here, because calling GetType on Nothing throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property ParentViewIsTuition As Boolean
        Get
            ' This compares the exact runtime type, so a root whose type derives from
            ' TuitionApplicantViewModel gives False.
            Return RootViewModel.GetType Is GetType(TuitionApplicantViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the column captions, the header skips UserGetLabelDsc, so only a translation stored
    ''' under Tuition_Header can change the text "Tuition".
    ''' </summary>
    Public ReadOnly Property Tuition_Header As String
        Get
            ' The header uses its own language key, separate from the column caption keys above.
            Return XperiosLanguage.GetLanguageString("Tuition_Header", "Tuition")
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultFilter As String
        Get
            ' The same fixed string is returned on every read and there is no setter, so the
            ' default filter for this collection changes only by editing this value.
            Return "AMODRVWLT"
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Fetches one tuition application by ID, wraps it in a view model, loads its data and makes it
    ''' the current list item. On a server failure the reply carries the error, ReplyObject is not
    ''' set, and the current item is left unchanged.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TuitionApplicantViewModel))
        ' Created before the proxy so that the failure path and the success path both hand back
        ' this same reply object.
        Dim Response As New ServerObjectReplyContext(Of TuitionApplicantViewModel)
        ' The proxy lives until the item has been loaded and made current, and it is disposed on
        ' every path out of this block, including the early error return and any exception.
        Using Proxy As New TuitionApplicantProxy(UseMaster, False)
            ' UseMaster is passed as the proxy's first argument and the second is fixed at False;
            ' awaiting the lookup returns control to the caller while the server call is pending.
            Dim Reply = Await Proxy.TuitionApplicantLookupItemAsync(ID)
            ' The server failure stops the method here, before any view model is built.
            If Reply.Success = False Then
                ' The server's error context is copied into the reply so the caller can see why
                ' the lookup failed.
                Response.SetError(Reply.ErrorContext, "")
                Return Response
            End If

            ' This collection is passed as the owner, and the looked-up model is wrapped in an
            ' LKTuitionApplicantViewModel before it reaches the item.
            Dim Item As New TuitionApplicantViewModel(Me, True, Nothing,
                                                                     New Tortenix.Xperios.ViewModels.LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Reply.Model}, False)

            ' The data load finishes before the item is stored in the reply or made current.
            ' Anything reacting to the current item changing therefore sees a loaded item.
            Await Item.InitialiseDataloadAsync
            ' If InitialiseDataloadAsync throws, the exception leaves the method before this line,
            ' so no reply is returned and the new item never becomes current.
            Response.ReplyObject = Item
            ' This runs only after a successful lookup, so a failed lookup never replaces the
            ' current item.
            Await SetCurrentListItemAsync(Item)

        End Using

        ' On success the reply holds the same item that is now current.
        Return Response

    End Function
End Class
