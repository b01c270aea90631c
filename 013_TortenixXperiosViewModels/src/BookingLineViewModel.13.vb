' Supplies a booking line's lookup lists and a set of read-only display fields taken from the
' line's linked academic year and activity rate records. Each lookup list comes from the parent
' collection when one is attached. Each Available list narrows its lookup for the current line,
' first through GetAvailableLK and then through FilterLookup. Each displayed field has a value
' property plus a label, a visibility flag and sometimes a formatted text, and these companions
' re-read the value property on every access. User hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) are consulted first, and the built-in defaults apply only when a hook
' declines.
Imports Tortenix.Xperios.Client
Imports System.Boolean
Imports System.ComponentModel
Imports System.Math
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' A line inside a collection reads the collection's shared list, and a standalone line reads
    ''' its own m_ExamBoardGradeLK field.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim result As List(Of LKExamBoardGradeViewModel)
            ' When a parent collection is attached, its list is returned even if that list is
            ' Nothing; the local field is not tried as a second source.
            If ParentCollection IsNot Nothing Then
                result = ParentCollection.ExamBoardGradeLK
            Else
                result = m_ExamBoardGradeLK
            End If
            Return result
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            ' The setter always writes the local field, so while ParentCollection is set, the
            ' value stored here is not what the getter hands back. Notification depends on the
            ' Boolean that ChangePropertyValue returns.
            If Me.ChangePropertyValue(Of List(Of LKExamBoardGradeViewModel))(m_ExamBoardGradeLK, value, "") Then
                ' The raised name drops the LK suffix, so listeners of ExamBoardGrade are told
                ' when its list of choices is replaced.
                RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the exam board grade choices offered for this line. Nothing is cached, so each read
    ''' recomputes the list from the current sources.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim result As List(Of LKExamBoardGradeViewModel)
            ' GetAvailableLK takes precedence: any non-Nothing result is used, even an empty
            ' sequence, and the full lookup list is then ignored.
            Dim available As IEnumerable(Of LKExamBoardGradeViewModel) = Me.GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If available IsNot Nothing Then
                ' ToList copies the sequence into a new List on every read, so changing the
                ' returned list does not change what GetAvailableLK produced.
                result = available.ToList()
            ElseIf ExamBoardGradeLK IsNot Nothing Then
                ' The list is read through the ExamBoardGradeLK property, so an attached
                ' collection's list is the one filtered. The key "ExamBoardGrade" tells
                ' FilterLookup which field it is filtering for.
                result = Me.FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
            Else
                ' With neither source available, the result is Nothing rather than an empty list,
                ' so bindings must cope with Nothing.
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same source rule as ExamBoardGradeLK: the parent collection's list whenever one is
    ''' attached, otherwise m_TortenixFormLK.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim result As List(Of LKTortenixFormViewModel)
            ' An attached collection with a Nothing list still yields Nothing here, even if
            ' m_TortenixFormLK holds a list.
            If ParentCollection IsNot Nothing Then
                result = ParentCollection.TortenixFormLK
            Else
                result = m_TortenixFormLK
            End If
            Return result
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            ' The notification name is "TortenixForm", without the LK suffix.
            If Me.ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(m_TortenixFormLK, value, "") Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK wins when non-Nothing, even if empty. Otherwise FilterLookup is keyed by
    ''' "TortenixForm", and the result is Nothing when no list exists.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim result As List(Of LKTortenixFormViewModel)
            Dim available As IEnumerable(Of LKTortenixFormViewModel) = Me.GetAvailableLK(Of LKTortenixFormViewModel)()
            If available IsNot Nothing Then
                result = available.ToList()
            ElseIf TortenixFormLK IsNot Nothing Then
                ' Reading through TortenixFormLK means the collection's list is filtered while one
                ' is attached, not the local field.
                result = Me.FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            Else
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads follow ParentCollection when it is set. Writes go only to m_ResourceGroupLK and
    ''' announce ResourceGroup when ChangePropertyValue returns True.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Dim result As List(Of LKResourceGroupViewModel)
            If ParentCollection IsNot Nothing Then
                result = ParentCollection.ResourceGroupLK
            Else
                result = m_ResourceGroupLK
            End If
            Return result
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If Me.ChangePropertyValue(Of List(Of LKResourceGroupViewModel))(m_ResourceGroupLK, value, "") Then
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sources are tried in order: the GetAvailableLK result, then ResourceGroupLK filtered under
    ''' the key "ResourceGroup", then Nothing. For example, an empty sequence from GetAvailableLK
    ''' gives an empty list even when ResourceGroupLK holds entries.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Dim result As List(Of LKResourceGroupViewModel)
            Dim available As IEnumerable(Of LKResourceGroupViewModel) = Me.GetAvailableLK(Of LKResourceGroupViewModel)()
            If available IsNot Nothing Then
                result = available.ToList()
            ElseIf ResourceGroupLK IsNot Nothing Then
                result = Me.FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            Else
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The service type list is shared through ParentCollection in the same way as the other lookup
    ''' lists. A standalone line keeps its own copy in m_ServiceTypeLK.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim result As List(Of LKServiceTypeViewModel)
            If ParentCollection IsNot Nothing Then
                result = ParentCollection.ServiceTypeLK
            Else
                result = m_ServiceTypeLK
            End If
            Return result
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            If Me.ChangePropertyValue(Of List(Of LKServiceTypeViewModel))(m_ServiceTypeLK, value, "") Then
                ' Listeners of ServiceType, not ServiceTypeLK, are notified when the list is
                ' replaced.
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the same three-step choice as the other Available lists, keyed "ServiceType" for
    ''' FilterLookup.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim result As List(Of LKServiceTypeViewModel)
            Dim available As IEnumerable(Of LKServiceTypeViewModel) = Me.GetAvailableLK(Of LKServiceTypeViewModel)()
            If available IsNot Nothing Then
                result = available.ToList()
            ElseIf ServiceTypeLK IsNot Nothing Then
                result = Me.FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            Else
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' While ParentCollection is set, the subject list comes from the collection; otherwise it
    ''' comes from m_SubjectLK.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim result As List(Of LKSubjectViewModel)
            If ParentCollection IsNot Nothing Then
                result = ParentCollection.SubjectLK
            Else
                result = m_SubjectLK
            End If
            Return result
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If Me.ChangePropertyValue(Of List(Of LKSubjectViewModel))(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The key "Subject" is passed to FilterLookup only when GetAvailableLK returns Nothing and
    ''' SubjectLK exists.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim result As List(Of LKSubjectViewModel)
            Dim available As IEnumerable(Of LKSubjectViewModel) = Me.GetAvailableLK(Of LKSubjectViewModel)()
            If available IsNot Nothing Then
                result = available.ToList()
            ElseIf SubjectLK IsNot Nothing Then
                result = Me.FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Else
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' VAT code choices are held like the other lookup lists. A set stores into m_VATCodeLK and
    ''' raises VATCode when ChangePropertyValue reports True.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim result As List(Of LKVATCodeViewModel)
            If ParentCollection IsNot Nothing Then
                result = ParentCollection.VATCodeLK
            Else
                result = m_VATCodeLK
            End If
            Return result
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If Me.ChangePropertyValue(Of List(Of LKVATCodeViewModel))(m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when GetAvailableLK gives Nothing and VATCodeLK is also Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim result As List(Of LKVATCodeViewModel)
            Dim available As IEnumerable(Of LKVATCodeViewModel) = Me.GetAvailableLK(Of LKVATCodeViewModel)()
            If available IsNot Nothing Then
                result = available.ToList()
            ElseIf VATCodeLK IsNot Nothing Then
                result = Me.FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            Else
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a fixed placeholder text and never touches AcademicYear_AcademicYearLK.
    ''' At run time the description comes from the linked academic year record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AcademicYearDsc Value)"
            Else
                ' The linked record is read once into a local, so the Nothing test and the field
                ' read see the same record.
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    ' No linked academic year gives Nothing, which the visibility rule below
                    ' treats as empty.
                    result = Nothing
                Else
                    result = academicYear.AcademicYearDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' result starts as an empty string and is passed to UserGetLabelDsc. A True return keeps
    ''' whatever result then holds; a False return replaces it with the language string for key
    ''' AcademicYearDsc, which defaults to "Academic Year".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user hook decides first. Hide and Show are final, and only Notspecified falls
            ' through to the built-in rule, which hides empty values in View mode and shows the
            ' field in every other mode.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a line with no
                        ' academic year is hidden in View mode, just like one whose description is
                        ' blank.
                        If AcademicYear_AcademicYearDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value besides the three named ones hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows 1. A line without a linked academic year gives 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = 0
                Else
                    result = academicYear.AcademicYearNo
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Here 0 stands for no value. A missing record hides the number in View
                        ' mode, and so does a record whose number is actually 0.
                        If AcademicYear_AcademicYearNo = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When no academic year is linked, Date.MinValue stands in for no date, because this property
    ''' is not nullable.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            Dim result As Date
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = Date.MinValue
                Else
                    result = academicYear.DefaultFirstSession
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", result) Then
                ' Formats with CurrentUICulture, not CurrentCulture, so the month abbreviation
                ' follows the UI language. The pattern gives a two-digit day, the abbreviated
                ' month and a two-digit year. Date.MinValue is not special-cased here, so a line
                ' with no academic year still gets a formatted date.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim result As String = ""
            ' If the hook declines, the label falls back to the language key DefaultFirstSession
            ' with the default "Default First Session".
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", result) Then
                result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYear_DefaultFirstSession = Date.MinValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The value is a Byte. Design mode shows 1 and a line without an academic year gives 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = 0
                Else
                    result = academicYear.DefaultSessions
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", result) Then
                result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the academic year number, Notspecified shows this field in every
                    ' mode, so 0 sessions is still displayed in View mode.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both a missing academic year and a record whose flag is off give False, so the two cases
    ''' look the same to callers.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = False
                Else
                    result = academicYear.OpenSchedule
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean fields get no emptiness test, so Notspecified shows the flag in
                    ' every view mode.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as OpenSchedule: design mode and a missing record both give False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = False
                Else
                    result = academicYear.OpenProgression
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", result) Then
                result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only an explicit Hide or an unrecognised enum value hides this flag.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This date is nullable, so a missing record gives Nothing and HasValue separates "no date"
    ''' from a real one, unlike DefaultFirstSession, which uses Date.MinValue.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = Nothing
                Else
                    ' The record's nullable value is passed through unchanged, so a linked year
                    ' without a date also gives Nothing.
                    result = academicYear.OpenOrganisationInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", result) Then
                ' A date is formatted only when one is present; otherwise no text is built here
                ' and the result stays as it was after the hook call.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    ' Format receives the nullable date itself, and the dd-MMM-yy pattern is
                    ' applied to the value it holds.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden whenever there is no date, whether no
                        ' record is linked or the linked record holds none.
                        If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable date read from the linked academic year. Nothing means either no record
    ''' or no date on the record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = Nothing
                Else
                    result = academicYear.OpenIndividualInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", result) Then
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    ' Uses CurrentUICulture with the same dd-MMM-yy pattern as the other academic
                    ' year dates, so all of them render alike.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", result) Then
                ' The language key matches the column name, and the English fallback is that name
                ' split into words.
                result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is the emptiness test here, so a present date is shown in View
                        ' mode whatever its value.
                        If Not AcademicYear_OpenIndividualInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable pattern of OpenOrganisationInvoicing for the organisation application
    ''' invoicing date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = Nothing
                Else
                    result = academicYear.OpenOrganisationApplicationInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", result) Then
                ' Without a date, the formatted text stays empty and no placeholder is produced.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden only when no date is present. Edit and
                        ' other modes always show it under Notspecified.
                        If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This nullable date follows the same design-mode, missing-record and pass-through rules as
    ''' the other invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim academicYear As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If academicYear Is Nothing Then
                    result = Nothing
                Else
                    result = academicYear.OpenIndividualApplicationInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", result) Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    ' A present date is rendered as day, abbreviated UI-culture month and
                    ' two-digit year.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' No date hides the field in View mode. In any other mode it is shown so
                        ' that a value can still be seen or entered.
                        If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Archive has a label and a visibility flag in this class but no value property. Its label key
    ''' is "Archive", with the default text "Archive".
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows Archive in every mode, since no value is tested.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The description comes from the record in ActivityRate_ActivityRateLK, and is Nothing when no
    ''' activity rate is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ActivityRateDsc Value)"
            Else
                Dim activityRate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If activityRate Is Nothing Then
                    result = Nothing
                Else
                    result = activityRate.ActivityRateDsc
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing compares equal to "" here as well, so in View mode a line with
                        ' no linked activity rate hides the description.
                        If ActivityRate_ActivityRateDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This single-character code is stored raw. ActivityRate_ActivityRateType_Formatted turns it
    ''' into readable text, for example the design-mode "D" becomes "Pupil Billed Tuition Charge".
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "D"
            Else
                Dim activityRate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If activityRate Is Nothing Then
                    result = Nothing
                Else
                    result = activityRate.ActivityRateType
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim result As String = ""
            ' A hook-supplied text takes precedence. Otherwise the built-in mapping below applies.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateType", result) Then
                ' A missing code gives an empty text before the mapping is reached.
                If ActivityRate_ActivityRateType Is Nothing Then
                    result = ""
                Else
                    ' Each known code maps to a fixed English description, for example "S" to
                    ' "School Billed Tuition Charge". Any other code, such as an unlisted letter,
                    ' falls through to "".
                    Select Case ActivityRate_ActivityRateType
                        Case "D"
                            result = "Pupil Billed Tuition Charge"
                        Case "G"
                            result = "Group Membership Charge"
                        Case "H"
                            result = "Hire Charge"
                        Case "S"
                            result = "School Billed Tuition Charge"
                        Case "W"
                            result = "School Billed Workshop Charge"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", result) Then
                ' The label uses the language key ActivityRateType, with "Activity Rate Type" as
                ' the default.
                result = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing equals "" in this comparison, so a missing rate hides the type
                        ' in View mode. An unlisted code is not empty, so it stays visible even
                        ' though its formatted text is "".
                        If ActivityRate_ActivityRateType = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

End Class
