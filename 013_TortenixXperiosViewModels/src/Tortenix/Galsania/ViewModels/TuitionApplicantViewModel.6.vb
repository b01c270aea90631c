' Adds the subsidy, tags, teacher and term-invoice-line members to the tuition applicant view
' model, each answering a bound view's request for a value, formatted text, label, tooltip,
' checkbox state or visibility. Reads of SubsidyAmt come from the item model, else from the lookup
' view model, with fixed values in design mode and when neither exists. Setters write only through
' ItemModel, then raise change notifications for the property and its dependents, flag the item
' and parent collection as modified and report the old value through PropertyModified. Each
' visibility getter first consults the user-code hook and falls back to hiding empty values in
' View mode only.
Imports Tortenix.Xperios.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility follows a shared pattern: the user-code hook may force Hide or Show, and
    ''' UseDefault hides an empty field only while viewing. For example, with UseDefault, View mode
    ''' and no Subsidy value, the result is False; the same state in any other mode gives True. Any
    ''' other enum value hides the field.
    ''' </summary>
    Public Overrides ReadOnly Property Subsidy_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Subsidy.HasValue = False Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property


    ''' <summary>
    ''' A user-supplied format wins when UserGetFormattedValue returns True; otherwise "{0:c}"
    ''' formats the amount as currency for the current culture, so 1250.5 becomes "$1,250.50" under
    ''' en-US.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Formatted() As String
        Get
            Dim m_Formatted As String = ""
            If UserGetFormattedValue("SubsidyAmt", m_Formatted) = False Then
                m_Formatted = String.Format("{0:c}", SubsidyAmt)
            End If
            Return m_Formatted
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 so designers see a non-zero sample; at run time the item model takes
    ''' precedence over the lookup view model, and 0 is returned when neither is attached.
    ''' </summary>
    Public Overrides Property SubsidyAmt() As Decimal
        Get
            Dim m_Value As Decimal
            If Bootstrapper.IsDesignMode = True Then
                m_Value = 1D
            ElseIf Me.ItemModel IsNot Nothing Then
                m_Value = Me.ItemModel.SubsidyAmt
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                m_Value = Me.LKTuitionApplicantViewModel.GetValue(Of Decimal)("SubsidyAmt")
            Else
                m_Value = 0D
            End If
            Return m_Value
        End Get
        Set(value As Decimal)
            ' Without an ItemModel the assignment is ignored, even when a lookup view model
            ' supplies the value for reads.
            If Me.ItemModel IsNot Nothing Then
                ' The old amount is read before ChangePropertyValue runs so that PropertyModified
                ' receives the previous value rather than the new one.
                Dim m_OldValue As Decimal = Me.ItemModel.SubsidyAmt
                ' Notifications are raised only when ChangePropertyValue returns True;
                ' SubsidyAmt_Formatted is included because its text is derived from this value.
                If ChangePropertyValue(Me.ItemModel.SubsidyAmt, value, "SubsidyAmt") = True Then
                    RaisePropertyChanged("SubsidyAmt")
                    RaisePropertyChanged("SubsidyAmt_Formatted")
                End If
                ' These modification steps sit outside the If, so they run even when
                ' ChangePropertyValue returns False.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only when the item is attached.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Decimal)("SubsidyAmt", m_OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label takes precedence; otherwise the language lookup is asked for the
    ''' "SubsidyAmt" key with "Subsidy Amt" as its fallback text.
    ''' </summary>
    Public Overrides ReadOnly Property SubsidyAmt_Label() As String
        Get
            Dim m_Label As String = ""
            If UserGetLabelDsc("SubsidyAmt", m_Label) = False Then
                m_Label = GalsaniaLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return m_Label
        End Get
    End Property

    ''' <summary>
    ''' A decimal cannot be empty, so zero stands in for "no value": under UseDefault in View mode
    ''' an amount of 0 hides the field and 12.50 shows it.
    ''' </summary>
    Public Overrides ReadOnly Property SubsidyAmt_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SubsidyAmt = 0D Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip, or an empty string when none is set.
    ''' </summary>
    Public Overrides ReadOnly Property SubsidyAmt_ToolTip() As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("SubsidyAmt")
            If m_ToolTip = "" Then
                m_ToolTip = ""
            End If
            Return m_ToolTip
        End Get
    End Property



    ''' <summary>
    ''' In View mode under UseDefault, blank tags hide the field; the VB = operator treats Nothing
    ''' and "" as equal, so unset tags are hidden too.
    ''' </summary>
    Public Overrides ReadOnly Property Tags_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Tags = "" Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property




    ''' <summary>
    ''' The checkbox state is derived entirely from whether TeacherID holds a value, so the getter
    ''' never stores a flag of its own.
    ''' </summary>
    Public Overrides Property TeacherID_IsChecked() As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured before any change so PropertyModified can
            ' report the transition.
            Dim m_OldChecked As Boolean = TeacherID.HasValue
            If value = False Then
                TeacherID = Nothing
            ElseIf AvailableTeacherLK.Count = 0 Then
                DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
            Else
                ' Checking the box picks the first available teacher as the default selection and
                ' raises a notification so the bound lookup control refreshes.
                TeacherID_TeacherLK = AvailableTeacherLK(0)
                RaisePropertyChanged("TeacherID_TeacherLK")
            End If
            ' IsChecked and Visible are raised on every set, including the no-teacher path, so
            ' bound controls re-read the getters and reflect the actual state.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified(Of Boolean)("TeacherID_IsChecked", m_OldChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Under UseDefault in View mode, the teacher field is hidden while TeacherID has no value.
    ''' </summary>
    Public Overrides ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID.HasValue = False Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property




    ''' <summary>
    ''' The checkbox mirrors whether Term1InvoiceLineID has a value.
    ''' </summary>
    Public Overrides Property Term1InvoiceLineID_IsChecked() As Boolean
        Get
            Return Term1InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim m_OldChecked As Boolean = Term1InvoiceLineID.HasValue
            ' Unchecking clears the ID; checking leaves it untouched, so the getter keeps
            ' returning False until Term1InvoiceLineID is assigned elsewhere.
            If value = False Then
                Term1InvoiceLineID = Nothing
            End If
            ' Both notifications are raised regardless of which branch ran, so any bound checkbox
            ' resyncs with the getter.
            RaisePropertyChanged("Term1InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term1InvoiceLineID_Visible")
            PropertyModified(Of Boolean)("Term1InvoiceLineID_IsChecked", m_OldChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Under UseDefault in View mode, the term 1 line is hidden while Term1InvoiceLineID has no
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property Term1InvoiceLineID_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID.HasValue = False Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property




    ''' <summary>
    ''' The checkbox mirrors whether Term2InvoiceLineID has a value.
    ''' </summary>
    Public Overrides Property Term2InvoiceLineID_IsChecked() As Boolean
        Get
            Return Term2InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim m_OldChecked As Boolean = Term2InvoiceLineID.HasValue
            If value = False Then
                Term2InvoiceLineID = Nothing
            Else
                Term2InvoiceLineID = Nothing
            End If
            ' IsChecked and Visible are raised after the assignment, and PropertyModified receives
            ' the checked state captured before it.
            RaisePropertyChanged("Term2InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term2InvoiceLineID_Visible")
            PropertyModified(Of Boolean)("Term2InvoiceLineID_IsChecked", m_OldChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Under UseDefault in View mode, the term 2 line is hidden while Term2InvoiceLineID has no
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property Term2InvoiceLineID_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term2InvoiceLineID.HasValue = False Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property




    ''' <summary>
    ''' The checkbox mirrors whether Term3InvoiceLineID has a value.
    ''' </summary>
    Public Overrides Property Term3InvoiceLineID_IsChecked() As Boolean
        Get
            Return Term3InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim m_OldChecked As Boolean = Term3InvoiceLineID.HasValue
            If value = False Then
                Term3InvoiceLineID = Nothing
            Else
                Term3InvoiceLineID = Nothing
            End If
            ' The notifications and the PropertyModified report follow the same order as the other
            ' term checkboxes.
            RaisePropertyChanged("Term3InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term3InvoiceLineID_Visible")
            PropertyModified(Of Boolean)("Term3InvoiceLineID_IsChecked", m_OldChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Under UseDefault in View mode, the term 3 line is hidden while Term3InvoiceLineID has no
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property Term3InvoiceLineID_Visible() As Boolean
        Get
            Dim m_Visible As Boolean
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    m_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    m_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term3InvoiceLineID.HasValue = False Then
                            m_Visible = False
                        Else
                            m_Visible = True
                        End If
                    Else
                        m_Visible = True
                    End If
                Case Else
                    m_Visible = False
            End Select
            Return m_Visible
        End Get
    End Property




    ''' <summary>
    ''' The checkbox mirrors whether Term4InvoiceLineID has a value.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID_IsChecked() As Boolean
        Get
            Return Term4InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim m_OldChecked As Boolean = Term4InvoiceLineID.HasValue
            If value = False Then
                Term4InvoiceLineID = Nothing
            Else
                Term4InvoiceLineID = Nothing
            End If
            ' IsChecked and Visible notifications are raised on every set, and PropertyModified
            ' receives the state captured before the assignment.
            RaisePropertyChanged("Term4InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term4InvoiceLineID_Visible")
            PropertyModified(Of Boolean)("Term4InvoiceLineID_IsChecked", m_OldChecked, True)
        End Set
    End Property



End Class

End Namespace
