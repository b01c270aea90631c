' Exposes the audition-applicant record linked to this study member. The AuditionApplicant key
' picks the record, and the LK property loads it through AuditionApplicantProxy in a background
' task and caches it. Every other property here reads one field through that cached link, so
' reading any of them can start the load. Until the load finishes, they see the previous link or
' none. When a record arrives, PropertyChanged is raised for every property whose name starts with
' AuditionApplicant_, so bound views read them again. Assigning the link directly writes its ID
' back into AuditionApplicant and marks the data modified.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region " LK tblAuditionApplicant "
    ''' <summary>
    ''' Provides access to the LK ViewModel for the Audition Applicant "LK" link
    ''' </summary>
    Public Property AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            ' A load starts only when a key is set and the cache is empty or holds a different
            ' record. For example, if AuditionApplicant moved from record X to Y while the cache
            ' still holds X, the IDs differ and a load for Y begins. With no key, nothing is
            ' loaded and whatever is cached is returned.
            If Me.AuditionApplicant IsNot Nothing AndAlso (
                        Me.m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse Me.m_AuditionApplicant_AuditionApplicantLK.ID <> Me.AuditionApplicant) Then
                ' The task is started but not awaited, so the getter never waits on the proxy. A
                ' read made while a load is still pending finds the cache unchanged and starts
                ' another load for the same key.
                Threading.Tasks.Task.Run(
                            Async Function() As Task
                                ' This assignment and the events below run on the task's
                                ' thread, not on the thread that read the property.
                                Dim Reply = Await New AuditionApplicantProxy().AuditionApplicantLookupItemAsync(Me.AuditionApplicant.Value)
                                ' Both conditions must hold. A failed call, or a successful call
                                ' with no model, leaves the cache as it was, and that can be a
                                ' record loaded for an earlier key.
                                If Reply.Success AndAlso Reply.Model IsNot Nothing Then
                                    ' The reply model is wrapped in a new LK view model, and every
                                    ' AuditionApplicant_ field property below reads from this
                                    ' instance.
                                    Me.m_AuditionApplicant_AuditionApplicantLK = New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Reply.Model}
                                End If
                                ' When the lookup finds nothing, the cache stays empty, so
                                ' the next read of the property tries the load again.
                                If Not Me.m_AuditionApplicant_AuditionApplicantLK Is Nothing Then
                                    ' Fire PropertyChanged for the fields read through the link
                                    For Each field In Me.GetType.GetProperties().Where(Function(p) p.Name.StartsWith("AuditionApplicant_"))
                                        ' The name filter also matches the LK property itself and
                                        ' every _Label, _Visible and _Formatted companion, so all
                                        ' of them are refreshed. On their next read, the cached ID
                                        ' equals the key, so no further load starts.
                                        RaisePropertyChanged(field.Name)
                                    Next
                                End If
                            End Function
                    )
            End If
            ' Returns immediately with whatever is cached. While a load runs, that may be Nothing
            ' or the record for a previous key.
            Return Me.m_AuditionApplicant_AuditionApplicantLK

        End Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        Set(value As LKAuditionApplicantViewModel)
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' The new link is stored first so the comparison below tests the value just assigned.
            Me.m_AuditionApplicant_AuditionApplicantLK = value
            ' The key is written back only for a non-empty link whose ID differs from the key, or
            ' when there is no key. Assigning Nothing empties the cache but leaves
            ' AuditionApplicant untouched. Assigning a link that already matches changes nothing
            ' else.
            If Not Me.m_AuditionApplicant_AuditionApplicantLK Is Nothing AndAlso (Me.AuditionApplicant Is Nothing OrElse Me.AuditionApplicant <> Me.m_AuditionApplicant_AuditionApplicantLK.ID) Then
                ' Copying the ID into the key keeps the getter's ID test satisfied, so the next
                ' read returns this link instead of loading again.
                Me.AuditionApplicant = Me.m_AuditionApplicant_AuditionApplicantLK.ID
                ' An attached item marks its parent collection as modified; a detached item marks
                ' only itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text for the linked record. It reads through the LK property, so reading it can
    ''' start the load, and it is Nothing while no link is cached.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_DisplayName As String
        Get
            ' In design mode a fixed caption is returned and the LK property, with its proxy call,
            ' is never touched.
            If Bootstrapper.isDesignMode Then Return ("(DisplayName)")
            Return (Me.AuditionApplicant_AuditionApplicantLK?.DisplayName)
        End Get
    End Property


    ''' <summary>Audition from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            ' Design mode returns a fixed GUID without reading the link.
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Reads Audition from the cached link; going through the LK property here can start
            ' the background load.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Audition)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim str As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption. Only when it returns
            ' False does the text come from EnsembleViewModel.GetTextString, called with the key
            ' Audition and the default Audition.
            If Not Me.UserGetLabelDsc("AuditionApplicant_Audition", str) Then
                str = EnsembleViewModel.GetTextString("Audition", "Audition")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            ' Maps the rule returned by UserCodeCheckVisibility for this field: AlwaysHidden gives
            ' False, AlwaysVisible gives True, VisibleIfData is handled below, and any other value
            ' gives False.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Audition")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' This field has no data test, so VisibleIfData yields True in View mode and
                    ' in every other mode.
                    If Me.ViewMode = ViewModeEnum.View Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>Pupil from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Reads PupilID from the cached link, with the same lazy-load side effect as the other
            ' field getters.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.PupilID)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim str As String = ""
            ' The label hook is tried first; otherwise the caption falls back to the PupilID key
            ' with Pupil ID as its default text.
            If Not Me.UserGetLabelDsc("AuditionApplicant_PupilID", str) Then
                str = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_PupilID")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' As with Audition, VisibleIfData gives True in both branches, so only
                    ' AlwaysHidden or an unlisted rule hides PupilID.
                    If Me.ViewMode = ViewModeEnum.View Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>Debtor from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Reads Debtor from the cached link through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Debtor)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim str As String = ""
            ' The hook can override the caption; otherwise the Debtor key is used with Debtor as
            ' its default text.
            If Not Me.UserGetLabelDsc("AuditionApplicant_Debtor", str) Then
                str = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Debtor")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' VisibleIfData again shows the field in every mode, whatever the Debtor
                    ' value.
                    If Me.ViewMode = ViewModeEnum.View Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>Booker from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker As Guid
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Reads Booker from the cached link through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Booker)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Booker", str) Then
                str = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Booker")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' Booker also has no data test, so VisibleIfData yields True in both branches.
                    If Me.ViewMode = ViewModeEnum.View Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>InvoiceTransID from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' The return type is nullable, so a record with no invoice transaction passes its
            ' missing value straight through.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.InvoiceTransID)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_InvoiceTransID", str) Then
                str = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_InvoiceTransID")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' In View mode the field shows only when the linked InvoiceTransID has a
                    ' value; in any other mode it shows regardless.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_InvoiceTransID IsNot Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>Status from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property AuditionApplicant_Status As String
        Get
            ' Design mode returns the code A, which the formatter below turns into Active.
            If Bootstrapper.isDesignMode Then Return ("A")
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Status)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Formatted As String
        Get
            Dim str As String = ""
            ' UserGetFormattedValue can supply the display text. Only when it returns False is the
            ' single-letter code translated here.
            If Not Me.UserGetFormattedValue("AuditionApplicant_Status", str) Then
                ' Lookup Code in LKType
                If Me.AuditionApplicant_Status Is Nothing Then
                    str = ""
                Else
                    ' Each one-letter code maps to fixed English text; for example, S becomes
                    ' Transferred to Study. Any code not listed gives an empty string.
                    Select Case Me.AuditionApplicant_Status
                        Case "A" : str = "Active"
                        Case "C" : str = "Cancelled"
                        Case "G" : str = "Transferred to Group"
                        Case "M" : str = "Modification Requested"
                        Case "R" : str = "RequestedCancellation"
                        Case "S" : str = "Transferred to Study"
                        Case Else : str = ""
                    End Select
                End If
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Status", str) Then
                ' When the hook has no caption, the Status key is used with Status as its default
                ' text.
                str = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' Under VB string comparison, Nothing equals "", so in View mode a missing or
                    ' empty status hides the field.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_Status <> "" Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>AuditionApplicant_ApplicationDateTime from AuditionApplicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime As Date
        Get
            ' Design mode returns a fixed literal that is converted to the Date return type.
            If Bootstrapper.isDesignMode Then Return ("01-Jan-2000")
            ' Reads ApplicationDateTime from the cached link through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.ApplicationDateTime)
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim str As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", str) Then
                ' Formats with the current UI culture as a two-digit day, an abbreviated month
                ' name and a two-digit year, so the month name follows the UI language. The time
                ' of day is dropped.
                str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionApplicant_ApplicationDateTime)
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", str) Then
                ' Falls back to the ApplicationDateTime key with Application Date Time as its
                ' default text.
                str = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' Comparing a Date with Nothing tests it against the default Date value, so in
                    ' View mode only a date that has been set shows the field.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_ApplicationDateTime <> Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>ApplicationRef from AuditionApplicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.isDesignMode Then Return ("(ApplicationRef Value)")
            ' Reads ApplicationRef from the cached link. The attribute declares a maximum length
            ' of 20 for this column.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.ApplicationRef)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ApplicationRef", str) Then
                str = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' In View mode an empty or missing reference hides the field, because Nothing
                    ' compares equal to "".
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_ApplicationRef <> "" Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>Fee from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Fee")>
    Public ReadOnly Property AuditionApplicant_Fee As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return (1)
            ' Reads Fee from the cached link through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Fee)
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Fee_Formatted As String
        Get
            Dim str As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_Fee", str) Then
                ' The c format with no provider formats as currency in the current culture. For
                ' example, 12.5 in a culture with two currency decimals shows as 12.50 with that
                ' culture's symbol.
                str = String.Format("{0:c}", Me.AuditionApplicant_Fee)
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Fee_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Fee", str) Then
                ' When the hook has no caption, the Fee key is used with Fee as its default text.
                str = EnsembleViewModel.GetTextString("Fee", "Fee")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Fee_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Fee")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' Comparing a Decimal with Nothing is a test against zero: a fee of 0 hides
                    ' the field in View mode, and 12.50 shows it.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_Fee <> Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>DiscountCodeID from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Nullable like InvoiceTransID, so an applicant with no discount code returns no
            ' value.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.DiscountCodeID)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_DiscountCodeID", str) Then
                str = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' In View mode the field shows only when a discount code is present; other
                    ' modes always show it.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_DiscountCodeID IsNot Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>DiscountCodeAmt from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return (1)
            ' Reads DiscountCodeAmt from the cached link through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.DiscountCodeAmt)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Formatted As String
        Get
            Dim str As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_DiscountCodeAmt", str) Then
                ' Uses the same current-culture currency format as Fee, unless
                ' UserGetFormattedValue supplies the text.
                str = String.Format("{0:c}", Me.AuditionApplicant_DiscountCodeAmt)
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_DiscountCodeAmt", str) Then
                str = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeAmt")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' A zero discount amount hides the field in View mode, because Decimal Nothing
                    ' means 0.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_DiscountCodeAmt <> Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>Bursary1 from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Nullable reference to the first bursary, read through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Bursary1)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary1", str) Then
                str = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' In View mode the field appears only when a first bursary is linked.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_Bursary1 IsNot Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>Bursary2 from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Nullable reference to the second bursary, read through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Bursary2)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary2", str) Then
                str = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' In View mode the field appears only when a second bursary is linked; other
                    ' modes show it unconditionally.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_Bursary2 IsNot Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>Bursary1Amt from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return (1)
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Bursary1Amt)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim str As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_Bursary1Amt", str) Then
                ' Formatted as culture currency unless the formatting hook overrides it.
                str = String.Format("{0:c}", Me.AuditionApplicant_Bursary1Amt)
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary1Amt", str) Then
                ' The label hook wins; otherwise the Bursary1Amt key is used with its default
                ' text.
                str = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' A first-bursary amount of zero hides the field in View mode.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_Bursary1Amt <> Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>Bursary2Amt from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return (1)
            Return (Me.AuditionApplicant_AuditionApplicantLK?.Bursary2Amt)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim str As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_Bursary2Amt", str) Then
                ' Formatted the same way as the other amounts: the hook first, then culture
                ' currency.
                str = String.Format("{0:c}", Me.AuditionApplicant_Bursary2Amt)
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary2Amt", str) Then
                str = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' A second-bursary amount of zero hides the field in View mode; any nonzero
                    ' amount, positive or negative, shows it.
                    If Me.ViewMode = ViewModeEnum.View Then Return Me.AuditionApplicant_Bursary2Amt <> Nothing Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>VATCode from Audition Applicant, linked here via Audition Applicant. </summary>
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode As Guid
        Get
            If Bootstrapper.isDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Reads VATCode from the cached link through the LK property.
            Return (Me.AuditionApplicant_AuditionApplicantLK?.VATCode)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Label As String
        Get
            Dim str As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_VATCode", str) Then
                ' When the hook returns False, the caption comes from the VATCode key, whose
                ' default text is VATCode.
                str = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If

            Return str
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.VisibleIfData
                    ' VATCode has no data test, so VisibleIfData shows it in View mode and in
                    ' every other mode.
                    If Me.ViewMode = ViewModeEnum.View Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


End Class
