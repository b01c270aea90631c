' Supplies the display layer for one SLA item with ready-to-bind values, labels, visibility flags,
' formatted dates and a tooltip. These cover the item's Status field and read-only columns taken
' from its related academic year and contact records. Each presentation property asks a user-code
' hook first (UserCodeCheckVisibility, UserGetLabelDsc, UserGetFormattedValue, UserDefinedToolTip)
' and falls back to the built-in rule or an XperiosLanguage string only when the hook gives
' nothing. Related-record values are read through the AcademicYear_AcademicYearLK and
' ContactID_ContactLK lookup entries, and fixed placeholders are returned in design mode. Lookup
' lists are shared through the parent collection when one exists, and the constructor wires the
' item to its collection, model and lookup before calling InitialiseViewModel.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports VelneNor
Imports VelneNor.Interfaces


Partial Public Class SLAViewModel

#Region " SQL Framework for TABLE: SLA "

    ''' <summary>
    ''' Decides whether the Status field is shown. A Hide or Show answer from
    ''' UserCodeCheckVisibility wins outright, and the view mode decides only on Notspecified. In
    ''' browse view an empty Status hides the field, and a Nothing Status hides it too, because VB
    ''' string equality treats Nothing as equal to "". Every other view mode shows it. If the hook
    ''' returned a value outside the three handled cases, no branch would assign visible and the
    ''' result would stay at the Boolean default of False.
    ''' </summary>
    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.Status = "" Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' With no user override, the pending-status entry is shown in every view mode. Unlike Status,
    ''' nothing is checked for emptiness in browse view, so only a Hide from UserCodeCheckVisibility
    ''' removes it. An unhandled hook value would leave the default False.
    ''' </summary>
    Public ReadOnly Property Status_Pending_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    visible = True
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as Status_Pending_Visible, keyed on Status_Released: the entry is
    ''' visible unless the user hook answers Hide.
    ''' </summary>
    Public ReadOnly Property Status_Released_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("Status_Released")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    visible = True
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence. An empty result, including Nothing under VB string
    ''' equality, falls through to the localised Status_ToolTip string.
    ''' </summary>
    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Status")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Builds an item view model over ItemModel and can register it with a collection.
    ''' ParentCollection may be Nothing for a standalone item. LKViewModel and ComplexViewModel are
    ''' stored as given for use during and after initialisation.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As SLAViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)

        ParentListCollection = ParentCollection
        ' The null-conditional lets ParentCollection be Nothing, which leaves ParentViewModel as
        ' Nothing for a standalone item.
        ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attaching puts the item into the collection's VmList before InitialiseViewModel runs, so
        ' the item is already listed while it initialises. With Attach False the item exists
        ' without being listed. With Attach True a usable collection is needed, because VmList is
        ' reached through Me.ParentCollection.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "SLAs"
        ' Runs last, so initialisation sees the item model, lookup view model, attach and complex
        ' flags and ItemTypeDsc already assigned.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Delegates to the parent collection's root. An item with no collection has no root and
    ''' returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property


#End Region

#Region " SQL Framework for LOOKUPTABLE: LKSLA "

    ''' <summary>
    ''' Gives a typed view of the LKViewModel field. CType returns Nothing when no lookup view model
    ''' is set, and raises InvalidCastException if the field holds some other ILKBaseViewModel
    ''' implementation.
    ''' </summary>
    Public ReadOnly Property LKSLAViewModel As LKSLAViewModel
        Get
            Return CType(LKViewModel, LKSLAViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Replaces whatever LKViewModel holds with a new LKSLAViewModel that wraps a new LKSLAModel.
    ''' Afterwards the cast in LKSLAViewModel succeeds.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        LKViewModel = New LKSLAViewModel With {
            .LKSLAModel = New LKSLAModel
        }

    End Sub

#End Region

#Region " Definition for Lookup: AcademicYearLK "

    ''' <summary>
    ''' When the item has a parent collection, the academic year choices come from that collection,
    ''' so all its items read the same list. m_AcademicYearLK is read only when there is no parent
    ''' collection. The setter always writes the local field, so on an item with a parent
    ''' collection, a value set here is not what the getter returns.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' When ChangePropertyValue reports True, AcademicYear is re-announced so anything
            ' bound to the selected year re-reads it against the new list.
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                Me.RaisePropertyChanged(NameOf(AcademicYear))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the academic years offered for selection. A non-Nothing result from GetAvailableLK
    ''' wins, even if it is empty, and is copied into a new List. Otherwise the full AcademicYearLK
    ''' list is narrowed by FilterLookup for the AcademicYear property. With neither available,
    ''' Nothing is returned, so bindings must cope with a missing list.
    ''' </summary>
    ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            Dim ReturnValue = GetAvailableLK(Of LKAcademicYearViewModel)()
            If ReturnValue IsNot Nothing Then
                Return ReturnValue.ToList
            ElseIf Me.AcademicYearLK IsNot Nothing Then
                ' NameOf ties the filter key to the AcademicYear property name, so a rename of
                ' that property is caught by the compiler.
                Return Me.FilterLookup(Of LKAcademicYearViewModel)(NameOf(AcademicYear), Me.AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region


#Region " Properties for LOOKUPTABLE"

    ''' <summary>
    ''' Returns the description of the related academic year. Design mode returns visible
    ''' placeholder text, so editors show something without data. At runtime the null-conditional
    ''' yields Nothing when AcademicYear_AcademicYearLK is Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every related-column label in this class is resolved this way. When UserGetLabelDsc reports
    ''' False, key is replaced by the language string for the column name, here AcademicYearDsc.
    ''' When it reports True, key is returned as the hook left it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", key) Then
                key = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Uses the same decision order as Status_Visible, testing the looked-up description. A missing
    ''' academic year gives Nothing, which VB string equality treats as "", so the column hides in
    ''' browse view.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.AcademicYear_AcademicYearDsc = "" Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 as a sample number. At runtime the number comes from the
    ''' AcademicYear_AcademicYearLK entry.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", key) Then
                key = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Integer has no empty state, so browse view treats 0 as empty and hides the column. Any
    ''' non-zero number, including a negative one, shows it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.AcademicYear_AcademicYearNo = 0 Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a fixed placeholder date. At runtime the default first session comes
    ''' from the AcademicYear_AcademicYearLK entry.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins. Otherwise the date is rendered with the dd-MMM-yy
    ''' pattern in the current UI culture: a two-digit day, the culture's abbreviated month name and
    ''' a two-digit year. The month text therefore changes with the user's language.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim returntext As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", returntext) Then
                returntext = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
            End If
            Return returntext
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", key) Then
                key = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Uses the same decision order as Status_Visible, with the emptiness test adapted to a
    ''' non-nullable Date.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            ' Date is a value type, so comparing with Nothing tests for Date's
                            ' default value, DateTime.MinValue. Browse view treats that default as
                            ' empty and hides the column.
                            If Me.AcademicYear_DefaultFirstSession = Nothing Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns the sample value 1. At runtime this Byte is read from the
    ''' AcademicYear_AcademicYearLK entry.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", key) Then
                key = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' The inner Select has only Case Else, so when the hook gives Notspecified the column is shown
    ''' in every view mode, browse view included. A zero count does not hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False for the flag. At runtime the flag is read from the
    ''' AcademicYear_AcademicYearLK entry.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", key) Then
                key = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' A Boolean is never empty, so this flag is shown in every view mode unless the user hook
    ''' answers Hide.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as AcademicYear_OpenSchedule, reading the open-progression flag.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", key) Then
                key = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the user hook hides it, as with the open-schedule flag.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable date, so at runtime Nothing means either the lookup entry holds no date
    ''' or AcademicYear_AcademicYearLK is Nothing. Design mode supplies a placeholder date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats only when a value is present. A null date leaves the text as "", so the control
    ''' shows a blank instead of a formatted default date. The pattern and culture match
    ''' AcademicYear_DefaultFirstSession_Formatted.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted() As String
        Get
            Dim returntext As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", returntext) Then
                If Me.AcademicYear_OpenOrganisationInvoicing.HasValue Then returntext = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationInvoicing)
            End If
            Return returntext
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", key) Then
                key = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' For a Nullable(Of Date), Is Nothing is True when HasValue is False. In browse view such an
    ''' empty date hides the column, and any stored date shows it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.AcademicYear_OpenOrganisationInvoicing Is Nothing Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same shape as AcademicYear_OpenOrganisationInvoicing, reading the individual-invoicing date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Blank when no date is present, otherwise dd-MMM-yy in the current UI culture, unless the
    ''' user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim returntext As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", returntext) Then
                If Me.AcademicYear_OpenIndividualInvoicing.HasValue Then returntext = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualInvoicing)
            End If
            Return returntext
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", key) Then
                key = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Hidden in browse view when the individual-invoicing date has no value. Other modes show it
    ''' unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.AcademicYear_OpenIndividualInvoicing Is Nothing Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Returns the organisation application-invoicing date of the related academic year. It is
    ''' Nothing when absent, and a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Blank for a missing date. Otherwise it uses the shared dd-MMM-yy UI-culture format, unless
    ''' the user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim returntext As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", returntext) Then
                If Me.AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then returntext = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationApplicationInvoicing)
            End If
            Return returntext
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", key) Then
                key = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Browse view hides the column when this date has no value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Returns the individual application-invoicing date, which is nullable like the other
    ''' invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same null handling and format as the other invoicing dates.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim returntext As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", returntext) Then
                If Me.AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then returntext = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualApplicationInvoicing)
            End If
            Return returntext
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", key) Then
                key = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Browse view hides a missing individual application-invoicing date. Other modes show it
    ''' unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' This class supplies only the label and visibility of the related Archive column. The label
    ''' falls back to the language string keyed Archive.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", key) Then
                key = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user hook answers Hide, because the inner Select has
    ''' only Case Else.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

#End Region

#Region " Properties for FOREIGN KEY"

    ''' <summary>
    ''' Returns the contact name from the ContactID_ContactLK entry. It is Nothing when that entry
    ''' is Nothing, and a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return Me.ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("ContactID_ContactName", key) Then
                key = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Browse view hides the contact name when it is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.ContactID_ContactName = "" Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' If() coalesces the null-conditional result, so with no linked contact the flag reads False
    ''' instead of Nothing. Design mode also gives False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("ContactID_Individual", key) Then
                key = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so there is no emptiness test: the flag is shown in every mode
    ''' unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Returns the title of the linked contact, or Nothing when ContactID_ContactLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return Me.ContactID_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("ContactID_Title", key) Then
                key = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Hides an empty or missing title in browse view.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.ContactID_Title = "" Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Returns the first name of the linked contact, or Nothing without one.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Me.ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Label() As String
        Get
            Dim key As String = ""
            If Not UserGetLabelDsc("ContactID_FirstName", key) Then
                key = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return key
        End Get
    End Property

    ''' <summary>
    ''' Uses the same browse-view emptiness rule as the other contact text columns.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Visible() As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DisplayViewModeEnum.ViewModeBrowseView
                            If Me.ContactID_FirstName = "" Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Returns the middle name of the linked contact. It is Nothing when ContactID_ContactLK is
    ''' Nothing, and placeholder text in design mode.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Return Me.ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The term lookup list is shared through the parent collection in the same way as
    ''' AcademicYearLK. The local field m_AcademicYearTermLK is read only when there is no parent
    ''' collection.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.AcademicYearTermLK
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            If ChangePropertyValue(m_AcademicYearTermLK, value, "") Then
                ' The property name here is a string literal, not NameOf, so the compiler does not
                ' check it. Renaming the AcademicYearTerm property means changing this text and
                ' the filter key in AvailableAcademicYearTermLK as well.
                Me.RaisePropertyChanged("AcademicYearTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same selection order as AvailableAcademicYearLK: a GetAvailableLK result first,
    ''' then the full term list filtered for AcademicYearTerm, else Nothing.
    ''' </summary>
    ReadOnly Property AvailableAcademicYearTermLK() As List(Of LKAcademicYearTermViewModel)
        Get
            Dim ReturnValue = GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If ReturnValue IsNot Nothing Then
                Return ReturnValue.ToList
            ElseIf Me.AcademicYearTermLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", Me.AcademicYearTermLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Set once per instance during construction from the configuration: True when TermlySLAs is
    ''' False, and False when it is True. Changing the configuration later does not alter items that
    ''' already exist.
    ''' </summary>
    Private m_ShowByYear As Boolean = Not XperiosViewModel.CurrentConfiguration.TermlySLAs

End Class
