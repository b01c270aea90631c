' Wraps one issue model for data binding, exposing each issue field as a read-only value property
' plus a _Label and a _Visible companion, and a _Formatted companion for the dates and the status.
' Values are read from the model held in the base class through the typed LKIssueModel property;
' while Bootstrapper reports design mode, or no model is set, every value getter returns a fixed
' sample value instead. Labels, visibility and formatting first ask the base-class hooks
' UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue, passing the field name as a
' key. Only when a hook gives no answer do they fall back to a language lookup, a per-field rule
' or a fixed date pattern. EnsureItemLoadedAsync fills the model from the issue proxy once, and
' from then on all getters read the loaded data.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no state of its own. Every value property reads through the LKIssueModel property, so
''' replacing the model changes what all the getters return at once.
''' </summary>
Public Class LKIssueViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueViewModel

#Region "Model Object"
    ''' <summary>
    ''' A typed view over the base class's LKBaseModel. Getting and setting share that single
    ''' storage, so setting LKBaseModel directly and setting this property have the same effect on
    ''' the values read below.
    ''' </summary>
    Public Property LKIssueModel As LKIssueModel Implements ILKIssueViewModel.LKIssueModel
        Get
            ' DirectCast throws InvalidCastException if LKBaseModel holds a model of another type.
            ' A Nothing base model casts to Nothing, which is the case every value getter tests
            ' for.
            Return DirectCast(LKBaseModel, LKIssueModel)
        End Get
        Set(ByVal value As LKIssueModel)
            ' The model is stored before the notification is raised, so a handler that reads the
            ' property during the event already sees the new model.
            LKBaseModel = value
            ' Only the name "LKIssueModel" is announced here. None of the derived properties, such
            ' as IssueSummary or IssueStatus_Formatted, is named in this setter.
            RaisePropertyChanged("LKIssueModel")
        End Set
    End Property
#End Region
#Region "Model Properties"
    ''' <summary>
    ''' Overrides the base ID. Design mode or a missing model yields a fixed parsed GUID; otherwise
    ''' the model's own ID is returned unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode test comes first and OrElse short-circuits. In design mode the model
            ' is therefore never read, even when one has been assigned, and the same ordering is
            ' repeated in each value getter below.
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim val As Guid = LKIssueModel.ID
                Return val
            End If
        End Get
    End Property
    ''' <summary>
    ''' Asks UserGetLabelDsc with the key "IssueID" first. When that call returns True, val is
    ''' returned as the call left it; when it returns False, the language lookup is given the same
    ''' key and the English text "Issue ID". Every _Label property below follows this order with its
    ''' own key and text.
    ''' </summary>
    Public ReadOnly Property [IssueID_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueID", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueID_Visible] As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the field name and answers Hide, Show or
            ' Notspecified. Hide and Show are final; Notspecified defers to a rule for that field,
            ' which here shows the ID unconditionally.
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueID")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when the enum value matches none of the three cases, so any other value
            ' hides the field. Each _Visible property ends this way.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A design-mode or model-less view shows the literal placeholder text instead of a real
    ''' summary.
    ''' </summary>
    Public ReadOnly Property [IssueSummary] As String Implements ILKIssueViewModel.IssueSummary
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(IssueSummary Value)"
            Else
                Dim val As String = LKIssueModel.IssueSummary
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueSummary_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueSummary", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueSummary_Visible] As Boolean
        Get
            ' The key "IssueSummary" is shared with the label and value properties, so one hook
            ' configuration covers the whole field.
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueSummary")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's = with "" also treats Nothing as equal. Both a null summary
                    ' and an empty one therefore hide the field when visibility is Notspecified.
                    ' In design mode the placeholder text is non-empty, so the field shows.
                    If IssueSummary = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Design mode or a missing model yields the integer 1; otherwise the model's number is passed
    ''' through.
    ''' </summary>
    Public ReadOnly Property [IssueNo] As Integer Implements ILKIssueViewModel.IssueNo
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return 1
            Else
                Dim val As Integer = LKIssueModel.IssueNo
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueNo_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueNo", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueNo", "Issue No")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueNo_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueNo")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing used as an Integer is 0, so this hides an issue whose number is 0.
                    ' In design mode the sample value 1 keeps the field visible.
                    If IssueNo = Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable result has three outcomes: a fixed parsed GUID in design mode or with no model,
    ''' the model's value when it has one, or a Guid? with no value when the model's CustomerID is
    ''' unset.
    ''' </summary>
    Public ReadOnly Property [CustomerID] As Guid? Implements ILKIssueViewModel.CustomerID
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKIssueModel IsNot Nothing) Then
                    ' When HasValue is False, control falls through to Return Nothing, which
                    ' produces an empty Guid? rather than any GUID.
                    If LKIssueModel.CustomerID.HasValue = True Then
                        Dim val As Guid? = LKIssueModel.CustomerID
                        Return val
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property [CustomerID_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("CustomerID", val) = False Then
                val = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [CustomerID_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Guid? tests for a missing value. An issue with no customer
                    ' hides the field under Notspecified, while the design-mode sample has a value
                    ' and shows it.
                    If CustomerID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property [IssueDateTime] As DateTime Implements ILKIssueViewModel.IssueDateTime
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                ' The string literal is converted implicitly to a DateTime when returned. Design
                ' mode and a missing model both produce that converted date.
                Return "01-Jan-2000"
            Else
                Dim val As DateTime = LKIssueModel.IssueDateTime
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueDateTime_Formatted] As String
        Get
            Dim val As String = ""
            ' UserGetFormattedValue is asked first with the key "IssueDateTime". Only when it
            ' returns False is the built-in pattern applied.
            If UserGetFormattedValue("IssueDateTime", val) = False Then
                ' The pattern "dd-MMM-yy" gives a two-digit day, the culture's abbreviated month
                ' name and a two-digit year, joined by hyphens. CurrentUICulture, not
                ' CurrentCulture, supplies the month names, so they follow the user-interface
                ' language.
                val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.IssueDateTime)
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueDateTime_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueDateTime", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueDateTime", "Issue Date Time")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueDateTime_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueDateTime")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing for a DateTime is DateTime.MinValue. An issue whose date was never
                    ' set, and so holds the default value, is hidden under Notspecified.
                    If IssueDateTime = Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same design-mode and missing-model handling as IssueDateTime, including the implicit
    ''' conversion of the date literal.
    ''' </summary>
    Public ReadOnly Property [LastUpdateDateTime] As DateTime Implements ILKIssueViewModel.LastUpdateDateTime
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "01-Jan-2000"
            Else
                Dim val As DateTime = LKIssueModel.LastUpdateDateTime
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [LastUpdateDateTime_Formatted] As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("LastUpdateDateTime", val) = False Then
                ' Uses the same pattern and culture as IssueDateTime_Formatted, so the two dates
                ' render alike unless a hook overrides one of them.
                val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastUpdateDateTime)
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [LastUpdateDateTime_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("LastUpdateDateTime", val) = False Then
                val = XperiosLanguage.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [LastUpdateDateTime_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LastUpdateDateTime")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with IssueDateTime, a default MinValue timestamp counts as unset and
                    ' hides the field.
                    If LastUpdateDateTime = Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property [IssueStatus] As String Implements ILKIssueViewModel.IssueStatus
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                ' The sample code "A" is one of the codes IssueStatus_Formatted recognises, so in
                ' design mode the formatted status reads "Awaiting Software Release".
                Return "A"
            Else
                Dim val As String = LKIssueModel.IssueStatus
                Return val
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored one-letter status code into display text unless UserGetFormattedValue
    ''' supplies its own text for the key "IssueStatus". The texts are literals and are not passed
    ''' through XperiosLanguage the way the labels are.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_Formatted] As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("IssueStatus", val) = False Then
                ' Handles a null code before the Select, so a model with no status yields an empty
                ' string.
                If IssueStatus Is Nothing Then
                    val = ""
                Else
                    ' Codes are matched exactly as listed. For example "R" gives "Resolved" and
                    ' "W" gives "Awaiting Development". Any unlisted code, such as "X", reaches
                    ' Case Else and gives an empty string.
                    Select Case IssueStatus
                        Case "A"
                            val = "Awaiting Software Release"
                        Case "C"
                            val = "Closed"
                        Case "D"
                            val = "InDevelopment"
                        Case "F"
                            val = "Feature Request"
                        Case "H"
                            val = "With Help Desk"
                        Case "N"
                            val = "RequiresConsultation"
                        Case "R"
                            val = "Resolved"
                        Case "T"
                            val = "With A Team"
                        Case "U"
                            val = "With User"
                        Case "W"
                            val = "Awaiting Development"
                        Case Else
                            val = ""
                    End Select
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueStatus_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueStatus", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueStatus", "Issue Status")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueStatus_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a null or empty code hides the field under Notspecified. An
                    ' unrecognised code still shows the field, even though its formatted text is
                    ' empty.
                    If IssueStatus = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The per-option visibility properties here and below do not look at the current IssueStatus.
    ''' Each asks the hook under its own "IssueStatus_" key and shows the option when nothing is
    ''' specified.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_AwaitRelease_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_AwaitRelease")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_Closed", independent of the other option keys, so one option can be
    ''' hidden without affecting the rest.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_Closed_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_Closed")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Uses the key "IssueStatus_InDevelopment". Because only Hide returns False, an unconfigured
    ''' option stays visible.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_InDevelopment_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_InDevelopment")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_FeatureRequest". Its result depends only on the hook and never on the
    ''' issue data.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_FeatureRequest_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_FeatureRequest")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_HelpDesk"; it follows the same three-way rule as the other options.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_HelpDesk_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_HelpDesk")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_RequiresConsultation"; Notspecified and Show both return True.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_RequiresConsultation_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_RequiresConsultation")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_Resolved". It does not consult ResolvedDate or the current status code.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_Resolved_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_Resolved")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_WithTeam"; it is independent of IssueTeam and IssueTeamDsc.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_WithTeam_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_WithTeam")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_WithUser"; it is evaluated afresh on every read because nothing is
    ''' cached.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_WithUser_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_WithUser")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed "IssueStatus_AwaitingDevelopment", the last of the per-option visibility properties.
    ''' </summary>
    Public ReadOnly Property [IssueStatus_AwaitingDevelopment_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueStatus_AwaitingDevelopment")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable GUID, so the getter never returns an empty value. Design mode or a missing
    ''' model yields the fixed parsed GUID.
    ''' </summary>
    Public ReadOnly Property [IssueSeverity] As Guid Implements ILKIssueViewModel.IssueSeverity
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim val As Guid = LKIssueModel.IssueSeverity
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueSeverity_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueSeverity", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueSeverity_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueSeverity")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the nullable ID fields, severity has no unset test here. Under
                    ' Notspecified it is shown whatever GUID it holds.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows the same three-outcome nullable pattern as CustomerID: a fixed GUID, the model's
    ''' value, or an empty Guid?.
    ''' </summary>
    Public ReadOnly Property [IssueClassification] As Guid? Implements ILKIssueViewModel.IssueClassification
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKIssueModel IsNot Nothing) Then
                    If LKIssueModel.IssueClassification.HasValue = True Then
                        Dim val As Guid? = LKIssueModel.IssueClassification
                        Return val
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueClassification_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueClassification", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueClassification_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueClassification")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hides the classification under Notspecified only when the model has no
                    ' classification value.
                    If IssueClassification Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same nullable pattern. A team is optional on the model, so an empty Guid? is a normal
    ''' result.
    ''' </summary>
    Public ReadOnly Property [IssueTeam] As Guid? Implements ILKIssueViewModel.IssueTeam
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKIssueModel IsNot Nothing) Then
                    If LKIssueModel.IssueTeam.HasValue = True Then
                        Dim val As Guid? = LKIssueModel.IssueTeam
                        Return val
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueTeam_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueTeam", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueTeam_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueTeam")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An issue with no team hides the field under Notspecified; design mode always
                    ' has the sample GUID and shows it.
                    If IssueTeam Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same nullable pattern, reading RaisedByZendevioID from the model.
    ''' </summary>
    Public ReadOnly Property [RaisedByZendevioID] As Guid? Implements ILKIssueViewModel.RaisedByZendevioID
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKIssueModel IsNot Nothing) Then
                    If LKIssueModel.RaisedByZendevioID.HasValue = True Then
                        Dim val As Guid? = LKIssueModel.RaisedByZendevioID
                        Return val
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property [RaisedByZendevioID_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("RaisedByZendevioID", val) = False Then
                val = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [RaisedByZendevioID_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RaisedByZendevioID")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the model holds no value for this ID.
                    If RaisedByZendevioID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns the model's text as stored, which may be Nothing. The visibility rule below treats
    ''' Nothing as empty.
    ''' </summary>
    Public ReadOnly Property [RaisedByName] As String Implements ILKIssueViewModel.RaisedByName
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(RaisedByName Value)"
            Else
                Dim val As String = LKIssueModel.RaisedByName
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [RaisedByName_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("RaisedByName", val) = False Then
                val = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [RaisedByName_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RaisedByName")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing or "" hides the name under Notspecified, because of Visual Basic's
                    ' string equality with "".
                    If RaisedByName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns the stored text unchanged; no validation or formatting is applied here.
    ''' </summary>
    Public ReadOnly Property [RaisedByEmail] As String Implements ILKIssueViewModel.RaisedByEmail
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(RaisedByEmail Value)"
            Else
                Dim val As String = LKIssueModel.RaisedByEmail
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [RaisedByEmail_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("RaisedByEmail", val) = False Then
                val = XperiosLanguage.GetLanguageString("RaisedByEmail", "Raised By Email")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [RaisedByEmail_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RaisedByEmail")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hides an empty or null email under Notspecified; Show from the hook displays
                    ' it even when it is empty.
                    If RaisedByEmail = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable GUID, read directly from the model outside design mode.
    ''' </summary>
    Public ReadOnly Property [IssueArea] As Guid Implements ILKIssueViewModel.IssueArea
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim val As Guid = LKIssueModel.IssueArea
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueArea_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueArea", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueArea_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueArea")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The area is shown under Notspecified without any value test, as with
                    ' severity.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. Design mode or a missing model returns the literal converted to a date, so
    ''' the sample always has a value; a loaded model may return an empty Date?.
    ''' </summary>
    Public ReadOnly Property [ResolvedDate] As Date? Implements ILKIssueViewModel.ResolvedDate
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "01-Jan-2000"
            Else
                If (LKIssueModel IsNot Nothing) Then
                    ' Parsed as (ResolvedDate Is Nothing) = False, because Is and = share a
                    ' precedence level and evaluate left to right. It is therefore True only when
                    ' the model holds a date.
                    If LKIssueModel.ResolvedDate Is Nothing = False Then
                        Dim val As Date? = LKIssueModel.ResolvedDate
                        Return val
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property [ResolvedDate_Formatted] As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("ResolvedDate", val) = False Then
                ' An unresolved issue leaves val as "". The formatted text is then empty rather
                ' than a formatted default date.
                If ResolvedDate.HasValue = True Then
                    ' Passing the nullable boxes the underlying Date when one is present, so
                    ' "dd-MMM-yy" formats it exactly as it does the other dates.
                    val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResolvedDate)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [ResolvedDate_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("ResolvedDate", val) = False Then
                val = XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [ResolvedDate_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ResolvedDate")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An issue without a resolved date hides the field under Notspecified.
                    If ResolvedDate Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same nullable pattern, for the contact the issue is allocated to.
    ''' </summary>
    Public ReadOnly Property [AllocatedToContactID] As Guid? Implements ILKIssueViewModel.AllocatedToContactID
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKIssueModel IsNot Nothing) Then
                    If LKIssueModel.AllocatedToContactID.HasValue = True Then
                        Dim val As Guid? = LKIssueModel.AllocatedToContactID
                        Return val
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property [AllocatedToContactID_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("AllocatedToContactID", val) = False Then
                val = XperiosLanguage.GetLanguageString("AllocatedToContactID", "Allocated To Contact ID")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [AllocatedToContactID_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AllocatedToContactID")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when no contact is allocated.
                    If AllocatedToContactID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Byte in the range 0 to 255. Design mode or a missing model yields 1.
    ''' </summary>
    Public ReadOnly Property [Rating] As Byte Implements ILKIssueViewModel.Rating
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return 1
            Else
                Dim val As Byte = LKIssueModel.Rating
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [Rating_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Rating", val) = False Then
                val = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [Rating_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Rating")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified for any value, including 0. IssueNo, by contrast,
                    ' hides its zero value.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base Archive. Design mode or a missing model reports the issue as not
    ''' archived.
    ''' </summary>
    Public Overrides ReadOnly Property [Archive] As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return False
            Else
                Dim val As Boolean = LKIssueModel.Archive
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [Archive_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Archive", val) = False Then
                val = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [Archive_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive is shown under Notspecified whether the flag is True or False.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The description text comes from the model alongside the IssueSeverity GUID. This property
    ''' does not derive it from the GUID.
    ''' </summary>
    Public ReadOnly Property [IssueSeverityDsc] As String Implements ILKIssueViewModel.IssueSeverityDsc
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(IssueSeverityDsc Value)"
            Else
                Dim val As String = LKIssueModel.IssueSeverityDsc
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueSeverityDsc_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueSeverityDsc", val) = False Then
                ' The default text "Issue Severity" is the same as IssueSeverity_Label's, but the
                ' key differs, so each label can be overridden separately.
                val = XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueSeverityDsc_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueSeverityDsc")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or null description hides the field under Notspecified.
                    If IssueSeverityDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Byte read from the model; the design sample is 1.
    ''' </summary>
    Public ReadOnly Property [IssueSeverityImportance] As Byte Implements ILKIssueViewModel.IssueSeverityImportance
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return 1
            Else
                Dim val As Byte = LKIssueModel.IssueSeverityImportance
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueSeverityImportance_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueSeverityImportance", val) = False Then
                val = XperiosLanguage.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueSeverityImportance_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueSeverityImportance")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified for any value, including 0.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The area description is read from the model as stored; design mode returns the placeholder
    ''' text.
    ''' </summary>
    Public ReadOnly Property [IssueAreaDsc] As String Implements ILKIssueViewModel.IssueAreaDsc
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(IssueAreaDsc Value)"
            Else
                Dim val As String = LKIssueModel.IssueAreaDsc
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueAreaDsc_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueAreaDsc", val) = False Then
                ' Shares the default text "Issue Area" with IssueArea_Label but uses its own key
                ' "IssueAreaDsc".
                val = XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueAreaDsc_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueAreaDsc")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the description is Nothing or "".
                    If IssueAreaDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The classification text from the model. It is independent of whether IssueClassification
    ''' holds a value.
    ''' </summary>
    Public ReadOnly Property [IssueClassificationDsc] As String Implements ILKIssueViewModel.IssueClassificationDsc
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(IssueClassificationDsc Value)"
            Else
                Dim val As String = LKIssueModel.IssueClassificationDsc
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueClassificationDsc_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueClassificationDsc", val) = False Then
                ' Same default text as IssueClassification_Label, with the separate key
                ' "IssueClassificationDsc".
                val = XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueClassificationDsc_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueClassificationDsc")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An issue with no classification text hides it under Notspecified.
                    If IssueClassificationDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The team text is read from the model; design mode returns the placeholder.
    ''' </summary>
    Public ReadOnly Property [IssueTeamDsc] As String Implements ILKIssueViewModel.IssueTeamDsc
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(IssueTeamDsc Value)"
            Else
                Dim val As String = LKIssueModel.IssueTeamDsc
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [IssueTeamDsc_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("IssueTeamDsc", val) = False Then
                ' Uses its own key "IssueTeamDsc" with the default text "Issue Team".
                val = XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [IssueTeamDsc_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueTeamDsc")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the team text is empty or null.
                    If IssueTeamDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Foriegn Properties"
    ''' <summary>
    ''' Read from the model like the other values; design mode or a missing model returns the
    ''' placeholder string in the literal.
    ''' </summary>
    Public ReadOnly Property [CustomerName] As String Implements ILKIssueViewModel.CustomerName
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(ContactName Value)"
            Else
                Dim val As String = LKIssueModel.CustomerName
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [CustomerName_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("CustomerName", val) = False Then
                ' Label key "CustomerName" with the default text "Customer Name".
                val = XperiosLanguage.GetLanguageString("CustomerName", "Customer Name")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [CustomerName_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerName")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty customer name hides the field. In design mode
                    ' the placeholder is non-empty, so it shows.
                    If CustomerName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The allocated person's name, read from the model; it may be Nothing when nobody is
    ''' allocated.
    ''' </summary>
    Public ReadOnly Property [AllocatedToName] As String Implements ILKIssueViewModel.AllocatedToName
        Get
            If (Bootstrapper.IsDesignMode = True) OrElse (LKIssueModel Is Nothing) Then
                Return "(AllocatedToName Value)"
            Else
                Dim val As String = LKIssueModel.AllocatedToName
                Return val
            End If
        End Get
    End Property
    Public ReadOnly Property [AllocatedToName_Label] As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("AllocatedToName", val) = False Then
                ' Label key "AllocatedToName" with the default text "Allocated To Name".
                val = XperiosLanguage.GetLanguageString("AllocatedToName", "Allocated To Name")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property [AllocatedToName_Visible] As Boolean
        Get
            Dim cvis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AllocatedToName")
            Select Case cvis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the name is Nothing or "".
                    If AllocatedToName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Overrides the base display name. The base GetDisplayName is preferred, and the issue summary
    ''' is used when that is empty.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim val = GetDisplayName()
            ' The comparison with "" also catches Nothing. In design mode the fallback is the
            ' summary's placeholder text, and with no model the same placeholder applies.
            If (val = "") Then val = Me.IssueSummary
            Return val
        End Get
    End Property
    ''' <summary>
    ''' Loads the issue with the given ID only when no model is held yet. Both the already-loaded
    ''' path and a successful load return a new, default ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)

        ' Any existing model short-circuits the call, even one with a different ID, so asking for
        ' another issue does not reload. LKIssueModel must be set to Nothing first to force a
        ' fresh lookup.
        If (Me.LKIssueModel IsNot Nothing) Then Return New ServerReplyContext

        'attempt to load the issue...
        Dim params As New Xperios.DataProxy.IssueProxy
        ' A new proxy is created per call, and the lookup is awaited before anything else on this
        ' object changes.
        Dim results As ServerLKModelReplyContext(Of LKIssueModel) = Await params.IssueLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model is left as it was,
        ' which is still Nothing on this path.
        If results.Success = False Then Return results.ToServerReplyContext()
        ' Assigning through the property stores the model in the base class and raises the
        ' LKIssueModel change notification.
        Me.LKIssueModel = results.Model

        ' Callers receive the same kind of default reply here as on the early-return path, so the
        ' result alone does not tell them whether a load took place.
        Return New ServerReplyContext
    End Function
End Class
