' Supplies the invoice screen's add-line and lookup setup, and a set of read-only, display-only
' fields drawn from the linked academic year and academic year term records. The async load, save
' and lookup-update methods hand their work to the ContactLedgerViewModel base, which owns the
' shared state. Each linked column comes as a group of properties: the value, read through
' AcademicYear_AcademicYearLK or AcademicYearTerm_AcademicYearTermLK, plus its label, its
' visibility and, for dates, a formatted string. The label, visibility and format properties first
' ask user-code hooks, and only use the built-in defaults when no hook answers.
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientWebService
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading

Public Partial Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "New Partial Methods for Generated Code"


    ''' <summary>
    ''' Adds no work of its own: it awaits the base load of linked tables and passes its reply back
    ''' unchanged, so any extra linked-table loading for invoices would go after the await.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim response As ServerReplyContext

        ' The base call must finish before the reply is returned, so callers see the base's
        ' success or failure exactly as it reported it.
        response = Await MyBase.LoadLinkedTablesAsync()
        Return response
    End Function

#End Region

#Region "Functions"      
    ''' <summary>
    ''' Creates a new invoice line, wraps it for the screen and marks this invoice as changed.
    ''' Returns the new line view model so the caller can fill in its fields straight away.
    ''' </summary>
    Public Function AddDLInvoiceLine() As DLInvoiceLineViewModel

        ' The data model creates the line record, so it belongs to this invoice's item model
        ' before any view model wraps it.
        Dim NewDataModel As DLInvoiceLineModel = Me.ItemModel.AddDLInvoiceLine()
        ' The view model is built over the shared line collection with True and no further
        ' argument. It is not added to a list here, so it reaches the screen only through the
        ' collection refresh below.
        Dim ViewModel As New DLInvoiceLineViewModel(Me.DLInvoiceLineViewModelCollection, True, NewDataModel, Nothing)

        'flag record as new and modified
        Me.Modified = True

        ' Refreshes the line list and moves the current record to the last row, which is where the
        ' new line shows up, so the user lands on the line they just added.
        Me.DLInvoiceLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.MovetoLastRec)

        Return ViewModel
    End Function


    ''' <summary>
    ''' Adds no invoice-specific steps: the base save does the whole save and its reply is returned
    ''' as is.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim _reply As ServerReplyContext


        _reply = Await MyBase.SaveDataAsync()
        Return _reply
    End Function

    ''' <summary>
    ''' Updates the FK Data through direct access to child fields
    ''' </summary>        
    Public Async Function UpdateLKDataAsync(ByVal DLInvoiceProxy As DLInvoiceProxy) As Task


        ' Only the CLGIPLink member of the proxy is passed on, so the base updates the lookup data
        ' from that link and nothing else on the proxy is read. A proxy of Nothing throws here,
        ' before the base is called.
        Await MyBase.UpdateLKDataAsync(DLInvoiceProxy.CLGIPLink)

    End Function

    ''' <summary>
    ''' Sets the lookup view model to the invoice-specific type, with an empty LKDLInvoiceModel
    ''' attached, so later lookup work in the base has a model to fill.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lookupViewModel As LKDLInvoiceViewModel

        lookupViewModel = New LKDLInvoiceViewModel
        lookupViewModel.LKDLInvoiceModel = New LKDLInvoiceModel

        ' Stored in the base's LKViewModel, which is where the base reads it back; if this
        ' assignment is skipped, the base keeps whatever lookup view model it had before.
        LKViewModel = lookupViewModel
    End Sub

    ''' <summary>
    ''' Runs the base lookup load but always reports success, even when the base returns False.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim reply As Boolean

        reply = Await MyBase.LoadLookupsAsync()
        ' The base result kept in reply is ignored. A failed lookup load therefore still reports
        ' True to the caller.
        Return True


    End Function

#End Region

#Region "VSFields"
    ''' <summary>
    ''' The description of the linked academic year. The VSEditor attribute ties it to its table and
    ''' column, with a 50-character limit. In design mode a fixed placeholder text is shown so a
    ''' layout can be previewed without data.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            Dim fieldvalue As String

            If IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' The null-conditional read gives Nothing when no academic year is linked, and the
            ' visibility check below treats that the same as an empty string.
            fieldvalue = AcademicYear_AcademicYearLK?.AcademicYearDsc
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' Works out the caption for the academic year description.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim fieldLabel As String = ""

            ' A caption from the user hook wins. Otherwise the language string for the key is
            ' used, with the English text as the fallback when no translation exists.
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the academic year description is shown. A user-code answer of Hide or Show
    ''' is final. With no answer, the field is hidden only in Show view mode when it has no text,
    ''' and any other answer hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            ' The key passed to the hook is the property's own name, so a hook that overrides this
            ' field must use exactly this string.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        ' VB string equality treats Nothing as equal to "", so a missing academic
                        ' year link hides the field just as an empty description does.
                        If AcademicYear_AcademicYearDsc = "" Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                ' Unknown visibility values fall back to hidden rather than shown.
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The number of the linked academic year, shown read-only. Design mode shows 1 as a sample
    ''' value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            Dim fieldvalue As Integer

            If IsDesignMode Then Return 1
            ' With no linked record the nullable result turns into 0 when it is stored in the
            ' Integer, so "no link" and a real 0 cannot be told apart.
            fieldvalue = AcademicYear_AcademicYearLK?.AcademicYearNo
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' Label for the academic year number, using the same order as the other labels: user hook
    ''' first, then the translated default text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' In Show view mode the number is hidden when it is 0, which also covers the case where no
    ''' academic year is linked. Other view modes always show it unless a hook says otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        ' The emptiness test for numbers is zero, because the value has no null
                        ' state here.
                        If AcademicYear_AcademicYearNo = 0 Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The default first session date of the linked academic year. With no link, the nullable read
    ''' turns into the default DateTime value, not an error.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            Dim fieldvalue As DateTime

            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' The default DateTime stored here is what the visibility check compares with Nothing
            ' to detect "no value".
            fieldvalue = AcademicYear_AcademicYearLK?.DefaultFirstSession
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' The date is formatted with the current UI culture as a two-digit day, an abbreviated month
    ''' name and a two-digit year, unless the user hook returns its own text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", fieldLabel) Then
                ' The type cannot be null, so with no linked record the default DateTime is
                ' formatted and shown as a date, not as blank text.
                fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Show view mode when the date equals the default DateTime, which is what an
    ''' unlinked record gives.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        ' In VB, comparing a DateTime with Nothing compares it with the default
                        ' date value. Because of this, the test is true for a missing link as well
                        ' as for a stored default date.
                        If AcademicYear_DefaultFirstSession = Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' Default number of sessions of the linked academic year, held as a Byte. With no linked
    ''' record it reads as 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            Dim fieldvalue As Byte

            If IsDesignMode Then Return 1
            ' The nullable result is narrowed into a Byte. A missing link gives 0.
            fieldvalue = AcademicYear_AcademicYearLK?.DefaultSessions
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' Caption for default sessions: a user hook's text, or else the translated default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description and date fields, this field has no emptiness check. When no hook
    ''' answers it is visible in every view mode, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    ' This Select Case has only a Case Else branch, so the view mode makes no
                    ' difference to the result.
                    Select Case ViewMode
                        Case Else : hasvalue = True

                    End Select

                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The open-schedule flag of the linked academic year. A missing link reads as False, and
    ''' design mode also shows False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            Dim fieldvalue As Boolean

            If IsDesignMode Then Return False
            ' The nullable Boolean becomes False when no academic year is linked.
            fieldvalue = AcademicYear_AcademicYearLK?.OpenSchedule
            Return fieldvalue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible unless a hook hides it, because False is a real flag value and is not treated as
    ''' empty.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : hasvalue = True

                    End Select

                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The open-progression flag of the linked academic year. It works like the open-schedule flag,
    ''' with False for a missing link.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            Dim fieldvalue As Boolean

            If IsDesignMode Then Return False
            fieldvalue = AcademicYear_AcademicYearLK?.OpenProgression
            Return fieldvalue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenProgression", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the same rule as the other flags: hook first, otherwise shown in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : hasvalue = True

                    End Select

                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' A nullable date for the organisation invoicing field of the linked academic year. Unlike the
    ''' fixed dates, it keeps Nothing when there is no link or no stored value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            Dim fieldvalue As Date?

            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Because the type is nullable, a missing link stays Nothing instead of becoming the
            ' default date.
            fieldvalue = AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' With no hook text, the date is formatted only when it has a value. Otherwise the result
    ''' stays an empty string, so blank dates appear blank.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", fieldLabel) Then
                ' This null guard is what sets the nullable date fields apart from the
                ' non-nullable ones, which always format some date.
                If AcademicYear_OpenOrganisationInvoicing IsNot Nothing Then
                    fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' In Show view mode this field is hidden when the date is Nothing. In other view modes it is
    ''' shown so it can still be seen while editing.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        ' Is Nothing checks for a missing nullable value directly, with no
                        ' default-date comparison.
                        If AcademicYear_OpenOrganisationInvoicing Is Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' A nullable date for the individual invoicing field of the linked academic year. It is read,
    ''' formatted and shown in the same way as the organisation invoicing date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            Dim fieldvalue As Date?

            If IsDesignMode Then Return CDate("01-Jan-2000")
            fieldvalue = AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when the date is missing and no hook supplies text. Otherwise it
    ''' uses the culture-aware short day-month-year format.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", fieldLabel) Then
                If AcademicYear_OpenIndividualInvoicing IsNot Nothing Then
                    fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden only in Show view mode, and only when there is no date, unless a hook decides.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        If AcademicYear_OpenIndividualInvoicing Is Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' A nullable date for the organisation application invoicing field of the linked academic
    ''' year. It is Nothing when there is no link.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            Dim fieldvalue As Date?

            If IsDesignMode Then Return CDate("01-Jan-2000")
            fieldvalue = AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' Formats the date only when one is present. The user hook can replace the text completely.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", fieldLabel) Then
                If AcademicYear_OpenOrganisationApplicationInvoicing IsNot Nothing Then
                    fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable-date visibility rule: blank dates are hidden in Show view mode only.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        If AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' A nullable date for the individual application invoicing field of the linked academic year.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            Dim fieldvalue As Date?

            If IsDesignMode Then Return CDate("01-Jan-2000")
            fieldvalue = AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' Gives blank text for a missing date and the short culture-aware date otherwise, unless the
    ''' hook gives text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", fieldLabel) Then
                If AcademicYear_OpenIndividualApplicationInvoicing IsNot Nothing Then
                    fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown except in Show view mode with no date, or when the hook answers Hide or an unknown
    ''' value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        If AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The archive field has only a caption and a visibility here. The caption comes from the user
    ''' hook or the translated default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_Archive", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' With no hook answer this field is shown in every view mode, because there is no value to
    ''' check for emptiness.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : hasvalue = True

                    End Select

                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The description of the linked academic year term, read through the term link rather than the
    ''' year link. It has a 50-character limit and a placeholder text in design mode.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            Dim fieldvalue As String

            If IsDesignMode Then Return "(AcademicYearTermDsc Value)"
            ' Nothing when no term is linked. The visibility test below counts that as an empty
            ' description.
            fieldvalue = AcademicYearTerm_AcademicYearTermLK?.AcademicYearTermDsc
            Return fieldvalue
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' In Show view mode the term description is hidden when it has no text. In other view modes it
    ''' is shown unless a hook says otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        ' The = "" test also matches Nothing in VB, so an unlinked term hides the
                        ' field too.
                        If AcademicYearTerm_AcademicYearTermDsc = "" Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The academic year Guid stored on the linked term. With no link it becomes Guid.Empty,
    ''' because the nullable result turns into the default Guid.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            Dim fieldvalue As Guid

            ' In design mode the all-zero Guid is returned, which is also the same value an
            ' unlinked term gives at run time.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional read gives a nullable Guid, and storing it in a Guid turns a
            ' missing value into Guid.Empty.
            fieldvalue = AcademicYearTerm_AcademicYearTermLK?.AcademicYear
            Return fieldvalue
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYear", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode when no hook answers. An empty Guid does not hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : hasvalue = True

                    End Select

                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The term number of the linked term, held as a Byte. It reads as 0 with no link and as 1 in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            Dim fieldvalue As Byte

            If IsDesignMode Then Return 1
            ' A missing term link turns into 0 through the narrowing to Byte.
            fieldvalue = AcademicYearTerm_AcademicYearTermLK?.TermNo
            Return fieldvalue
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYearTerm_TermNo", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' The term number has no emptiness check: when no hook answers it is visible in every view
    ''' mode, even when it is 0.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : hasvalue = True

                    End Select

                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The start date of the linked term. The type cannot be null, so a missing link gives the
    ''' default DateTime.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As DateTime
        Get
            Dim fieldvalue As DateTime

            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' The default date from an unlinked term is what the visibility check treats as "no
            ' value".
            fieldvalue = AcademicYearTerm_AcademicYearTermLK?.FromDate
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' The start date is formatted with the current UI culture using the short day, month-name and
    ''' two-digit-year pattern. A missing link still gives formatted text of the default date.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYearTerm_FromDate", fieldLabel) Then
                ' This line has no null guard because the value is never null. An unlinked term
                ' shows the default date's text, not blank text.
                fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYearTerm_FromDate", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Show view mode when the start date equals the default date. In other view modes it
    ''' is shown unless a hook answers.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        ' Comparing with Nothing checks for the default DateTime value, so it
                        ' matches both a missing link and a stored default date.
                        If AcademicYearTerm_FromDate = Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


    ''' <summary>
    ''' The end date of the linked term. Like the start date, a missing link gives the default
    ''' DateTime, and design mode shows a placeholder date.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As DateTime
        Get
            Dim fieldvalue As DateTime

            If IsDesignMode Then Return CDate("01-Jan-2000")
            fieldvalue = AcademicYearTerm_AcademicYearTermLK?.ToDate
            Return fieldvalue
        End Get
    End Property

    ''' <summary>
    ''' The end date is formatted the same way as the start date. The hook can replace the text, and
    ''' there is no blank result for a missing link.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetFormattedValue("AcademicYearTerm_ToDate", fieldLabel) Then
                fieldLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If

            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim fieldLabel As String = ""

            If Not UserGetLabelDsc("AcademicYearTerm_ToDate", fieldLabel) Then
                fieldLabel = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If

            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as the start date: hidden in Show view mode when the end date is the
    ''' default value, otherwise decided by the hook or shown.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Dim hasvalue As Boolean

            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case CheckVisibilityEnum.Hide
                    hasvalue = False

                Case CheckVisibilityEnum.Show
                    hasvalue = True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.Show Then
                        If AcademicYearTerm_ToDate = Nothing Then
                            hasvalue = False
                        Else
                            hasvalue = True
                        End If

                    Else
                        hasvalue = True
                    End If
                Case Else : hasvalue = False
            End Select
            Return hasvalue

        End Get
    End Property


#End Region

End Class
