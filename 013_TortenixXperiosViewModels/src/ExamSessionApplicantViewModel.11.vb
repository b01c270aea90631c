' Exposes columns of the exam session record reached through ExamSession_ExamSessionLK as
' read-only properties of the partial ExamSessionApplicantViewModel. Each column has a _Label
' companion, most have a _Visible companion, and the status code and the two dates also have a
' _Formatted companion. Value getters return fixed placeholders when IsDesignMode is set, and
' otherwise read the lookup object through the null-conditional operator. Label and Formatted
' getters ask a user hook first (UserGetLabelDsc, UserGetFormattedValue) and fall back to a
' language string or a built-in format only when the hook returns False. Visible getters let
' UserCodeCheckVisibility decide first, and consult ViewMode only when it answers Notspecified. No
' member keeps state of its own, so every read recomputes from the lookup and the hooks.
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy


Partial Public Class ExamSessionApplicantViewModel

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the MinimumRequirements
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_MinimumRequirements_Visible As Boolean
        Get
            ' The user-code hook is consulted before anything else, so a Hide or Show answer
            ' overrides the default rule below. For example, Show keeps the field visible even
            ' when the requirements text is empty in View mode.
            Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the hook left the decision open. The default rule then
                ' applies: in View mode an empty value is hidden, and in any other ViewMode the
                ' field is shown.
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' VB string equality treats Nothing as equal to "", so the field is
                            ' hidden both when the text is empty and when the value getter yields
                            ' Nothing. A non-empty text falls out of the Select and reaches Return
                            ' True.
                            If ExamSession_MinimumRequirements = "" Then Return False

                        ' Any ViewMode other than View takes this empty branch, so the field stays
                        ' visible there even when it holds no text.
                        Case Else

                    End Select
                    ' Reached in View mode with non-empty text, and in every other ViewMode
                    ' regardless of the value.
                    Return True
                ' Any enum value other than the three handled above hides the field, so an
                ' unexpected hook answer never shows it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region


#Region " TABLE COLUMNS "

    ''' <summary>
    ''' Gets ExamSessionLK.Instructions
    ''' </summary>
    ''' <value>ExamSessionLK.Instructions</value>
    ''' <returns>ExamSessionLK.Instructions</returns>
    <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions As String
        Get
            ' Design mode returns a fixed sample text and never touches the lookup object. At run
            ' time this branch is skipped.
            If IsDesignMode Then
                Return "(Instructions Value)"
            End If

            ' The null-conditional ?. yields Nothing when ExamSession_ExamSessionLK is Nothing
            ' instead of throwing. The Visible getter then treats that Nothing like an empty text.
            Return ExamSession_ExamSessionLK?.Instructions
        End Get
    End Property

    ''' <summary>
    ''' The label text comes from UserGetLabelDsc when that hook returns True. Otherwise the
    ''' language string keyed "Instructions" is used, with "Instructions" as its text.
    ''' </summary>
    Public ReadOnly Property ExamSession_Instructions_Label As String
        Get
            ' Initialised to "" so the variable passed to the hook is never Nothing.
            Dim lsLabel As String = ""
            ' The hook's Boolean result decides whether the fallback runs, not the content of
            ' lsLabel. When the result is True, lsLabel is returned as it stands after the call,
            ' even if that is "".
            If Not UserGetLabelDsc("ExamSession_Instructions", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If

            ' Returns either the hook's text or the language-string result.
            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the Instructions
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_Instructions_Visible As Boolean
        Get
            ' Same decision order as every field Visible getter here: the hook's answer first,
            ' then ViewMode only for Notspecified.
            Select Case UserCodeCheckVisibility("ExamSession_Instructions")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' In View mode the field is hidden when Instructions is Nothing or "",
                            ' since VB string comparison equates the two.
                            If ExamSession_Instructions = "" Then Return False

                        Case Else

                    End Select
                    ' Reached when the instructions are non-empty in View mode, and for any other
                    ' ViewMode.
                    Return True
                Case Else
                    ' Unknown hook answers hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.LedgerCode
    ''' </summary>
    ''' <value>ExamSessionLK.LedgerCode</value>
    ''' <returns>ExamSessionLK.LedgerCode</returns>
    <VSEditor("tblExamSession", "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode As Guid
        Get
            ' Design mode returns a fixed placeholder Guid, so the designer never reads the
            ' lookup.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Applying ?. to a Guid member yields a Guid?, which is converted to this property's
            ' non-nullable Guid type on return.
            Return ExamSession_ExamSessionLK?.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "LedgerCode" with the spaced text "Ledger Code".
    ''' </summary>
    Public ReadOnly Property ExamSession_LedgerCode_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_LedgerCode", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the LedgerCode
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_LedgerCode_Visible As Boolean
        Get
            ' The Hide/Show/Notspecified handling matches the text fields, but this Guid value is
            ' never tested for emptiness.
            Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View branch is empty, so under Notspecified the ledger code shows in
                        ' every ViewMode, whatever Guid it holds.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    ' Reached for every ViewMode once the hook answered Notspecified.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.ExamSessionStatus
    ''' </summary>
    ''' <value>ExamSessionLK.ExamSessionStatus</value>
    ''' <returns>ExamSessionLK.ExamSessionStatus</returns>
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus As String
        Get
            ' Design mode returns "L", so the Formatted companion shows "Live" in the designer.
            If IsDesignMode Then
                Return "L"
            End If

            ' Yields a one-character code from the lookup, or Nothing when
            ' ExamSession_ExamSessionLK is Nothing.
            Return ExamSession_ExamSessionLK?.ExamSessionStatus
        End Get
    End Property


    ''' <summary>
    ''' Turns the one-character status code into display text, unless UserGetFormattedValue supplies
    ''' its own text.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted As String
        Get
            Dim lsFormat As String = ""
            ' When the hook returns True, the Return at the end hands back its lsFormat unchanged.
            ' The mapping below runs only when the hook returns False.
            If Not UserGetFormattedValue("ExamSession_ExamSessionStatus", lsFormat) Then
                ' A Nothing code is handled before the Select and gives "". Passing Nothing
                ' through the Select would also reach Case Else, so the result is the same either
                ' way.
                If ExamSession_ExamSessionStatus Is Nothing Then
                    Return ""

                Else
                    ' Only two codes map to words. For example, "P" gives "Pending", while an
                    ' unknown code such as "X" gives "".
                    Select Case ExamSession_ExamSessionStatus

                        Case "L"
                            Return "Live"

                        Case "P"
                            Return "Pending"

                        ' An unknown code displays as blank text rather than as the raw code.
                        Case Else
                            Return ""

                    End Select

                End If

            End If
            ' Reached only when the hook returned True, because every path of the fallback mapping
            ' returns directly.
            Return lsFormat
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "ExamSessionStatus" with the text "Exam Session Status".
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the ExamSessionStatus
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible As Boolean
        Get
            ' The hook decides first. ViewMode matters only when the hook answers Notspecified.
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' In View mode a Nothing or empty code hides the whole status field.
                            ' Any non-empty code keeps it visible, including a code that the
                            ' Formatted getter turns into "".
                            If ExamSession_ExamSessionStatus = "" Then Return False

                        Case Else

                    End Select
                    ' Reached in View mode with a code present, and in every other ViewMode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Live entry of the status, decided under its own hook key
    ''' "ExamSession_ExamSessionStatus_Live". Unlike the field getters, it looks at neither ViewMode
    ''' nor the current status value.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode or value test applies here, so an unspecified hook answer shows
                    ' the Live entry.
                    Return True

                Case Else
                    ' An unknown hook answer hides the entry.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Pending entry, decided under the key
    ''' "ExamSession_ExamSessionStatus_Pending" and independent of the Live entry and of the current
    ''' code.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the Pending entry in every ViewMode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.ExamBoard
    ''' </summary>
    ''' <value>ExamSessionLK.ExamBoard</value>
    ''' <returns>ExamSessionLK.ExamBoard</returns>
    <VSEditor("tblExamSession", "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard As Guid
        Get
            ' Design mode returns a fixed placeholder Guid, so the designer does not depend on the
            ' lookup.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The Guid? produced by ?. is converted to this property's Guid type on return.
            Return ExamSession_ExamSessionLK?.ExamBoard
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "ExamBoard" with the text "Exam Board".
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamBoard_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamBoard", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the ExamBoard
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_ExamBoard_Visible As Boolean
        Get
            ' The hook's Hide or Show answer wins. Notspecified falls through to the ViewMode
            ' check below.
            Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View branch is empty, so the exam board Guid is never tested and the
                        ' field stays visible in View mode too.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    ' Reached in every ViewMode after a Notspecified hook answer.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Gets ExamSessionLK.VATCode
    ''' </summary>
    ''' <value>ExamSessionLK.VATCode</value>
    ''' <returns>ExamSessionLK.VATCode</returns>
    <VSEditor("tblExamSession", "VATCode")>
    Public ReadOnly Property ExamSession_VATCode As Guid
        Get
            ' Design mode returns a fixed placeholder Guid, so the designer never reads the
            ' lookup.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The Guid? from ?. is converted to the non-nullable Guid return type.
            Return ExamSession_ExamSessionLK?.VATCode
        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it returns True, otherwise from the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ExamSession_VATCode_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_VATCode", lsLabel) Then
                ' Here the key and the text are both "VATCode", without the spacing used by the
                ' other labels' texts.
                lsLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return lsLabel
        End Get
    End Property


#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the VATCode
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_VATCode_Visible As Boolean
        Get
            ' The hook's answer first, then ViewMode only for Notspecified, as in the other
            ' Visible getters.
            Select Case UserCodeCheckVisibility("ExamSession_VATCode")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View branch is empty, so the VAT code field shows under Notspecified
                        ' whatever Guid it holds.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.AdditionalInformationForm
    ''' </summary>
    ''' <value>ExamSessionLK.AdditionalInformationForm</value>
    ''' <returns>ExamSessionLK.AdditionalInformationForm</returns>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a Guid that has a value, so HasValue is True in the designer and
            ' the View-mode test below does not hide the field there.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The property type is Guid?, so the result of ?. is returned without any conversion.
            ' It is Nothing when ExamSession_ExamSessionLK is Nothing.
            Return ExamSession_ExamSessionLK?.AdditionalInformationForm
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "AdditionalInformationForm" with the text "Additional Information Form".
    ''' </summary>
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the AdditionalInformationForm
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
        Get
            ' Consults the hook for "ExamSession_AdditionalInformationForm" before applying the
            ' ViewMode rule.
            Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' Unlike the plain Guid fields, this optional form reference is
                            ' tested. In View mode a Nothing value hides the field, and any Guid
                            ' value keeps it.
                            If Not ExamSession_AdditionalInformationForm.HasValue Then Return False

                        Case Else

                    End Select
                    ' Reached in View mode when a form Guid is present, and for every other
                    ' ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.OpenDate
    ''' </summary>
    ''' <value>ExamSessionLK.OpenDate</value>
    ''' <returns>ExamSessionLK.OpenDate</returns>
    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate As Date
        Get
            ' The string literal is converted to Date by VB's implicit conversion, giving the
            ' designer a fixed sample date without a lookup.
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' The Date? produced by ?. is converted to the non-nullable Date return type.
            Return ExamSession_ExamSessionLK?.OpenDate
        End Get
    End Property

    ''' <summary>
    ''' Formats OpenDate for display, unless UserGetFormattedValue supplies the text itself.
    ''' </summary>
    Public ReadOnly Property ExamSession_OpenDate_Formatted As String
        Get
            Dim lsFormat As String = ""
            If Not UserGetFormattedValue("ExamSession_OpenDate", lsFormat) Then
                ' The pattern dd-MMM-yy under the current UI culture gives a two-digit day, the
                ' culture's abbreviated month name and the last two year digits, joined by
                ' hyphens. The month name therefore follows the UI language. Date.MinValue is
                ' formatted like any other date here; only the Visible getter hides it.
                lsFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
            End If

            ' Returns either the hook's text or the formatted date.
            Return lsFormat
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "OpenDate" with the text "Open Date".
    ''' </summary>
    Public ReadOnly Property ExamSession_OpenDate_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_OpenDate", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the OpenDate
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
        Get
            ' The hook decides first. Only Notspecified leads to the date test below.
            Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' Date.MinValue, the default value of an unassigned Date, hides the
                            ' open date in View mode. Any other date keeps it visible.
                            If ExamSession_OpenDate = Date.MinValue Then Return False

                        Case Else

                    End Select
                    ' Reached for a real date in View mode, and for every other ViewMode even when
                    ' the date is Date.MinValue.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.CloseDate
    ''' </summary>
    ''' <value>ExamSessionLK.CloseDate</value>
    ''' <returns>ExamSessionLK.CloseDate</returns>
    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate As Date
        Get
            ' Design mode uses the same fixed literal as OpenDate, converted to Date implicitly.
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' The Date? from ?. is converted to the Date return type.
            Return ExamSession_ExamSessionLK?.CloseDate
        End Get
    End Property


    ''' <summary>
    ''' Formats CloseDate with the same hook-then-pattern order as OpenDate.
    ''' </summary>
    Public ReadOnly Property ExamSession_CloseDate_Formatted As String
        Get
            Dim lsFormat As String = ""
            If Not UserGetFormattedValue("ExamSession_CloseDate", lsFormat) Then
                ' Uses the same dd-MMM-yy pattern and UI culture as the open date, so the two
                ' dates always display alike.
                lsFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
            End If

            Return lsFormat
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "CloseDate" with the text "Close Date".
    ''' </summary>
    Public ReadOnly Property ExamSession_CloseDate_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_CloseDate", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the CloseDate
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_CloseDate_Visible As Boolean
        Get
            ' The hook's answer comes first, as for the open date.
            Select Case UserCodeCheckVisibility("ExamSession_CloseDate")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' In View mode, a close date equal to Date.MinValue hides the field.
                            If ExamSession_CloseDate = Date.MinValue Then Return False

                        Case Else

                    End Select
                    ' Reached for a set close date in View mode, or for any other ViewMode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestSubject
    ''' </summary>
    ''' <value>ExamSessionLK.RequestSubject</value>
    ''' <returns>ExamSessionLK.RequestSubject</returns>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject As Boolean
        Get
            ' Design mode returns False as a neutral sample for this flag.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestSubject
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestSubject" with the text "Request Subject".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestSubject_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestSubject", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestSubject
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestSubject_Visible As Boolean
        Get
            ' The hook's answer first. Notspecified then shows the flag in every ViewMode.
            Select Case UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Boolean has no empty state to test, so True and False both keep the
                        ' field visible in View mode.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestGrade
    ''' </summary>
    ''' <value>ExamSessionLK.RequestGrade</value>
    ''' <returns>ExamSessionLK.RequestGrade</returns>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestGrade
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestGrade" with the text "Request Grade".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestGrade_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestGrade", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestGrade
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestGrade_Visible As Boolean
        Get
            ' Same Hide/Show/Notspecified handling as the other flags.
            Select Case UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View branch is empty, so the flag field shows whether it is True or
                        ' False.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestTimeSlot
    ''' </summary>
    ''' <value>ExamSessionLK.RequestTimeSlot</value>
    ''' <returns>ExamSessionLK.RequestTimeSlot</returns>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestTimeSlot
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestTimeSlot" with the text "Request Time Slot".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTimeSlot", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestTimeSlot
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
        Get
            ' The hook decides first, and ViewMode is consulted only for Notspecified.
            Select Case UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no value test, so the time-slot flag is visible in View mode
                        ' regardless of its value.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestUnavailableDates
    ''' </summary>
    ''' <value>ExamSessionLK.RequestUnavailableDates</value>
    ''' <returns>ExamSessionLK.RequestUnavailableDates</returns>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestUnavailableDates
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestUnavailableDates" with the text "Request Unavailable Dates".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestUnavailableDates", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestUnavailableDates
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
        Get
            ' The hook's answer first, then the ViewMode rule.
            Select Case UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View branch is empty, so the flag shows under Notspecified in every
                        ' mode.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestTeacherPermission
    ''' </summary>
    ''' <value>ExamSessionLK.RequestTeacherPermission</value>
    ''' <returns>ExamSessionLK.RequestTeacherPermission</returns>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestTeacherPermission
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestTeacherPermission" with the text "Request Teacher Permission".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherPermission", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestTeacherPermission
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
        Get
            ' Same decision order as the other Boolean flags.
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no value test, so both True and False are shown in View mode.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestPrerequisite
    ''' </summary>
    ''' <value>ExamSessionLK.RequestPrerequisite</value>
    ''' <returns>ExamSessionLK.RequestPrerequisite</returns>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestPrerequisite
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestPrerequisite" with the text "Request Prerequisite".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisite", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestPrerequisite
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
        Get
            ' The hook's answer comes first, and Notspecified leads to the empty View branch.
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The flag is never tested, so the field stays visible in View mode.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.PrerequisiteQuestion
    ''' </summary>
    ''' <value>ExamSessionLK.PrerequisiteQuestion</value>
    ''' <returns>ExamSessionLK.PrerequisiteQuestion</returns>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion As String
        Get
            ' Design mode returns a fixed sample text.
            If IsDesignMode Then
                Return "(PrerequisiteQuestion Value)"
            End If

            ' Yields Nothing when the lookup is Nothing, which the Visible getter treats as empty.
            Return ExamSession_ExamSessionLK?.PrerequisiteQuestion
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "PrerequisiteQuestion" with the text "Prerequisite Question".
    ''' </summary>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_PrerequisiteQuestion", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the PrerequisiteQuestion
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
        Get
            ' The hook first. In View mode an empty question is then hidden.
            Select Case UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' Nothing and "" compare equal in VB, so either one hides the question
                            ' in View mode.
                            If ExamSession_PrerequisiteQuestion = "" Then Return False

                        Case Else

                    End Select
                    ' Reached for a non-empty question in View mode, and for all other modes.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestPrerequisiteDate
    ''' </summary>
    ''' <value>ExamSessionLK.RequestPrerequisiteDate</value>
    ''' <returns>ExamSessionLK.RequestPrerequisiteDate</returns>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.RequestPrerequisiteDate
        End Get
    End Property


    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestPrerequisiteDate" with the text "Request Prerequisite Date".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestPrerequisiteDate
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
        Get
            ' Same Hide/Show/Notspecified handling as the other flags.
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View branch is empty, so this flag shows in View mode whatever its
                        ' value.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.ImageExists
    ''' </summary>
    ''' <value>ExamSessionLK.ImageExists</value>
    ''' <returns>ExamSessionLK.ImageExists</returns>
    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type.
            Return ExamSession_ExamSessionLK?.ImageExists
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "ImageExists" with the text "Image Exists".
    ''' </summary>
    Public ReadOnly Property ExamSession_ImageExists_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_ImageExists", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the ImageExists
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_ImageExists_Visible As Boolean
        Get
            ' The hook's answer first, then the ViewMode rule.
            Select Case UserCodeCheckVisibility("ExamSession_ImageExists")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no value test, so the field is visible in View mode for both
                        ' True and False.
                        Case TortenixcoreEnums.ViewMode.View

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.Tags
    ''' </summary>
    ''' <value>ExamSessionLK.Tags</value>
    ''' <returns>ExamSessionLK.Tags</returns>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSession_Tags As String
        Get
            ' Design mode returns a fixed sample text.
            If IsDesignMode Then
                Return "(Tags Value)"
            End If

            ' Yields Nothing when the lookup is Nothing, which the Visible getter treats as empty.
            Return ExamSession_ExamSessionLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "Tags" with the text "Tags".
    ''' </summary>
    Public ReadOnly Property ExamSession_Tags_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_Tags", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the Tags
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_Tags_Visible As Boolean
        Get
            ' The hook decides first, and only Notspecified reaches the text test.
            Select Case UserCodeCheckVisibility("ExamSession_Tags")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' In View mode, tags that are Nothing or "" hide the field. Any
                            ' non-empty string, even a single space, keeps it visible.
                            If ExamSession_Tags = "" Then Return False

                        Case Else

                    End Select
                    ' Reached for non-empty tags in View mode, and for any other ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.RequestTeacherText
    ''' </summary>
    ''' <value>ExamSessionLK.RequestTeacherText</value>
    ''' <returns>ExamSessionLK.RequestTeacherText</returns>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_RequestTeacherText As String
        Get
            ' Design mode returns a fixed sample text.
            If IsDesignMode Then
                Return "(RequestTeacherText Value)"
            End If

            ' Yields Nothing when the lookup is Nothing, which the Visible getter treats as empty.
            Return ExamSession_ExamSessionLK?.RequestTeacherText
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook's text when UserGetLabelDsc returns True. Otherwise it is the language
    ''' string keyed "RequestTeacherText" with the text "Request Teacher Text".
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherText_Label As String
        Get
            Dim lsLabel As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherText", lsLabel) Then
                lsLabel = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
            End If

            Return lsLabel
        End Get
    End Property

#Region " VISIBLE"

    ''' <summary>
    ''' Returns the visible state of the RequestTeacherText
    ''' </summary>
    ''' <value>True|False</value>
    ''' <returns>True|False</returns>
    Public ReadOnly Property ExamSession_RequestTeacherText_Visible As Boolean
        Get
            ' The hook's answer first, then the empty-text rule in View mode.
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherText")
                Case TortenixcoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixcoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixcoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixcoreEnums.ViewMode.View
                            ' A Nothing or empty teacher text hides the field in View mode, since
                            ' VB compares Nothing equal to "".
                            If ExamSession_RequestTeacherText = "" Then Return False

                        Case Else

                    End Select
                    ' Reached for non-empty text in View mode, and for every other ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets ExamSessionLK.CertificateOffered
    ''' </summary>
    ''' <value>ExamSessionLK.CertificateOffered</value>
    ''' <returns>ExamSessionLK.CertificateOffered</returns>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public ReadOnly Property ExamSession_CertificateOffered As Boolean
        Get
            ' Design mode returns False as the sample value.
            If IsDesignMode Then
                Return False
            End If

            ' The Boolean? from ?. is converted to the Boolean return type, as for the other
            ' flags.
            Return ExamSession_ExamSessionLK?.CertificateOffered
        End Get
    End Property


#End Region

End Class
