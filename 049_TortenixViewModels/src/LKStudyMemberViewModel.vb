' Presents one study-member lookup record to a view as flat read-only properties, each derived on
' demand from the LKStudyMemberModel property and never stored. For every field the value getter
' reads the model, or returns a fixed value while Bootstrapper.isDesignMode is set or no model is
' assigned. The matching _Label, _Visible and _Formatted getters first ask the inherited hooks
' UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue, and use their own built-in
' rule only when a hook declines. Visibility and formatting read the value getters, not the model,
' so design mode and the no-model case flow through the same rules as real data. GetItem is the
' only shown code that assigns the model, and it does so only after a successful proxy lookup;
' until then every getter reports its fixed values.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

''' <summary>
''' Read-only view over one LKStudyMemberModel. Each field is exposed as a value property, a
''' _Label and a _Visible, plus a _Formatted for the status code, dates and amounts. All of them
''' are recomputed from the current model and user overrides on every read.
''' </summary>
Public Class LKStudyMemberViewModel
    Inherits LKBaseViewModel
    Implements ILKStudyMemberViewModel

    ' Base ViewModel for the LKStudyMember LookUp Class
#Region " Autoproperties "
    ''' <summary>
    ''' GetItem assigns this after a successful lookup. Every getter reads it afresh and nothing
    ''' is cached, so replacing it changes every derived result on the next read.
    ''' </summary>
    Public Property LKStudyMemberModel As LKStudyMemberModel Implements ILKStudyMemberViewModel.LKStudyMemberModel
#End Region

#Region " Proxy Properties & Methods "

    Public Overrides ReadOnly Property ID As Guid
    Get
        ' Every value getter falls back to a placeholder while running in the designer or
        ' before GetItem has loaded a model. This way bindings read a value without the model
        ' being present.
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' Guid.Parse runs again on every read, so each call returns an equal, freshly parsed
            ' value. The same literal is used by every Guid and Guid? getter in this class
            ' whenever design mode is on or no model is assigned.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' The ID comes straight from the loaded model; the base class sees only this
            ' override.
            Return LKStudyMemberModel.ID
        End If
    End Get
    End Property

    ''' <summary>
    ''' No value property named StudyMember exists among these members, so this label and the
    ''' visibility getter below depend only on the "StudyMember" key passed to the hooks, never on a
    ''' field of the model.
    ''' </summary>
    Public ReadOnly Property StudyMember_Label As String
    Get
        ' Whatever labelTxt holds after UserGetLabelDsc returns True is the label, starting from
        ' this empty value. On False the resource lookup below always overwrites it.
        Dim labelTxt As String = ""
        ' Label rule for every field: a user-defined label wins when UserGetLabelDsc returns
        ' True. Otherwise the text resource keyed by the field name is used, with the second
        ' argument as the default caption.
        If Not UserGetLabelDsc("StudyMember", labelTxt) Then
            ' Both the user hook and GetTextString are keyed by the same string, so changing it
            ' here moves the label away from any override or resource text stored under the old
            ' key.
            labelTxt = EnsembleViewModel.GetTextString("StudyMember", "Study Member")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property StudyMember_Visible As Boolean
    Get
        ' Visibility rule for every field: False hides, True shows, and Checked shows only
        ' when the field has a value. Any other enum result falls to Case Else and hides.
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("StudyMember")
        ' visRes is read once and then matched. Each field's getter asks UserCodeCheckVisibility
        ' with its own key, so hiding one field never affects another.
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            ' A non-nullable Guid has no empty state in this getter, so Checked shows the
            ' field unconditionally.
            Case CheckVisibilityEnum.Checked
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    ''' <summary>
    ''' Study is a non-nullable Guid, so once a model is assigned its stored value is returned
    ''' unchanged. Only design mode or a missing model substitutes the parsed literal.
    ''' </summary>
    Public ReadOnly Property Study As Guid Implements ILKStudyMemberViewModel.Study
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' The guid is passed through with no lookup or conversion. Any readable text for the
            ' study comes from the separate StudyDsc property further down, which has its own
            ' label and visibility.
            Return LKStudyMemberModel.Study
        End If
    End Get
    End Property

    Public ReadOnly Property Study_Label As String
    Get
        Dim labelTxt As String = ""
        ' Here the key and the default caption are the same single word. For keys of several words
        ' the default caption adds spaces, as the PupilID and ApplicationRef labels show.
        If Not UserGetLabelDsc("Study", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("Study", "Study")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property Study_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("Study")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            ' Checked gives the same result as True for Study, because the Guid getter above can
            ' never return Nothing or an empty value to test.
            Case CheckVisibilityEnum.Checked
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property PupilID As Guid Implements ILKStudyMemberViewModel.PupilID
    Get
        ' Same guard as ID and Study: design mode is checked first, so even an assigned model is
        ' ignored while the designer is running.
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' A loaded model's PupilID is returned directly. Nothing here checks that it refers to
            ' an existing pupil.
            Return LKStudyMemberModel.PupilID
        End If
    End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("PupilID", labelTxt) Then
            ' The default caption spaces out the key's words while keeping the trailing acronym
            ' together: "PupilID" becomes "Pupil ID".
            labelTxt = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            ' PupilID is a plain Guid, so Checked shows it just as True does.
            Case CheckVisibilityEnum.Checked
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Debtor As Guid Implements ILKStudyMemberViewModel.Debtor
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' Debtor is non-nullable like Study and PupilID, so no HasValue test is needed before
            ' returning the model's value.
            Return LKStudyMemberModel.Debtor
        End If
    End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("Debtor", labelTxt) Then
            ' A user label or resource text for "Debtor" replaces this caption. Otherwise the key
            ' itself is shown.
            labelTxt = EnsembleViewModel.GetTextString("Debtor", "Debtor")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("Debtor")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            ' Debtor cannot be hidden by Checked, since its getter never yields an empty value.
            Case CheckVisibilityEnum.Checked
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property ApplicationRef As String Implements ILKStudyMemberViewModel.ApplicationRef
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' String placeholders carry the field name in parentheses, so designer output
            ' shows which binding each text comes from. Being non-empty, they also keep
            ' Checked fields visible there.
            Return "(ApplicationRef Value)"
        Else
            ' A loaded model's ApplicationRef goes through unchanged, including Nothing.
            ' ApplicationRef_Visible is where an empty reference is handled.
            Return LKStudyMemberModel.ApplicationRef
        End If
    End Get
    End Property

    Public ReadOnly Property ApplicationRef_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("ApplicationRef", labelTxt) Then
            ' The caption splits the key into words: "ApplicationRef" becomes "Application Ref".
            labelTxt = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("ApplicationRef")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Under Checked the field is shown only when it holds text. VB's = on strings
                ' treats Nothing as equal to "", so a missing reference hides the field just
                ' as an empty string does, with no separate null test.
                If ApplicationRef = "" Then Return False
                ' Any non-empty reference, even a single space, reaches this line, because " " is
                ' not equal to "" under VB string comparison.
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKStudyMemberViewModel.Status
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' Design mode reports "A", so the designer shows Status_Formatted as "Active".
            Return "A"
        Else
            ' The stored one-letter code is returned as is. Translating it to words happens only
            ' in Status_Formatted, so code that needs to compare status codes should read this
            ' property.
            Return LKStudyMemberModel.Status
        End If
    End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
    Get
        ' formatTxt starts empty, so an unmapped Status ends up as "". A hook that returns True
        ' without setting the text does too.
        Dim formatTxt As String = ""
        ' A user-supplied formatted value takes precedence. The built-in mapping runs only
        ' when UserGetFormattedValue returns False, and it overwrites whatever formatTxt held.
        If Not UserGetFormattedValue("Status", formatTxt) Then
            ' Nothing, and any code outside the seven listed letters, both give "", so an
            ' unmapped code displays blank rather than as its raw letter.
            If Status Is Nothing Then
                formatTxt = ""
            Else
                ' Codes are matched as whole strings. "O" gives "Offer Placed" and "R" gives
                ' "Requested Cancellation", but a longer value such as "AC" falls to Case Else
                ' even though it begins with a mapped letter.
                Select Case Status
                    Case "A"
                        formatTxt = "Active"
                    Case "C"
                        formatTxt = "Cancelled"
                    Case "E"
                        formatTxt = "Evaluating"
                    Case "M"
                        formatTxt = "Modification Requested"
                    Case "O"
                        formatTxt = "Offer Placed"
                    Case "P"
                        formatTxt = "Progressed"
                    Case "R"
                        formatTxt = "Requested Cancellation"
                    Case Else
                        formatTxt = ""
                End Select
            End If
        End If
        ' Design mode returns "A" from Status, so this getter yields "Active" there unless the
        ' formatting hook supplies its own text.
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property Status_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("Status", labelTxt) Then
            ' Status_Label and Status_Formatted use the same "Status" key with different hooks, so
            ' a label override leaves the formatted text alone, and the reverse.
            labelTxt = EnsembleViewModel.GetTextString("Status", "Status")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("Status")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' A Status of Nothing or "" hides the field under Checked. Any other code
                ' stays visible, even one that Status_Formatted renders as "".
                If Status = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property AuditionApplicant As Guid? Implements ILKStudyMemberViewModel.AuditionApplicant
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' Design mode and the no-model case both return the placeholder guid, so HasValue
            ' is True there. Only a loaded model with no value yields Nothing.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' Both branches hand back the model's own Nullable, so the result is Nothing
            ' exactly when the model holds no value.
            If LKStudyMemberModel.AuditionApplicant.HasValue Then
                ' Returning the model's Nullable keeps its value. A caller testing HasValue here
                ' sees the same answer as on the model whenever a model is loaded outside design
                ' mode.
                Return LKStudyMemberModel.AuditionApplicant
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("AuditionApplicant", labelTxt) Then
            ' The default caption for "AuditionApplicant" becomes "Audition Applicant".
            labelTxt = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' For nullable fields, Checked shows the field only when it has a value. The
                ' getter returns a value in design mode and when no model is loaded, so the
                ' field shows in both cases.
                If Not AuditionApplicant.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Notes As String Implements ILKStudyMemberViewModel.Notes
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(Notes Value)"
        Else
            ' Notes is passed through as stored, including Nothing. Length and content are not
            ' limited here, and Notes_Visible decides whether it shows under Checked.
            Return LKStudyMemberModel.Notes
        End If
    End Get
    End Property

    Public ReadOnly Property Notes_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("Notes", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("Notes", "Notes")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("Notes")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' A Notes value made only of spaces is not equal to "", so it keeps the field
                ' visible under Checked even though it looks blank.
                If Notes = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property LeaveRequestDate As Date? Implements ILKStudyMemberViewModel.LeaveRequestDate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' Design mode and the no-model case both give a fixed non-null date, so _Formatted
            ' produces text and Checked visibility shows the field in the designer.
            Return CDate("01-Jan-2000")
        Else
            If LKStudyMemberModel.LeaveRequestDate.HasValue Then
                ' LeaveRequestDate_Formatted and LeaveRequestDate_Visible both read this getter,
                ' not the model, so they see the design-time date as well.
                Return LKStudyMemberModel.LeaveRequestDate
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_Formatted As String
    Get
        Dim formatTxt As String = ""
        ' With the hook declining, the design-time 01-Jan-2000 renders as "01-Jan-00" under an
        ' English UI culture. Because HasValue is checked first, the boxed Nullable passed to
        ' String.Format carries a real Date for the pattern to format.
        If Not UserGetFormattedValue("LeaveRequestDate", formatTxt) Then
            ' A date is formatted only when present; otherwise the result stays "". The
            ' pattern gives a two-digit day, the UI culture's abbreviated month name and a
            ' two-digit year, so the month text follows CurrentUICulture rather than
            ' CurrentCulture.
            If LeaveRequestDate.HasValue Then formatTxt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("LeaveRequestDate", labelTxt) Then
            ' The default caption for "LeaveRequestDate" becomes "Leave Request Date".
            labelTxt = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("LeaveRequestDate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Checked visibility and the built-in formatted text both depend on HasValue. So,
                ' unless a hook intervenes, the field is hidden under Checked exactly when its
                ' built-in formatted text would be "".
                If Not LeaveRequestDate.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo As String Implements ILKStudyMemberViewModel.LeaveRequestInfo
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(LeaveRequestInfo Value)"
        Else
            ' Free-text info is returned exactly as stored. Nothing is trimmed or shortened before
            ' it reaches the view.
            Return LKStudyMemberModel.LeaveRequestInfo
        End If
    End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("LeaveRequestInfo", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("LeaveRequestInfo")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' An info text of Nothing or "" hides the field under Checked. Whitespace-only
                ' text stays visible.
                If LeaveRequestInfo = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property LeaveReason As Guid? Implements ILKStudyMemberViewModel.LeaveReason
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' LeaveReason is an optional guid link, so a loaded record without a reason gives
            ' Nothing here, while design mode gives the parsed literal.
            If LKStudyMemberModel.LeaveReason.HasValue Then
                Return LKStudyMemberModel.LeaveReason
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property LeaveReason_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("LeaveReason", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property LeaveReason_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("LeaveReason")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' The field shows under Checked for any guid value, including the parsed literal
                ' returned in design mode.
                If Not LeaveReason.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo As String Implements ILKStudyMemberViewModel.LeaveReasonInfo
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(LeaveReasonInfo Value)"
        Else
            ' Returned as stored. LeaveReasonInfo and LeaveReason are read and tested
            ' independently, so either can show without the other.
            Return LKStudyMemberModel.LeaveReasonInfo
        End If
    End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("LeaveReasonInfo", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("LeaveReasonInfo")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Same string rule as the other info fields: Nothing and "" hide it under Checked.
                If LeaveReasonInfo = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property FinishDate As Date? Implements ILKStudyMemberViewModel.FinishDate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' All six Date? getters return the same fixed date when no model is present, so every
            ' date field formats alike in the designer.
            Return CDate("01-Jan-2000")
        Else
            If LKStudyMemberModel.FinishDate.HasValue Then
                Return LKStudyMemberModel.FinishDate
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property FinishDate_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("FinishDate", formatTxt) Then
            ' The same dd-MMM-yy pattern and CurrentUICulture are used as for the other dates. A
            ' day of 5 renders as "05", and the year keeps only its last two digits.
            If FinishDate.HasValue Then formatTxt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property FinishDate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("FinishDate", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property FinishDate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("FinishDate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' A FinishDate of Nothing hides the field under Checked, while the empty string
                ' from FinishDate_Formatted is what a shown field would display if a hook forced
                ' it visible.
                If Not FinishDate.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKStudyMemberViewModel.InvoiceTransID
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' InvoiceTransID follows the Nullable pattern: Nothing only when a loaded model has no
            ' value.
            If LKStudyMemberModel.InvoiceTransID.HasValue Then
                Return LKStudyMemberModel.InvoiceTransID
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("InvoiceTransID", labelTxt) Then
            ' The default caption splits "InvoiceTransID" into "Invoice Trans ID".
            labelTxt = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("InvoiceTransID")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Invoice and bursary links are optional, so under Checked each is hidden
                ' until the model holds a value for it.
                If Not InvoiceTransID.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Bursary1 As Guid? Implements ILKStudyMemberViewModel.Bursary1
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' Bursary1 and Bursary2 are read from separate model properties, so a record may hold
            ' either, both or neither.
            If LKStudyMemberModel.Bursary1.HasValue Then
                Return LKStudyMemberModel.Bursary1
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property Bursary1_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("Bursary1", labelTxt) Then
            ' The digit stays at the end of the caption: "Bursary1" becomes "Bursary 1".
            labelTxt = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("Bursary1")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                If Not Bursary1.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Bursary2 As Guid? Implements ILKStudyMemberViewModel.Bursary2
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If LKStudyMemberModel.Bursary2.HasValue Then
                ' Independent of Bursary1; nothing here requires the first slot to be filled
                ' before the second.
                Return LKStudyMemberModel.Bursary2
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property Bursary2_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("Bursary2", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("Bursary2")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                If Not Bursary2.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property VATCode As Guid Implements ILKStudyMemberViewModel.VATCode
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' VATCode is a non-nullable Guid, so a loaded model always supplies a value here.
            Return LKStudyMemberModel.VATCode
        End If
    End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("VATCode", labelTxt) Then
            ' Unlike most fields, the default caption is the key itself, with no space inserted:
            ' "VATCode".
            labelTxt = EnsembleViewModel.GetTextString("VATCode", "VATCode")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("VATCode")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Checked shows VATCode unconditionally, as with the other non-nullable Guid
                ' fields.
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property VATRate As Single Implements ILKStudyMemberViewModel.VATRate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' The design-time rate of 1 is non-zero, so Checked visibility shows the field in
            ' the designer.
            Return 1
        Else
            ' The model's Single is returned as stored, with no rounding. VATRate has no
            ' _Formatted getter, so the view shows the raw number.
            Return LKStudyMemberModel.VATRate
        End If
    End Get
    End Property

    Public ReadOnly Property VATRate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("VATRate", labelTxt) Then
            ' The default caption is again the unspaced key, "VATRate".
            labelTxt = EnsembleViewModel.GetTextString("VATRate", "VATRate")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("VATRate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' VATRate is a Single compared against exactly 0. Any non-zero rate, however
                ' small, keeps the field visible under Checked.
                If VATRate = 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property OfferDate As Date? Implements ILKStudyMemberViewModel.OfferDate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' The same fixed date is returned as for the other Date? fields, so
            ' OfferDate_Formatted gives "01-Jan-00" in the designer under an English UI culture.
            Return CDate("01-Jan-2000")
        Else
            If LKStudyMemberModel.OfferDate.HasValue Then
                Return LKStudyMemberModel.OfferDate
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property OfferDate_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("OfferDate", formatTxt) Then
            ' Formatted only when present. With no date, or when the hook declines and OfferDate
            ' is Nothing, the text stays "".
            If OfferDate.HasValue Then formatTxt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property OfferDate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("OfferDate", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("OfferDate", "Offer Date")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property OfferDate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("OfferDate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' A missing offer date hides the field under Checked. Any date, including the
                ' design-time one, shows it.
                If Not OfferDate.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property InviteDate As Date? Implements ILKStudyMemberViewModel.InviteDate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKStudyMemberModel.InviteDate.HasValue Then
                ' InviteDate passes the model's Nullable through on the same terms as the other
                ' dates.
                Return LKStudyMemberModel.InviteDate
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property InviteDate_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("InviteDate", formatTxt) Then
            ' Same formatting rule and culture as the other date fields, so changing the pattern
            ' here without changing the others would make the date fields disagree.
            If InviteDate.HasValue Then formatTxt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDate)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property InviteDate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("InviteDate", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("InviteDate", "Invite Date")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property InviteDate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("InviteDate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Under Checked, InviteDate shows only when a date is present.
                If Not InviteDate.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property AcceptDate As Date? Implements ILKStudyMemberViewModel.AcceptDate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKStudyMemberModel.AcceptDate.HasValue Then
                ' AcceptDate, like the other dates, is Nothing only for a loaded model that holds
                ' no value.
                Return LKStudyMemberModel.AcceptDate
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property AcceptDate_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("AcceptDate", formatTxt) Then
            ' Formats with CurrentUICulture. A thread whose UI culture differs from its
            ' CurrentCulture shows month names here in a different language from the currency text
            ' below.
            If AcceptDate.HasValue Then formatTxt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptDate)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property AcceptDate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("AcceptDate", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("AcceptDate", "Accept Date")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property AcceptDate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("AcceptDate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Hidden under Checked when AcceptDate has no value.
                If Not AcceptDate.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property OfferInfo As String Implements ILKStudyMemberViewModel.OfferInfo
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(OfferInfo Value)"
        Else
            ' OfferInfo is returned as stored. Its visibility is decided separately from
            ' OfferDate's.
            Return LKStudyMemberModel.OfferInfo
        End If
    End Get
    End Property

    Public ReadOnly Property OfferInfo_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("OfferInfo", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("OfferInfo", "Offer Info")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property OfferInfo_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("OfferInfo")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Nothing or "" hides OfferInfo under Checked, even when OfferDate is shown.
                If OfferInfo = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property ChangeRequestDate As Date? Implements ILKStudyMemberViewModel.ChangeRequestDate
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            ' ChangeRequestDate follows the same Nullable rule as the other dates.
            If LKStudyMemberModel.ChangeRequestDate.HasValue Then
                Return LKStudyMemberModel.ChangeRequestDate
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("ChangeRequestDate", formatTxt) Then
            ' The same dd-MMM-yy pattern and UI culture as the other five date fields.
            If ChangeRequestDate.HasValue Then formatTxt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("ChangeRequestDate", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("ChangeRequestDate")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Under Checked the field is shown only when a change request date exists.
                If Not ChangeRequestDate.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo As String Implements ILKStudyMemberViewModel.ChangeRequestInfo
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(ChangeRequestInfo Value)"
        Else
            ' Passed through unchanged, including Nothing.
            Return LKStudyMemberModel.ChangeRequestInfo
        End If
    End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("ChangeRequestInfo", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("ChangeRequestInfo")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' The string rule again: Nothing or "" hides the field under Checked.
                If ChangeRequestInfo = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property PreviousStudyMember As Guid? Implements ILKStudyMemberViewModel.PreviousStudyMember
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' PreviousStudyMember is an optional guid, so a loaded record with no earlier link
            ' yields Nothing.
            If LKStudyMemberModel.PreviousStudyMember.HasValue Then
                Return LKStudyMemberModel.PreviousStudyMember
            Else
                Return Nothing
            End If
        End If
    End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("PreviousStudyMember", labelTxt) Then
            ' The default caption becomes "Previous Study Member".
            labelTxt = EnsembleViewModel.GetTextString("PreviousStudyMember", "Previous Study Member")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("PreviousStudyMember")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' A missing previous enrolment link hides the field under Checked; any guid
                ' present shows it.
                If Not PreviousStudyMember.HasValue Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property StudyDsc As String Implements ILKStudyMemberViewModel.StudyDsc
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(StudyDsc Value)"
        Else
            ' StudyDsc is read from the model as stored text. Its emptiness, not Study's guid,
            ' decides its own visibility under Checked.
            Return LKStudyMemberModel.StudyDsc
        End If
    End Get
    End Property

    Public ReadOnly Property StudyDsc_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("StudyDsc", labelTxt) Then
            ' The default caption is the same as Study_Label's, so both fields read "Study"
            ' unless a user label or resource text tells them apart.
            labelTxt = EnsembleViewModel.GetTextString("StudyDsc", "Study")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property StudyDsc_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("StudyDsc")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' A StudyDsc of Nothing or "" hides the field under Checked, even while the
                ' Study guid itself is always shown.
                If StudyDsc = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property ServiceType As Guid Implements ILKStudyMemberViewModel.ServiceType
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' ServiceType is a non-nullable Guid, so a loaded model always supplies one.
            Return LKStudyMemberModel.ServiceType
        End If
    End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("ServiceType", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Checked shows ServiceType unconditionally, since the getter never returns an
                ' empty value.
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property FirstName As String Implements ILKStudyMemberViewModel.FirstName
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(FirstName Value)"
        Else
            ' Names are passed through as stored, with no trimming or case change.
            Return LKStudyMemberModel.FirstName
        End If
    End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("FirstName", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("FirstName", "First Name")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("FirstName")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Name fields follow the string rule: Nothing or "" hides them under Checked.
                If FirstName = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKStudyMemberViewModel.LastName
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            Return "(LastName Value)"
        Else
            ' LastName is read independently of FirstName, so either can be empty while the other
            ' shows.
            Return LKStudyMemberModel.LastName
        End If
    End Get
    End Property

    Public ReadOnly Property LastName_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("LastName", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("LastName", "Last Name")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("LastName")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Nothing or "" hides LastName under Checked. A name of only spaces stays visible.
                If LastName = "" Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKStudyMemberViewModel.BlockAllCommunication
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' Design mode and the no-model case show the flag as False.
            Return False
        Else
            ' The stored flag is returned directly. Under Checked the field stays visible whether
            ' it is True or False.
            Return LKStudyMemberModel.BlockAllCommunication
        End If
    End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("BlockAllCommunication", labelTxt) Then
            labelTxt = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("BlockAllCommunication")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            ' A Boolean has no empty state either, so Checked always shows this flag, whether
            ' it is True or False.
            Case CheckVisibilityEnum.Checked
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements ILKStudyMemberViewModel.TransValue
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' Design mode returns 1 rather than 0, so the amount stays visible under Checked
            ' in the designer and formats as a non-zero currency value.
            Return 1
        Else
            ' TransValue is a Decimal returned as stored. It is compared and formatted exactly,
            ' with no rounding.
            Return LKStudyMemberModel.TransValue
        End If
    End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("TransValue", formatTxt) Then
            ' No format provider is passed, so "{0:c}" uses the thread's CurrentCulture, while
            ' the date fields use CurrentUICulture, and the two can differ. Under en-GB the
            ' design-time value 1 renders as "£1.00". Zero is still formatted as "£0.00" here
            ' even though Checked visibility hides it.
            formatTxt = String.Format("{0:c}", TransValue)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("TransValue", labelTxt) Then
            ' The default caption for "TransValue" becomes "Trans Value".
            labelTxt = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("TransValue")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' Only an exact zero hides the amount under Checked. Negative amounts are
                ' non-zero and stay visible.
                If TransValue = 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property PaidValue As Decimal Implements ILKStudyMemberViewModel.PaidValue
    Get
        If Bootstrapper.isDesignMode OrElse LKStudyMemberModel Is Nothing Then
            ' PaidValue also returns 1 in design mode, so both amounts show and format as non-zero
            ' in the designer.
            Return 1
        Else
            Return LKStudyMemberModel.PaidValue
        End If
    End Get
    End Property

    Public ReadOnly Property PaidValue_Formatted As String
    Get
        Dim formatTxt As String = ""
        If Not UserGetFormattedValue("PaidValue", formatTxt) Then
            ' Same currency formatting as TransValue_Formatted: CurrentCulture, no explicit
            ' provider, and zero still produces text.
            formatTxt = String.Format("{0:c}", PaidValue)
        End If
        Return formatTxt
    End Get
    End Property

    Public ReadOnly Property PaidValue_Label As String
    Get
        Dim labelTxt As String = ""
        If Not UserGetLabelDsc("PaidValue", labelTxt) Then
            ' The default caption for "PaidValue" becomes "Paid Value".
            labelTxt = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
        End If
        Return labelTxt
    End Get
    End Property

    Public ReadOnly Property PaidValue_Visible As Boolean
    Get
        Dim visRes As CheckVisibilityEnum = UserCodeCheckVisibility("PaidValue")
        Select Case visRes
            Case CheckVisibilityEnum.False
                Return False
            Case CheckVisibilityEnum.True
                Return True
            Case CheckVisibilityEnum.Checked
                ' PaidValue and TransValue are tested separately. Under Checked, a record with a
                ' TransValue of 250 and a PaidValue of 0 shows only the first amount, even though
                ' PaidValue_Formatted would still give "£0.00" under en-GB.
                If PaidValue = 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The user abbreviation is used first. An empty or Nothing result (VB = treats
            ' both as "") falls back to an abbreviation built from DisplayName.
            Dim result As String = GetAbbrv()
            ' Only Nothing or "" triggers the fallback. A user abbreviation of a single space is
            ' kept as the result.
            If result = "" Then
                ' The fallback reads DisplayName, which calls GetDisplayName. So an abbreviation
                ' can only be built once a display name is available.
                result = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            ' No result is stored, so each read calls GetAbbrv again and, when needed,
            ' GetAbbreviation, picking up the latest values.
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Delegates entirely to GetDisplayName. AbbrvDsc depends on this value whenever no
            ' abbreviation is set.
            Dim result As String = GetDisplayName()
            ' Returned as given. An empty display name passes through, and AbbrvDsc then builds
            ' its fallback from that empty text.
            Return result
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    ' Proxy Methods
    '-----------------------------------------------------------------------------------------------------
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        'prepare the proxy
        Dim _proxy As New StudyMemberProxy

        'request the model item
        Dim modelItem As ServerLKModelReplyContext(Of LKStudyMemberModel)

        ' Loads one enrolment by identifier through a new proxy created on each call. The
        ' model is replaced only when the lookup reports success.
        modelItem = Await _proxy.StudyMemberLookupItemAsync(ID, False)
        ' On failure the proxy's reply is converted and returned before the assignment below.
        ' The current model is left untouched, so the view keeps showing the record it held
        ' before, or the placeholders if nothing was loaded yet.
        If Not modelItem.Success Then Return modelItem.ToServerReplyContext

        'hydrate the view
        LKStudyMemberModel = modelItem.Model

        ' Reached only after a successful lookup and assignment. Callers get a fresh reply
        ' context here, not the proxy's own reply.
        Return New ServerReplyContext()

    End Function

#End Region

End Class
