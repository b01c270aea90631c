' Wraps one loaded exam session so that a view can read each field as a raw value, a label, a
' visibility flag and, for the dates, cost and status, a display string. Data enters through
' GetItem, which fetches the record by ID through a proxy and, on success, stores it in
' LKExamSessionModel. Every value property then reads through that one property, and the label,
' formatted and visibility properties read the value properties in turn, so no property here keeps
' its own copy and each read reflects the current model. Until a model is set, or in design mode,
' the value properties return fixed values, so bindings can be read before the first load. Labels,
' formats and visibility each ask a per-field hook, keyed by a field-name string, before falling
' back to a built-in default. DisplayName and AbbrvDsc chain their fallbacks down to the session
' description.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
''' <summary>
''' View model for one exam session. Each field is exposed as a value, a label, a visibility flag
''' and, for dates, cost and status, a formatted string.
''' </summary>
Public Class LKExamSessionViewModel
    Inherits LKBaseViewModel
    Implements ILKExamSessionViewModel

    ''' <summary>
    ''' The single source for every value property. While it is Nothing, each property returns its
    ''' fixed value, and the Request* flags, ImageExists and Archive are all False.
    ''' </summary>
    Property LKExamSessionModel As Models.LKExamSessionModel Implements ILKExamSessionViewModel.LKExamSessionModel

    ''' <summary>
    ''' Overrides the base ID so that the identity is read through LKExamSessionModel on each
    ''' access, behind the same design-mode and no-model guard as every value property. The value
    ''' changes as soon as GetItem assigns a new model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in design mode the model is never read. The null check
            ' keeps every property readable before GetItem has assigned a model.
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' Guid.Parse runs on every read of this branch, not once. The literal is
                ' well-formed, so this cannot throw. Editing it to text that is not a valid Guid
                ' would make the getter throw a FormatException in design mode and before any
                ' load.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Like every value property here, this reads the model on each access and keeps no
                ' copy of the value.
                Return LKExamSessionModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for a key that has no value property of its own in this class. It is built the same
    ''' way as every other _Label property. Its English default is the same text as the
    ''' ExamSessionDsc default, so the two read alike unless a hook or a translation tells them
    ''' apart.
    ''' </summary>
    Public ReadOnly Property ExamSession_Label As String
        Get
            ' s starts empty, so if UserGetLabelDsc returns True without writing anything, the
            ' property returns an empty label rather than the language default.
            Dim s As String = ""
            ' Label rule shared by every _Label property. When UserGetLabelDsc returns True, the
            ' text it wrote into s is used unchanged. Otherwise the language lookup runs with the
            ' field key and the default English text.
            If UserGetLabelDsc("ExamSession", s) = False Then
                ' Each field passes the same key string here as it passes to UserGetLabelDsc,
                ' UserCodeCheckVisibility and, where present, UserGetFormattedValue, so one string
                ' identifies a field across all its helpers. Renaming a key means changing every
                ' occurrence for that field together.
                s = Language.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            ' Visibility rule shared by every _Visible property: Hidden gives False and Visible
            ' gives True. IfDsc gives True only when the field has a value. The field key passed
            ' here must match the one used for the label and formatted value.
            Select Case UserCodeCheckVisibility("ExamSession")
                ' Hidden and Visible are decided from the hook result alone, without reading the
                ' field, so they hold even before a model is loaded. Only the IfDsc branch looks
                ' at the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' No value property named ExamSession exists here, so IfDsc has nothing to
                    ' test and always shows the field.
                    Return True
                Case Else
                    ' Any visibility result outside the three handled values hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared Overloads. Besides being bound directly, this value feeds the IfDsc check below and
    ''' is the fallback for DisplayName, which in turn feeds AbbrvDsc, so a change here alters all
    ''' three.
    ''' </summary>
    Public Overloads ReadOnly Property ExamSessionDsc As String Implements ILKExamSessionViewModel.ExamSessionDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' The fixed text is not empty, so before a load ExamSessionDsc_Visible under IfDsc
                ' is True, and DisplayName shows this text whenever GetDisplayName returns empty.
                Return "(ExamSessionDsc Value)"
            Else
                ' The model's text is passed on unchanged and may be Nothing. IfDsc treats Nothing
                ' as empty, and DisplayName then returns Nothing as well.
                Return LKExamSessionModel.ExamSessionDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ExamSessionDsc", s) = False Then
                s = Language.GetLanguageString("ExamSessionDsc", "Exam Session")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ExamSessionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' In Visual Basic, comparing a string to "" with = is also True when the
                    ' string is Nothing. A null description and an empty one both hide the field
                    ' under IfDsc. The same rule applies to every string IfDsc check in this
                    ' class.
                    If ExamSessionDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returned as the model stores it. AbbrvDsc does not use this code; its text comes from
    ''' GetAbbrv or from DisplayName.
    ''' </summary>
    Public ReadOnly Property ExamSessionCode As String Implements ILKExamSessionViewModel.ExamSessionCode
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' Each string fallback names its own property in parentheses, so unloaded bindings
                ' show which field they belong to.
                Return "(ExamSessionCode Value)"
            Else
                Return LKExamSessionModel.ExamSessionCode
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ExamSessionCode", s) = False Then
                s = Language.GetLanguageString("ExamSessionCode", "Exam Session Code")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ExamSessionCode_Visible As Boolean
        Get
            ' Code and description are tested separately, so under IfDsc either one can show while
            ' the other is hidden.
            Select Case UserCodeCheckVisibility("ExamSessionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If ExamSessionCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so the model value is returned directly. ActivitySection, ActivityLevel
    ''' and AdditionalInformationForm differ: they check HasValue first.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKExamSessionViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' Every Guid and nullable Guid property here parses this same literal before a
                ' load, so in design mode they all compare equal to one another.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionModel.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType", s) = False Then
                s = Language.GetLanguageString("ServiceType", "Service Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' A non-nullable Guid has no "unset" test here, so IfDsc always shows the
                    ' field. The same holds for the other Guid and Boolean fields that return True
                    ' under IfDsc.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' StartDate, EndDate, OpenDate and CloseDate share one pattern: a raw Date from the model, a
    ''' _Formatted string, a label, and a Date.MinValue test under IfDsc.
    ''' </summary>
    Public ReadOnly Property StartDate As Date Implements ILKExamSessionViewModel.StartDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' The fixed text is converted to Date on return by Visual Basic's implicit
                ' conversion. If it is changed to text that cannot be parsed as a date, reading
                ' this property throws. The other date properties follow the same rule.
                Return "01-Jan-2000"
            Else
                ' The stored date is returned with no time zone or Kind adjustment, so the
                ' formatted day is whatever calendar day the value holds.
                Return LKExamSessionModel.StartDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads StartDate, so before a model is loaded it formats the fixed date rather than returning
    ''' empty. The pattern has no time part, so two values on the same day give the same text. The
    ''' two-digit year cannot tell centuries apart.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim s As String = ""
            ' A user-configured format replaces the culture-based date format entirely, when
            ' UserGetFormattedValue returns True.
            If UserGetFormattedValue("StartDate", s) = False Then
                ' When no user format is configured, dates use the "dd-MMM-yy" pattern with
                ' CurrentUICulture. The result is a two-digit day, the culture's abbreviated month
                ' name and a two-digit year, joined by hyphens. The month abbreviation follows the
                ' UI language.
                s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("StartDate", s) = False Then
                s = Language.GetLanguageString("StartDate", "Start Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            ' IfDsc compares StartDate itself, not StartDate_Formatted, so a hook that formats the
            ' date as empty text does not hide the field.
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' Date.MinValue is the "no date" marker for IfDsc. Any other date, including
                    ' the fixed design-mode value, shows the field.
                    If StartDate = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' EndDate is read, formatted and tested on its own. Nothing in this class compares it with
    ''' StartDate, so both are shown exactly as the model holds them.
    ''' </summary>
    Public ReadOnly Property EndDate As Date Implements ILKExamSessionViewModel.EndDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' Same fixed value as StartDate, so in design mode the two dates are equal.
                Return "01-Jan-2000"
            Else
                Return LKExamSessionModel.EndDate
            End If
        End Get
    End Property
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("EndDate", s) = False Then
                ' Same culture and pattern as StartDate_Formatted. The four date _Formatted
                ' properties differ only in the field they read and the key they pass to the hook.
                s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("EndDate", s) = False Then
                s = Language.GetLanguageString("EndDate", "End Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' A loaded EndDate equal to Date.MinValue hides the field under IfDsc.
                    ' EndDate_Formatted has no such test, so it still produces text for that value
                    ' if it is read directly.
                    If EndDate = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A separate description from ExamSessionDsc. DisplayName and AbbrvDsc never fall back to this
    ''' field.
    ''' </summary>
    Public ReadOnly Property FullDsc As String Implements ILKExamSessionViewModel.FullDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "(FullDsc Value)"
            Else
                Return LKExamSessionModel.FullDsc
            End If
        End Get
    End Property
    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("FullDsc", s) = False Then
                s = Language.GetLanguageString("FullDsc", "Full")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If FullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Handled like the other strings: fixed text before a load, model text afterwards, and hidden
    ''' under IfDsc only when empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Audience As String Implements ILKExamSessionViewModel.Audience
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "(Audience Value)"
            Else
                Return LKExamSessionModel.Audience
            End If
        End Get
    End Property
    Public ReadOnly Property Audience_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Audience", s) = False Then
                s = Language.GetLanguageString("Audience", "Audience")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If Audience = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivitySection As Guid? Implements ILKExamSessionViewModel.ActivitySection
        Get
            ' In design mode, or before a model is set, this returns a Guid rather than Nothing.
            ' IfDsc visibility for this field is therefore True in that state. Once a model is
            ' loaded, a model value without HasValue comes back as Nothing.
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' The Guid widens implicitly to a Guid? that has a value. Returning Nothing here
                ' instead would make ActivitySection_Visible False under IfDsc in design mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKExamSessionModel.ActivitySection.HasValue Then
                    ' Returns the model's nullable value as it is, so HasValue on the result
                    ' matches the model.
                    Return LKExamSessionModel.ActivitySection
                Else
                    ' Nothing becomes a Guid? with no value, which is exactly what the Is Nothing
                    ' test in ActivitySection_Visible checks for.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ActivitySection", s) = False Then
                s = Language.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' For nullable Guids, IfDsc hides the field only when no value is set. Any
                    ' Guid that is present counts as visible.
                    If ActivitySection Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable handling as ActivitySection: the model's value when it has one, Nothing when
    ''' it does not, and the fixed Guid before a load.
    ''' </summary>
    Public ReadOnly Property ActivityLevel As Guid? Implements ILKExamSessionViewModel.ActivityLevel
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKExamSessionModel.ActivityLevel.HasValue Then
                    Return LKExamSessionModel.ActivityLevel
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ActivityLevel", s) = False Then
                s = Language.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' Reads ActivityLevel again rather than the model, so the design-mode value
                    ' counts as present and the field shows.
                    If ActivityLevel Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free text returned as stored. No trimming is done, so a value made only of spaces is not
    ''' equal to an empty string and shows under IfDsc.
    ''' </summary>
    Public ReadOnly Property MinimumRequirements As String Implements ILKExamSessionViewModel.MinimumRequirements
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "(MinimumRequirements Value)"
            Else
                Return LKExamSessionModel.MinimumRequirements
            End If
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("MinimumRequirements", s) = False Then
                s = Language.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If MinimumRequirements = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same string pattern as MinimumRequirements. Under Visible the field shows even when its text
    ''' is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Instructions As String Implements ILKExamSessionViewModel.Instructions
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "(Instructions Value)"
            Else
                Return LKExamSessionModel.Instructions
            End If
        End Get
    End Property
    Public ReadOnly Property Instructions_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Instructions", s) = False Then
                s = Language.GetLanguageString("Instructions", "Instructions")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If Instructions = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Decimal, so amounts are held exactly, and the zero test in Cost_Visible is an exact
    ''' comparison with no rounding tolerance.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal Implements ILKExamSessionViewModel.Cost
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' Returns 1 in design mode or when no model is loaded, so Cost_Visible under IfDsc
                ' reports True in that state.
                Return 1
            Else
                Return LKExamSessionModel.Cost
            End If
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim s As String = ""
            ' A hook that returns True supplies the whole text, so the currency symbol and decimal
            ' places then come only from the hook.
            If UserGetFormattedValue("Cost", s) = False Then
                ' The "c" currency format in an interpolated string uses CurrentCulture, not the
                ' CurrentUICulture used for dates, so the two can follow different cultures. With
                ' an en-GB CurrentCulture, 12.5 formats as "£12.50".
                s = $"{Cost:c}"
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Cost", s) = False Then
                s = Language.GetLanguageString("Cost", "Cost")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            ' A hook that formats Cost as empty text does not hide the field. IfDsc tests the
            ' numeric Cost, where 0.00 and 0 are both zero and both hide it.
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' Under IfDsc a cost of exactly zero hides the field. Negative and positive
                    ' costs show it.
                    If Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid read for display only; this class does not look up what it refers to.
    ''' </summary>
    Public ReadOnly Property LedgerCode As Guid Implements ILKExamSessionViewModel.LedgerCode
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionModel.LedgerCode
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LedgerCode", s) = False Then
                s = Language.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A short status code kept as the model stores it. Only ExamSessionStatus_Formatted maps it to
    ''' display text.
    ''' </summary>
    Public ReadOnly Property ExamSessionStatus As String Implements ILKExamSessionViewModel.ExamSessionStatus
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' The fixed code is one of the two mapped codes, so before a load
                ' ExamSessionStatus_Formatted shows Live, and the field shows under IfDsc.
                Return "L"
            Else
                Return LKExamSessionModel.ExamSessionStatus
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionStatus_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ExamSessionStatus", s) = False Then
                ' Handles a status of Nothing separately and formats it as "".
                If ExamSessionStatus Is Nothing Then
                    s = ""
                Else
                    ' Only the codes "L" and "P" are mapped. Any other code, including empty,
                    ' formats as "". The user-configured formatted value, when present, takes
                    ' priority over this mapping.
                    Select Case ExamSessionStatus
                        ' Under Option Compare Binary, Select Case compares strings
                        ' case-sensitively. A lower-case code, or one with trailing spaces, then
                        ' falls to Case Else and formats as empty.
                        Case "L"
                            ' The display words are fixed here and do not pass through
                            ' Language.GetLanguageString, unlike every label in this class.
                            s = "Live"
                        Case "P"
                            s = "Pending"
                        Case Else
                            ' An unmapped code and a Nothing code both end as empty text, so the
                            ' formatted string alone cannot tell them apart; the raw
                            ' ExamSessionStatus still can.
                            s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ExamSessionStatus_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ExamSessionStatus", s) = False Then
                s = Language.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ExamSessionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' IfDsc tests the raw status code, not ExamSessionStatus_Formatted. A code
                    ' other than "L" or "P" still counts as visible even though its formatted text
                    ' is empty.
                    If ExamSessionStatus = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Another non-nullable Guid, returned straight from the model with no HasValue check.
    ''' </summary>
    Public ReadOnly Property ExamBoard As Guid Implements ILKExamSessionViewModel.ExamBoard
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionModel.ExamBoard
            End If
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ExamBoard", s) = False Then
                s = Language.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid handled like LedgerCode and ExamBoard, with the same fixed value before a
    ''' load.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid Implements ILKExamSessionViewModel.VATCode
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionModel.VATCode
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("VATCode", s) = False Then
                s = Language.GetLanguageString("VATCode", "VATCode")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Third nullable Guid field. It follows the ActivitySection pattern, so a model without a form
    ''' gives Nothing, which hides the field under IfDsc.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKExamSessionViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKExamSessionModel.AdditionalInformationForm.HasValue Then
                    Return LKExamSessionModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", s) = False Then
                s = Language.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If AdditionalInformationForm Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' OpenDate and CloseDate follow the StartDate pattern. This class does not compare them with
    ''' each other or with the session's start and end dates.
    ''' </summary>
    Public ReadOnly Property OpenDate As Date Implements ILKExamSessionViewModel.OpenDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                Return LKExamSessionModel.OpenDate
            End If
        End Get
    End Property
    Public ReadOnly Property OpenDate_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("OpenDate", s) = False Then
                s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property OpenDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("OpenDate", s) = False Then
                s = Language.GetLanguageString("OpenDate", "Open Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If OpenDate = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CloseDate As Date Implements ILKExamSessionViewModel.CloseDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                Return LKExamSessionModel.CloseDate
            End If
        End Get
    End Property
    Public ReadOnly Property CloseDate_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("CloseDate", s) = False Then
                s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CloseDate)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property CloseDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CloseDate", s) = False Then
                s = Language.GetLanguageString("CloseDate", "Close Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If CloseDate = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First of the Request* flags. Each is copied from the model one by one, and this class
    ''' applies no rule linking them to each other or to PrerequisiteQuestion.
    ''' </summary>
    Public ReadOnly Property RequestSubject As Boolean Implements ILKExamSessionViewModel.RequestSubject
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                ' False is also a normal loaded value, so a bound control cannot tell an unloaded
                ' view from a session where this flag is off.
                Return False
            Else
                Return LKExamSessionModel.RequestSubject
            End If
        End Get
    End Property
    Public ReadOnly Property RequestSubject_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestSubject", s) = False Then
                s = Language.GetLanguageString("RequestSubject", "Request Subject")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    ' For Boolean fields IfDsc does not depend on the flag's value. False is shown
                    ' just like True.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as RequestSubject: the model's flag after a load, False before it.
    ''' </summary>
    Public ReadOnly Property RequestGrade As Boolean Implements ILKExamSessionViewModel.RequestGrade
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.RequestGrade
            End If
        End Get
    End Property
    Public ReadOnly Property RequestGrade_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestGrade", s) = False Then
                s = Language.GetLanguageString("RequestGrade", "Request Grade")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot As Boolean Implements ILKExamSessionViewModel.RequestTimeSlot
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.RequestTimeSlot
            End If
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestTimeSlot", s) = False Then
                s = Language.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Boolean pattern. Its visibility rule, like that of the other flags, never reads the
    ''' flag's value.
    ''' </summary>
    Public ReadOnly Property RequestUnavailableDates As Boolean Implements ILKExamSessionViewModel.RequestUnavailableDates
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.RequestUnavailableDates
            End If
        End Get
    End Property
    Public ReadOnly Property RequestUnavailableDates_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestUnavailableDates", s) = False Then
                s = Language.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestUnavailableDates_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestUnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestTeacherPermission As Boolean Implements ILKExamSessionViewModel.RequestTeacherPermission
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.RequestTeacherPermission
            End If
        End Get
    End Property
    Public ReadOnly Property RequestTeacherPermission_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestTeacherPermission", s) = False Then
                s = Language.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestTeacherPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestTeacherPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisite As Boolean Implements ILKExamSessionViewModel.RequestPrerequisite
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.RequestPrerequisite
            End If
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisite_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestPrerequisite", s) = False Then
                s = Language.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestPrerequisite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Under IfDsc this shows whenever it has text, whatever RequestPrerequisite holds, because
    ''' each visibility check reads only its own field.
    ''' </summary>
    Public ReadOnly Property PrerequisiteQuestion As String Implements ILKExamSessionViewModel.PrerequisiteQuestion
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return "(PrerequisiteQuestion Value)"
            Else
                Return LKExamSessionModel.PrerequisiteQuestion
            End If
        End Get
    End Property
    Public ReadOnly Property PrerequisiteQuestion_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PrerequisiteQuestion", s) = False Then
                s = Language.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PrerequisiteQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrerequisiteQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    If PrerequisiteQuestion = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Boolean pattern as the other Request* flags, and independent of PrerequisiteQuestion
    ''' and the date properties.
    ''' </summary>
    Public ReadOnly Property RequestPrerequisiteDate As Boolean Implements ILKExamSessionViewModel.RequestPrerequisiteDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.RequestPrerequisiteDate
            End If
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisiteDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RequestPrerequisiteDate", s) = False Then
                s = Language.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisiteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestPrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only reports the model's flag; no image is fetched or checked here.
    ''' </summary>
    Public ReadOnly Property ImageExists As Boolean Implements ILKExamSessionViewModel.ImageExists
        Get
            ' False in design mode or without a model.
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.ImageExists
            End If
        End Get
    End Property
    Public ReadOnly Property ImageExists_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ImageExists", s) = False Then
                s = Language.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ImageExists_Visible As Boolean
        Get
            ' Decides only whether the flag itself is shown. Under IfDsc it is shown whether or
            ' not an image exists.
            Select Case UserCodeCheckVisibility("ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag. It is False both in design mode and when no model is
    ''' loaded.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionModel Is Nothing Then
                Return False
            Else
                Return LKExamSessionModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Archive", s) = False Then
                s = Language.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Controls only the Archive field itself. Nothing in this class hides an archived session.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDsc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses GetAbbrv first. When that is empty, it abbreviates DisplayName, which may itself have
    ''' fallen back to ExamSessionDsc. With no model loaded, the abbreviation is taken from the
    ''' fixed ExamSessionDsc text.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is tried first. A non-empty result is returned as it is, and DisplayName is
            ' then never read. An empty or Nothing result moves on to the fallback.
            Dim s As String = GetAbbrv()
            ' CoreFunctions.GetAbbreviation receives whatever DisplayName resolved to, including
            ' an empty string when both GetDisplayName and ExamSessionDsc are empty.
            If s = "" Then s = CoreFunctions.GetAbbreviation(DisplayName)
            Return s
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Example: if GetDisplayName gives empty and the loaded ExamSessionDsc is Mock Exams,
            ' DisplayName is Mock Exams. If GetAbbrv is also empty, AbbrvDsc then passes that text
            ' to CoreFunctions.GetAbbreviation.
            Dim s As String = GetDisplayName()
            ' Falls back to the session description when GetDisplayName returns empty. A Nothing
            ' result also takes this branch, because = "" is True for Nothing.
            If s = "" Then s = ExamSessionDsc
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Loads one session by ID and replaces LKExamSessionModel. Inside this function ID means the
    ''' parameter, not the ID property, which still reports the previously loaded model until the
    ''' assignment below.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created on each call and is not kept after the function returns.
        Dim ExamSessionProxy As New DataProxy.ExamSessionProxy
        ' The lookup is awaited before the model is touched, so properties read while it is
        ' pending still report the previous session. If the proxy throws, the exception comes out
        ' of the returned Task and the model is unchanged. If GetItem is called again before an
        ' earlier call finishes, whichever lookup completes last sets the model. A successful
        ' reply that carries Nothing sets the property to Nothing, and every value property
        ' returns its fixed value again.
        Dim retModel As Models.ServerLKModelReplyContext(Of Models.LKExamSessionModel) =
            Await ExamSessionProxy.ExamSessionLookupItemAsync(ID, False)
        ' On failure the server reply is converted and returned, and LKExamSessionModel is left as
        ' it was. A failed load therefore keeps showing the earlier session, or the fixed values
        ' if none was loaded.
        If retModel.Success = False Then Return retModel.ToServerReplyContext()
        ' Every value property reads through this field, so after this assignment all labels,
        ' formatted values and visibility results reflect the new session the next time they are
        ' read.
        Me.LKExamSessionModel = retModel.Model
        ' On success only the model is kept. The caller gets a new ServerReplyContext, and nothing
        ' else from the server reply is passed on.
        Return New ServerReplyContext
    End Function
End Class
