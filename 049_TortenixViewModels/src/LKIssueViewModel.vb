' Wraps one issue record held in LKIssueModel and exposes each of its fields to a view as
' read-only properties. Each field has a companion caption (_Label) and show/hide flag (_Visible),
' and the date and status fields also have a display string (_Formatted). Every value getter reads
' the model on each call, but returns fixed placeholder values while Bootstrapper.isDesignMode is
' set or no model has been assigned. Captions, visibility and formatting first ask
' UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue for an override, and only
' then fall back to language-table strings or the rules written here. Real data appears only after
' GetItem succeeds or LKIssueModel is assigned directly; until then every getter shows its
' placeholder.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

''' <summary>
''' Only the raw value properties are bound to ILKIssueViewModel. The _Label, _Visible and
''' _Formatted companions are public members of this class alone, so code holding the interface
''' cannot reach them. ID, Archive, AbbrvDsc and DisplayName override base members, so reads made
''' through the LKBaseViewModel type get this issue's values.
''' </summary>
Public Class LKIssueViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueViewModel

#Region "Constructors"
#End Region

#Region "Model"
    ''' <summary>
    ''' This is the only state the class holds, and every value getter reads it afresh on each call,
    ''' so replacing it (as GetItem does) changes all values at once. It is auto-implemented, so
    ''' assigning it raises no change notification of its own; nothing in this setter tells a bound
    ''' view to refresh.
    ''' </summary>
    Public Property LKIssueModel As LKIssueModel Implements ILKIssueViewModel.LKIssueModel

#End Region

#Region "Convenience Property Getters"
#End Region

#Region "Entity Property Getters"
    ''' <summary>
    ''' Returns the all-zero GUID in design mode or while no model is set, and otherwise the model's
    ''' ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The same two-part guard opens every value getter below. OrElse short-circuits, so
            ' LKIssueModel is never dereferenced when design mode is on, and a Nothing model
            ' yields the placeholder instead of a null-reference error.
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKIssueModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Captions are found in two steps. UserGetLabelDsc is asked first with the key "IssueID", and
    ''' only when it returns False is the language table consulted with the same key and "Issue ID"
    ''' as the default text. Every _Label member below follows this pattern, with its own key and
    ''' default.
    ''' </summary>
    Public ReadOnly Property IssueID_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueID", ov) Then
                ' Whatever GetLanguageString returns is used as it stands; nothing here checks it
                ' for an empty result.
                ov = Language.GetLanguageString("IssueID", "Issue ID")
            End If
            Return ov
        End Get
    End Property

    ''' <summary>
    ''' Maps the result of UserCodeCheckVisibility for this key to a flag. AlwaysHide and AlwaysShow
    ''' decide outright. HideWhenNotOverridden hides only when the field's value counts as empty,
    ''' and this non-nullable GUID has no such test, so it behaves like AlwaysShow here.
    ''' </summary>
    Public ReadOnly Property IssueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    Return True
            End Select
            ' Reached for any enum value not named above, so an unrecognised setting hides the
            ' field rather than showing it. Every _Visible member ends the same way.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' In design mode or with no model, this returns a bracketed placeholder that names the
    ''' property. A loaded model's summary is passed through unchanged, including Nothing.
    ''' </summary>
    Public ReadOnly Property IssueSummary As String Implements ILKIssueViewModel.IssueSummary
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(IssueSummary Value)"
            Else
                Return LKIssueModel.IssueSummary
            End If
        End Get
    End Property
    Public ReadOnly Property IssueSummary_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueSummary", ov) Then
                ov = Language.GetLanguageString("IssueSummary", "Issue Summary")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueSummary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSummary")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' VB's = on strings treats Nothing as equal to "", so a summary that is
                    ' Nothing or empty hides the field. Text made only of spaces is not equal to
                    ' "" and stays visible.
                    If IssueSummary = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The placeholder number is 1 rather than 0, which matters for IssueNo_Visible below.
    ''' </summary>
    Public ReadOnly Property IssueNo As Integer Implements ILKIssueViewModel.IssueNo
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return 1
            Else
                Return LKIssueModel.IssueNo
            End If
        End Get
    End Property
    Public ReadOnly Property IssueNo_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueNo", ov) Then
                ov = Language.GetLanguageString("IssueNo", "Issue No")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Zero is the only value treated as missing, and negative numbers still show.
                    ' Because the design-mode and unloaded value is 1, the field is visible before
                    ' any model is loaded.
                    If IssueNo = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Design mode and the unloaded state return a non-null GUID here, not Nothing. For a loaded
    ''' model the value is copied across only when HasValue, and otherwise Nothing is returned, so a
    ''' null in the model stays null in the view. IssueClassification, IssueTeam, RaisedByZendevioID
    ''' and AllocatedToZendevioID follow the same pattern.
    ''' </summary>
    Public ReadOnly Property CustomerID As Guid? Implements ILKIssueViewModel.CustomerID
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' HasValue is tested before .Value, so a null model field never reaches .Value,
                ' which would throw on an empty Nullable.
                If LKIssueModel.CustomerID.HasValue Then
                    Return LKIssueModel.CustomerID.Value
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("CustomerID", ov) Then
                ov = Language.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Only Nothing hides the field. The placeholder is a real GUID, so the field
                    ' is visible in design mode and before loading, and it hides only for a loaded
                    ' model whose CustomerID is null.
                    If CustomerID Is Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The design-mode and unloaded value is a fixed placeholder date, parsed by CDate from a text
    ''' literal.
    ''' </summary>
    Public ReadOnly Property IssueDateTime As Date Implements ILKIssueViewModel.IssueDateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return LKIssueModel.IssueDateTime
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue may supply the display text. Otherwise the date is formatted as
    ''' dd-MMM-yy: a two-digit day, the abbreviated month name and a two-digit year. The time of day
    ''' is dropped. Because CurrentUICulture is used rather than CurrentCulture, month names follow
    ''' the interface language, not the regional format settings.
    ''' </summary>
    Public ReadOnly Property IssueDateTime_Formatted As String
        Get
            Dim ov As String = ""

            If Not UserGetFormattedValue("IssueDateTime", ov) Then
                ov = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueDateTime)
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueDateTime", ov) Then
                ov = Language.GetLanguageString("IssueDateTime", "Issue Date Time")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueDateTime")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Comparing a Date with Nothing compares it with Date.MinValue, the type's
                    ' default. Only a date left at that default hides, and the placeholder date is
                    ' not it, so the field shows in design mode.
                    If IssueDateTime = Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same guard and placeholder date as IssueDateTime. The result is a non-nullable Date, so a
    ''' model without a real update time still yields some Date value here.
    ''' </summary>
    Public ReadOnly Property LastUpdateDateTime As Date Implements ILKIssueViewModel.LastUpdateDateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return LKIssueModel.LastUpdateDateTime
            End If
        End Get
    End Property
    Public ReadOnly Property LastUpdateDateTime_Formatted As String
        Get
            Dim ov As String = ""

            If Not UserGetFormattedValue("LastUpdateDateTime", ov) Then
                ' Same culture and pattern as IssueDateTime_Formatted, so both dates render alike
                ' unless UserGetFormattedValue overrides one of them.
                ov = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastUpdateDateTime)
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("LastUpdateDateTime", ov) Then
                ov = Language.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastUpdateDateTime")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Uses the same Date.MinValue test as IssueDateTime_Visible.
                    If LastUpdateDateTime = Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The placeholder "A" is one of the codes IssueStatus_Formatted translates, so the formatted
    ''' status also shows text on a design surface.
    ''' </summary>
    Public ReadOnly Property IssueStatus As String Implements ILKIssueViewModel.IssueStatus
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "A"
            Else
                Return LKIssueModel.IssueStatus
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the single-letter status code into readable text, unless UserGetFormattedValue
    ''' supplies it first. Each of the six known codes has its own language key with an English
    ''' default. For example, "R" looks up "Resolved_Label" and falls back to "Resolved".
    ''' </summary>
    Public ReadOnly Property IssueStatus_Formatted As String
        Get
            Dim ov As String = ""

            If Not UserGetFormattedValue("IssueStatus", ov) Then
                If IssueStatus Is Nothing Then
                    ov = ""
                Else
                    Select Case IssueStatus
                        Case "A"
                            ov = Language.GetLanguageString("AwaitingRelease_Label", "Awaiting Software Release")
                        Case "C"
                            ov = Language.GetLanguageString("Closed_Label", "Closed")
                        Case "H"
                            ov = Language.GetLanguageString("WithHelpDesk_Label", "With Help Desk")
                        Case "R"
                            ov = Language.GetLanguageString("Resolved_Label", "Resolved")
                        Case "T"
                            ov = Language.GetLanguageString("WithTechTeam_Label", "With Technical Team")
                        Case "U"
                            ov = Language.GetLanguageString("WithUser_Label", "With User")
                        ' Any code outside the six above, including "", yields "" rather than the
                        ' raw code, so an unrecognised status appears blank.
                        Case Else
                            ov = ""
                    End Select
                End If
            End If
            ' A Nothing status also ends here with "", so this property never returns Nothing
            ' unless the override hook sets ov to Nothing.
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueStatus_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueStatus", ov) Then
                ov = Language.GetLanguageString("IssueStatus", "Issue Status")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueStatus")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Empty and Nothing codes both hide the field, by VB string equality. An
                    ' unrecognised code still shows the field, even though its formatted text is
                    ' blank.
                    If IssueStatus = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable, unlike the other GUID references, so a loaded model always supplies some
    ''' value.
    ''' </summary>
    Public ReadOnly Property IssueSeverity As Guid Implements ILKIssueViewModel.IssueSeverity
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKIssueModel.IssueSeverity
            End If
        End Get
    End Property
    Public ReadOnly Property IssueSeverity_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueSeverity", ov) Then
                ov = Language.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' There is no emptiness test for this non-nullable GUID, so
                    ' HideWhenNotOverridden shows it exactly as AlwaysShow does.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows the nullable pattern described at CustomerID: a non-null placeholder, and Nothing
    ''' only for a loaded model with no value.
    ''' </summary>
    Public ReadOnly Property IssueClassification As Guid? Implements ILKIssueViewModel.IssueClassification
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKIssueModel.IssueClassification.HasValue Then
                    Return LKIssueModel.IssueClassification.Value
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property IssueClassification_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueClassification", ov) Then
                ov = Language.GetLanguageString("IssueClassification", "Issue Classification")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueClassification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassification")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Hides only a loaded model's null classification, because the placeholder is
                    ' non-null.
                    If IssueClassification Is Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same nullable-GUID pattern as CustomerID and IssueClassification.
    ''' </summary>
    Public ReadOnly Property IssueTeam As Guid? Implements ILKIssueViewModel.IssueTeam
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKIssueModel.IssueTeam.HasValue Then
                    Return LKIssueModel.IssueTeam.Value
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueTeam", ov) Then
                ov = Language.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueTeam_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeam")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' As with the other Guid? fields, only a genuine null from a loaded model
                    ' hides this.
                    If IssueTeam Is Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same nullable-GUID pattern; the placeholder keeps the field visible before loading.
    ''' </summary>
    Public ReadOnly Property RaisedByZendevioID As Guid? Implements ILKIssueViewModel.RaisedByZendevioID
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKIssueModel.RaisedByZendevioID.HasValue Then
                    Return LKIssueModel.RaisedByZendevioID.Value
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RaisedByZendevioID_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("RaisedByZendevioID", ov) Then
                ov = Language.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property RaisedByZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByZendevioID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    If RaisedByZendevioID Is Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The placeholder names the property. A loaded value is passed through unchanged, including
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property RaisedByName As String Implements ILKIssueViewModel.RaisedByName
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(RaisedByName Value)"
            Else
                Return LKIssueModel.RaisedByName
            End If
        End Get
    End Property
    Public ReadOnly Property RaisedByName_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("RaisedByName", ov) Then
                ov = Language.GetLanguageString("RaisedByName", "Raised By Name")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property RaisedByName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Nothing and "" both hide the field under HideWhenNotOverridden.
                    If RaisedByName = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable like IssueSeverity, and its visibility likewise has no emptiness test.
    ''' </summary>
    Public ReadOnly Property IssueArea As Guid Implements ILKIssueViewModel.IssueArea
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKIssueModel.IssueArea
            End If
        End Get
    End Property
    Public ReadOnly Property IssueArea_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueArea", ov) Then
                ov = Language.GetLanguageString("IssueArea", "Issue Area")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueArea")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This is the only nullable date. An unresolved loaded issue gives Nothing rather than
    ''' Date.MinValue, which lets the _Formatted and _Visible members below treat it as absent.
    ''' Design mode and the unloaded state still return the placeholder date.
    ''' </summary>
    Public ReadOnly Property ResolvedDate As Date? Implements ILKIssueViewModel.ResolvedDate
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKIssueModel.ResolvedDate.HasValue Then
                    Return LKIssueModel.ResolvedDate.Value
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same dd-MMM-yy pattern and UI culture as the other dates, but only applied when a date
    ''' exists.
    ''' </summary>
    Public ReadOnly Property ResolvedDate_Formatted As String
        Get
            Dim ov As String = ""

            If Not UserGetFormattedValue("ResolvedDate", ov) Then
                ' When there is no date, ov keeps its initial "", so an unresolved issue shows
                ' blank text instead of a formatted default date. ResolvedDate is read twice here,
                ' and each read runs its getter again.
                If ResolvedDate.HasValue Then
                    ov = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResolvedDate)
                End If
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property ResolvedDate_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("ResolvedDate", ov) Then
                ov = Language.GetLanguageString("ResolvedDate", "Resolved Date")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property ResolvedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResolvedDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Is Nothing on a Date? is true only when HasValue is False. The design-mode
                    ' date is a value, so the field shows there.
                    If ResolvedDate Is Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AllocatedToZendevioID As Guid? Implements ILKIssueViewModel.AllocatedToZendevioID
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKIssueModel.AllocatedToZendevioID.HasValue Then
                    Return LKIssueModel.AllocatedToZendevioID.Value
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToZendevioID_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("AllocatedToZendevioID", ov) Then
                ov = Language.GetLanguageString("AllocatedToZendevioID", "Allocated To Zendevio ID")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property AllocatedToZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToZendevioID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    If AllocatedToZendevioID Is Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' As a Byte, the value can only be 0 to 255. The placeholder is 1.
    ''' </summary>
    Public ReadOnly Property Rating As Byte Implements ILKIssueViewModel.Rating
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return 1
            Else
                Return LKIssueModel.Rating
            End If
        End Get
    End Property
    Public ReadOnly Property Rating_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("Rating", ov) Then
                ov = Language.GetLanguageString("Rating", "Rating")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property Rating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' There is no zero test, so a rating of 0 is still shown under
                    ' HideWhenNotOverridden.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base flag. It returns False in design mode and before loading, so reads
    ''' through the base type see an unloaded view model as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return False
            Else
                Return LKIssueModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("Archive", ov) Then
                ov = Language.GetLanguageString("Archive", "Archive")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Archive is a Boolean with no emptiness rule, so a False value stays visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Comes from the model as text beside the IssueSeverity GUID. This property does no lookup of
    ''' its own.
    ''' </summary>
    Public ReadOnly Property IssueSeverityDsc As String Implements ILKIssueViewModel.IssueSeverityDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(IssueSeverityDsc Value)"
            Else
                Return LKIssueModel.IssueSeverityDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption "Issue Severity" matches IssueSeverity_Label's default, but the key is
    ''' different, so the two captions can be given different text in the language table or through
    ''' UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property IssueSeverityDsc_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueSeverityDsc", ov) Then
                ov = Language.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    If IssueSeverityDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Byte with placeholder 1, read straight from the model like Rating.
    ''' </summary>
    Public ReadOnly Property IssueSeverityImportance As Byte Implements ILKIssueViewModel.IssueSeverityImportance
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return 1
            Else
                Return LKIssueModel.IssueSeverityImportance
            End If
        End Get
    End Property
    Public ReadOnly Property IssueSeverityImportance_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueSeverityImportance", ov) Then
                ov = Language.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityImportance")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' No emptiness test applies, so 0 still shows.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property IssueAreaDsc As String Implements ILKIssueViewModel.IssueAreaDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(IssueAreaDsc Value)"
            Else
                Return LKIssueModel.IssueAreaDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shares its default caption with IssueArea_Label but has its own key, as with the severity
    ''' pair.
    ''' </summary>
    Public ReadOnly Property IssueAreaDsc_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueAreaDsc", ov) Then
                ov = Language.GetLanguageString("IssueAreaDsc", "Issue Area")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueAreaDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Empty or Nothing text hides the field, even when the IssueArea GUID it sits
                    ' beside is set.
                    If IssueAreaDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property IssueClassificationDsc As String Implements ILKIssueViewModel.IssueClassificationDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(IssueClassificationDsc Value)"
            Else
                Return LKIssueModel.IssueClassificationDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same default caption as IssueClassification_Label, under a separate key.
    ''' </summary>
    Public ReadOnly Property IssueClassificationDsc_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueClassificationDsc", ov) Then
                ov = Language.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassificationDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Text-based check. A non-null IssueClassification with an empty description
                    ' still hides this field while IssueClassification_Visible shows.
                    If IssueClassificationDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property IssueTeamDsc As String Implements ILKIssueViewModel.IssueTeamDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(IssueTeamDsc Value)"
            Else
                Return LKIssueModel.IssueTeamDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same default caption as IssueTeam_Label, under a separate key.
    ''' </summary>
    Public ReadOnly Property IssueTeamDsc_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("IssueTeamDsc", ov) Then
                ov = Language.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property IssueTeamDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeamDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    If IssueTeamDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Text property with a bracketed placeholder, passed through unchanged once a model is loaded.
    ''' </summary>
    Public ReadOnly Property CustomerName As String Implements ILKIssueViewModel.CustomerName
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return LKIssueModel.CustomerName
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerName_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("CustomerName", ov) Then
                ov = Language.GetLanguageString("CustomerName", "Customer Name")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property CustomerName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Nothing and "" both hide the field, by VB string equality.
                    If CustomerName = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Text property with a bracketed placeholder, kept separate from the AllocatedToZendevioID
    ''' GUID.
    ''' </summary>
    Public ReadOnly Property AllocatedToName As String Implements ILKIssueViewModel.AllocatedToName
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueModel Is Nothing Then
                Return "(AllocatedToName Value)"
            Else
                Return LKIssueModel.AllocatedToName
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToName_Label As String
        Get
            Dim ov As String = ""

            If Not UserGetLabelDsc("AllocatedToName", ov) Then
                ov = Language.GetLanguageString("AllocatedToName", "Allocated To Name")
            End If
            Return ov
        End Get
    End Property

    Public ReadOnly Property AllocatedToName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNotOverridden
                    ' Nothing and "" hide the field, so an issue whose AllocatedToZendevioID is
                    ' set but whose name is empty still hides this one.
                    If AllocatedToName = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' GetAbbrv is tried first. When it gives "" (or Nothing, which = also treats as ""),
    ''' Core.CoreFunctions.GetAbbreviation abbreviates DisplayName instead. Because DisplayName
    ''' falls back to IssueSummary, an issue with no configured abbreviation or display name is
    ''' abbreviated from its summary, or from the summary placeholder before a model loads.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim ov As String = GetAbbrv()
            If ov = "" Then
                ov = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return ov
        End Get
    End Property

    ''' <summary>
    ''' A non-empty result from GetDisplayName wins. Otherwise the summary is used, so the display
    ''' name inherits IssueSummary's placeholder in design mode and can be Nothing when a loaded
    ''' summary is Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim ov As String = GetDisplayName()
            If ov = "" Then
                ov = IssueSummary
            End If
            Return ov
        End Get
    End Property
#End Region

#Region "Methods that CAN be run on View Model"

    ''' <summary>
    ''' Loads one issue through DataProxy.IssueProxy and, on success, replaces LKIssueModel with the
    ''' returned model. Inside this method the parameter ID shadows the ID property, so the lookup
    ''' uses the argument, not the current model's ID. On failure the proxy's reply is converted and
    ''' returned, and LKIssueModel is left untouched, so the view keeps showing whatever it showed
    ''' before.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        '//Load Item Data
        Dim dp As New DataProxy.IssueProxy
        ' The second argument is always False from this method. Any exception from the proxy is
        ' not caught here and reaches the awaiting caller, with LKIssueModel unchanged.
        Dim scm As Models.ServerLKModelReplyContext(Of Models.LKIssueModel) = Await dp.IssueLookupItemAsync(ID, False)
        ' Returning before the assignment below means a failed lookup never clears or half-updates
        ' the existing model.
        If Not scm.Success Then Return scm.ToServerReplyContext
        ' scm.Model is stored as given. If a successful reply carried Nothing, every getter falls
        ' back to its placeholder values.
        Me.LKIssueModel = scm.Model

        ' A successful load returns a newly constructed ServerReplyContext rather than
        ' scm.ToServerReplyContext, so the caller receives that type's default state, not the
        ' proxy's own reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function

#End Region

End Class
