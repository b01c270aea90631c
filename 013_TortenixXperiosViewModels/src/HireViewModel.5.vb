' Exposes five Guid? fields of a hire record and a set of read-only academic year values to data
' binding, each with label, tooltip, visibility or formatted-text companions. The Guid? properties
' read from ItemModel when one is attached and otherwise fall back to the LKHireViewModel lookup.
' Writes go only to ItemModel through ChangePropertyValue, then raise change notifications and
' flag the item, its parent collection and the view model as modified before PropertyModified
' runs. Labels and tooltips take a user-defined text first and fall back to XperiosLanguage with a
' built-in default. Visibility properties consult UserCodeCheckVisibility first and use ViewMode
' and the current value only when it reports Notspecified, while every value property returns a
' fixed value in design mode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core


Partial Public Class HireViewModel

#Region "Properties"

    ''' <summary>
    ''' The getter and setter disagree when ItemModel is Nothing. A read may still produce a value
    ''' from the lookup view model, but a write is discarded, so a set followed by a get can return
    ''' a value other than the one assigned.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID As Guid?
        Get
            ' Read order is design mode, then the item model, then the lookup view model, else
            ' Nothing. Once ItemModel is set the lookup is never consulted, even when the
            ' model holds no value.
            If IsDesignMode Then
                ' Guid.Parse runs on every design-mode read and always yields the same fixed Guid.
                ' Neither ItemModel nor the lookup is touched, so neither has to exist in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result as returning ItemModel.Term4InvoiceLineID
                ' directly, which is what the VATCode getter does. An unset model value reads as
                ' Nothing either way.
                If ItemModel.Term4InvoiceLineID.HasValue Then
                    Return ItemModel.Term4InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                ' The lookup is read by the literal key "Term4InvoiceLineID", which the compiler
                ' does not tie to the property name, so renaming the property leaves this key
                ' unchanged.
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped. The lookup view model that the
            ' getter falls back to is never written from here.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue writes to the model, so
                ' PropertyModified receives the value that was replaced, not the new one.
                Dim OldValue As Guid? = ItemModel.Term4InvoiceLineID
                ' ChangePropertyValue decides whether notifications fire. The _Visible and _LK
                ' names are raised as well so that bindings built on this ID refresh with it.
                If Me.ChangePropertyValue(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") Then
                    RaisePropertyChanged("Term4InvoiceLineID")
                    RaisePropertyChanged("Term4InvoiceLineID_Visible")
                    RaisePropertyChanged("Term4InvoiceLineID_Term4InvoiceLineIDLK")
                End If
                ' This runs whether or not ChangePropertyValue reported a change. Assigning
                ' the current value still flags the item, its collection and this view model
                ' as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' Only an attached view model was added to the collection's VmList, so only
                ' then is the collection flagged as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified is called last, so whatever it does sees the model value
                ' already replaced and all three modified flags already set. OldValue is its only
                ' way to learn what was there before.
                Me.PropertyModified("Term4InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term4InvoiceLineID_Label As String
        Get
            ' NewLookup doubles as the output of UserGetLabelDsc. When that call returns True,
            ' whatever it left in NewLookup is returned as the label and the language strings are
            ' not consulted.
            Dim NewLookup As String = ""
            ' A user label takes precedence. The language string, with this default text, is
            ' used only when UserGetLabelDsc returns False.
            If UserGetLabelDsc("Term4InvoiceLineID", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return NewLookup
        End Get
    End Property

    Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip As String
        Get
            ' Label and tooltip use different language keys: the label uses the bare property name
            ' and the tooltip appends _ToolTip, so the two translations are looked up
            ' independently.
            Dim NewToolTip As String = UserDefinedToolTip("Term4InvoiceLineID")
            ' An empty user tooltip means none is set, so the language string with its default
            ' text applies.
            If NewToolTip = "" Then
                NewToolTip = XperiosLanguage.GetLanguageString("Term4InvoiceLineID_ToolTip", "Enter Term 4 Invoice Line ID")
            End If
            Return NewToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write rules as Term4InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Term5InvoiceLineID.HasValue Then
                    Return ItemModel.Term5InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Term5InvoiceLineID
                If Me.ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") Then
                    RaisePropertyChanged("Term5InvoiceLineID")
                    RaisePropertyChanged("Term5InvoiceLineID_Visible")
                    ' The raised names follow the pattern name, name_Visible and name_nameLK. A
                    ' binding on any other name derived from this field is not refreshed by a
                    ' write.
                    RaisePropertyChanged("Term5InvoiceLineID_Term5InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Term5InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term5InvoiceLineID_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return NewLookup
        End Get
    End Property

    Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip As String
        Get
            Dim NewToolTip As String = UserDefinedToolTip("Term5InvoiceLineID")
            If NewToolTip = "" Then
                ' Each term field has its own tooltip key, so the Term 5 tooltip can be translated
                ' or overridden by the user independently of Term 4 and Term 6.
                NewToolTip = XperiosLanguage.GetLanguageString("Term5InvoiceLineID_ToolTip", "Enter Term 5 Invoice Line ID")
            End If
            Return NewToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write rules as Term4InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Term6InvoiceLineID.HasValue Then
                    Return ItemModel.Term6InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Term6InvoiceLineID
                If Me.ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") Then
                    RaisePropertyChanged("Term6InvoiceLineID")
                    RaisePropertyChanged("Term6InvoiceLineID_Visible")
                    RaisePropertyChanged("Term6InvoiceLineID_Term6InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Term6InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return NewLookup
        End Get
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip As String
        Get
            Dim NewToolTip As String = UserDefinedToolTip("Term6InvoiceLineID")
            If NewToolTip = "" Then
                NewToolTip = XperiosLanguage.GetLanguageString("Term6InvoiceLineID_ToolTip", "Enter Term 6 Invoice Line ID")
            End If
            Return NewToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write rules as Term4InvoiceLineID.
    ''' </summary>
    Public Overrides Property TransferedFrom As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TransferedFrom.HasValue Then
                    Return ItemModel.TransferedFrom
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("TransferedFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.TransferedFrom
                ' The same literal name appears in ChangePropertyValue, the first
                ' RaisePropertyChanged and PropertyModified. A rename has to change every
                ' occurrence, because the compiler checks none of them.
                If Me.ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom") Then
                    RaisePropertyChanged("TransferedFrom")
                    RaisePropertyChanged("TransferedFrom_Visible")
                    RaisePropertyChanged("TransferedFrom_TransferedFromLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("TransferedFrom", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransferedFrom_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("TransferedFrom", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return NewLookup
        End Get
    End Property

    Public Overrides ReadOnly Property TransferedFrom_ToolTip As String
        Get
            Dim NewToolTip As String = UserDefinedToolTip("TransferedFrom")
            ' The test is for an exactly empty string, so a user tooltip made only of spaces still
            ' counts as set and is shown as it is.
            If NewToolTip = "" Then
                NewToolTip = XperiosLanguage.GetLanguageString("TransferedFrom_ToolTip", "Enter Transfered From")
            End If
            Return NewToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write rules as Term4InvoiceLineID, except that the setter raises no
    ''' _Visible change.
    ''' </summary>
    Public Overrides Property VATCode As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The value is returned as stored, with no HasValue test. For a Guid? this gives
                ' the same result as the other getters: Nothing when unset.
                Return ItemModel.VATCode
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.VATCode
                ' No VATCode_Visible notification is raised. VATCode_Visible never reads the
                ' value, so an assignment cannot change it.
                If Me.ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("VATCode", NewLookup) = False Then
                ' Key and default text are both "VATCode", so without a user label or a
                ' translation the raw property name is what the user sees.
                NewLookup = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return NewLookup
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            ' A user setting wins. Notspecified shows the field in every view mode. Any other
            ' enum value falls through to the final False.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim NewToolTip As String = UserDefinedToolTip("VATCode")
            If NewToolTip = "" Then
                ' Like the label, the default tooltip is built from the raw property name rather
                ' than a spaced phrase.
                NewToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return NewToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' CType gives Nothing when LKViewModel is Nothing and throws InvalidCastException when it
    ''' holds a lookup of any other type.
    ''' </summary>
    Public ReadOnly Property LKHireViewModel As LKHireViewModel
        Get
            Return CType(LKViewModel, LKHireViewModel)
        End Get
    End Property


#Region "Constructors"


#End Region

#Region "Primary public methods"

#End Region


#Region "Linked Table Items"

    ''' <summary>
    ''' Every AcademicYear_ value in this region is read-only and derived from
    ''' AcademicYear_AcademicYearLK. None of these properties raises PropertyChanged itself, so a
    ''' refresh depends on a notification naming them.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)> Public ReadOnly Property AcademicYear_AcademicYearDsc() As String

        Get
            ' In design mode fixed text is returned and no lookup is read.
            If IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                ' ?. yields Nothing when no academic year lookup is loaded, instead of
                ' throwing.
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim NewLookup As String = ""
            ' The user label key carries the AcademicYear_ prefix, but the language lookup
            ' uses the bare column name. This label therefore shares its translation with any
            ' other AcademicYearDsc label.
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' With no user setting, Viewing mode hides an empty description. A missing
            ' academic year lookup yields Nothing, which VB compares equal to "", so the field
            ' is hidden then too.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If AcademicYear_AcademicYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblAcademicYear", "AcademicYearNo")> Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer

        Get
            If IsDesignMode Then
                ' The design value 1 is non-zero, so it passes the Viewing-mode zero test in
                ' AcademicYear_AcademicYearNo_Visible.
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", NewLookup) = False Then
                ' As with the description label, the user key carries the AcademicYear_ prefix
                ' while the language key is the bare AcademicYearNo column name.
                NewLookup = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Zero counts as no value in Viewing mode and hides the field.
                            ' Other modes show it regardless.
                            If AcademicYear_AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblAcademicYear", "DefaultFirstSession")> Public ReadOnly Property AcademicYear_DefaultFirstSession() As DateTime

        Get
            If IsDesignMode Then
                ' This implicit String-to-DateTime conversion compiles only with Option Strict off
                ' and is parsed at run time. The result is not DateTime.MinValue, so it passes the
                ' Viewing-mode test in AcademicYear_DefaultFirstSession_Visible.
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property

    ''' <summary>
    ''' DefaultFirstSession is a plain DateTime, so unlike the invoicing date there is no HasValue
    ''' guard. The format call always runs when no user format applies.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim FormattedText As String = ""
            ' A user format takes priority. Otherwise the UI culture supplies the month name;
            ' for example, 1 September 2024 gives "01-Sep-24" under an English culture.
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", FormattedText) = False Then
                FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' DateTime.MinValue counts as no date in Viewing mode and hides
                            ' the field. Other modes show it regardless.
                            If AcademicYear_DefaultFirstSession = DateTime.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblAcademicYear", "DefaultSessions")> Public ReadOnly Property AcademicYear_DefaultSessions() As Byte

        Get
            If IsDesignMode Then
                ' The Integer literal 1 is narrowed to Byte on return. The Byte return type limits
                ' any value here to 0 through 255.
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            ' There is no value check here. With no user setting the field shows in every
            ' mode, even when no academic year is linked.
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenSchedule")> Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean

        Get
            If IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            ' These Boolean fields are never hidden for being False. With no user setting they
            ' show in every mode, unlike the description, the number and the dates, which Viewing
            ' mode hides when empty.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenProgression")> Public ReadOnly Property AcademicYear_OpenProgression() As Boolean

        Get
            If IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", NewLookup) = False Then
                ' The default text "Open Pupil Progression" is not derived from the key, unlike
                ' most labels here, so the key and the fallback wording differ.
                NewLookup = XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return NewLookup
        End Get
    End Property

    ''' <summary>
    ''' With no user setting the archive field is shown in every mode. This rule never reads any
    ''' archive value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")> Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing() As DateTime?

        Get
            If IsDesignMode Then
                ' The design string converts implicitly to a DateTime? that has a value, so it
                ' passes the HasValue test in the Visible property below and is formatted rather
                ' than left empty.
                Return "01-Jan-2000"
            Else
                ' Because the property is nullable, a missing lookup and a lookup with no date
                ' both come back as Nothing. The formatter and the visibility rule then treat the
                ' two cases alike.
                Return Me.AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim FormattedText As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", FormattedText) = False Then
                ' With no date the text stays "", so an unset value never shows as a formatted
                ' date.
                If AcademicYear_OpenOrganisationInvoicing.HasValue = True Then
                    ' Boxing a DateTime? that has a value boxes the plain DateTime, so the
                    ' dd-MMM-yy specifier applies. For example, 15 March 2025 gives "15-Mar-25"
                    ' under an English UI culture.
                    FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim NewLookup As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", NewLookup) = False Then
                NewLookup = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return NewLookup
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            ' Unless a user format supplies its own text, formatted text and visibility agree
            ' here: in Viewing mode an unset date hides the field, and the same date would have
            ' produced empty text.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' In Viewing mode the field is hidden when no date is set. Other
                            ' modes show it with empty text.
                            If AcademicYear_OpenOrganisationInvoicing.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

End Class
