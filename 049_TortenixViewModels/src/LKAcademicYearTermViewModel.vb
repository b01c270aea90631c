' Presents one academic-year-term record for display. Each data field is exposed as a read-only
' value, plus companion _Label and _Visible properties and, for dates, a _Formatted string. Those
' companions ask the inherited per-user hooks first and only then fall back to built-in text or
' formatting. Every value getter returns a fixed placeholder when the bootstrapper reports design
' mode or no model is loaded, so the companions never dereference a missing model. The model is
' assigned directly or by awaiting GetItem, and all getters read it on each access, so they
' reflect whichever record was set last.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core 
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKAcademicYearTermViewModel
	Inherits LKBaseViewModel
	Implements ILKAcademicYearTermViewModel


    ''' <summary>
    ''' The single record behind every value property. It stays Nothing until assigned or loaded by
    ''' GetItem, which is why each getter below checks it before reading a field.
    ''' </summary>
    Public Property LKAcademicYearTermModel As LKAcademicYearTermModel Implements ILKAcademicYearTermViewModel.LKAcademicYearTermModel

    ''' <summary>
    ''' Returns the model's ID, or a fixed Guid parsed from a literal when in design mode or before
    ''' a model is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAcademicYearTermModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Labels are resolved in two stages. The inherited UserGetLabelDsc is asked for a
    ''' user-specific label keyed by the field name, and only when it returns False is g replaced by
    ''' the language string for the same key, with the English text as the fallback. Every _Label
    ''' property below repeats this pattern with its own key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("AcademicYearTerm", g) = False Then
				g = Language.GetLanguageString("AcademicYearTerm", "Academic Year Term")
			End If
            Return g
        End Get
    End Property

    ''' <summary>
    ''' Collapses the inherited visibility check for this field to a Boolean: Hidden gives False,
    ''' Read_Only and UserDefined give True, and any other enum value reaches Case Else and gives
    ''' False. The Boolean cannot tell read-only from editable, so a Read_Only field is simply
    ''' shown.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode or with no model, returns literal placeholder text so a designer preview has
    ''' something to render. DisplayName falls back to this value.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc As String Implements ILKAcademicYearTermViewModel.AcademicYearTermDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return "(AcademicYearTermDsc Value)"
            End If
            Return LKAcademicYearTermModel.AcademicYearTermDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("AcademicYearTermDsc", g) = False Then
				g = Language.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
			End If
            Return g
        End Get
    End Property

    ''' <summary>
    ''' Differs from the plain visibility mapping only in the UserDefined case, which also depends
    ''' on whether a description is present.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
                    ' VB string equality treats Nothing as equal to "", so a missing description
                    ' and an empty one both hide the field here. Read_Only still shows it even
                    ' when blank.
                    If AcademicYearTermDsc = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the model's academic-year Guid, or the same fixed placeholder Guid as ID when in
    ''' design mode or when no model is loaded.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKAcademicYearTermViewModel.AcademicYear
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAcademicYearTermModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("AcademicYear", g) = False Then
				g = Language.GetLanguageString("AcademicYear", "Academic Year")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte, so the term number is limited to 0 through 255. The placeholder is 1 when in design
    ''' mode or when no model is loaded.
    ''' </summary>
    Public ReadOnly Property TermNo As Byte Implements ILKAcademicYearTermViewModel.TermNo
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return 1
            End If
            Return LKAcademicYearTermModel.TermNo
        End Get
    End Property

    Public ReadOnly Property TermNo_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("TermNo", g) = False Then
				g = Language.GetLanguageString("TermNo", "Term No")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property TermNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The placeholder date is produced by CDate from text, which parses with the current culture's
    ''' rules.
    ''' </summary>
    Public ReadOnly Property FromDate As Date Implements ILKAcademicYearTermViewModel.FromDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If
            Return LKAcademicYearTermModel.FromDate
        End Get
    End Property

    ''' <summary>
    ''' Uses a user-supplied format when UserGetFormattedValue returns True. Otherwise it renders a
    ''' two-digit day, the abbreviated month name and a two-digit year. CurrentUICulture rather than
    ''' CurrentCulture is passed, so the month abbreviation follows the UI language.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim g As String = ""
            If UserGetFormattedValue("FromDate", g) = False Then
				g = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("FromDate", g) = False Then
				g = Language.GetLanguageString("FromDate", "From Date")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                ' Comparing a Date with Nothing compares it with the type's default value (the
                ' first day of year 1). A model date left at that default therefore hides the
                ' field in UserDefined mode but not in Read_Only mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
                    If FromDate = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same placeholder and pass-through rules as FromDate.
    ''' </summary>
    Public ReadOnly Property ToDate As Date Implements ILKAcademicYearTermViewModel.ToDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If
            Return LKAcademicYearTermModel.ToDate
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage formatting as FromDate_Formatted, keyed on ToDate.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted() As String
        Get
            Dim g As String = ""
            If UserGetFormattedValue("ToDate", g) = False Then
				g = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property ToDate_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("ToDate", g) = False Then
				g = Language.GetLanguageString("ToDate", "To Date")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
                    ' As with FromDate, the Nothing comparison hides an unset default date only in
                    ' the UserDefined case.
                    If ToDate = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, unlike the other dates. Design mode or a missing model yields a non-null
    ''' placeholder date. Otherwise the model's value is returned unchanged, and a model without a
    ''' break date gives a null result.
    ''' </summary>
    Public ReadOnly Property BreakFromDate As Date? Implements ILKAcademicYearTermViewModel.BreakFromDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If
            If LKAcademicYearTermModel.BreakFromDate.HasValue Then
                Return LKAcademicYearTermModel.BreakFromDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property BreakFromDate_Formatted() As String
        Get
            Dim g As String = ""
            If UserGetFormattedValue("BreakFromDate", g) = False Then
				' With no value, g keeps its initial empty text. The format call is skipped, and
				' the formatted string comes back empty rather than holding a formatted null.
				If BreakFromDate.HasValue Then
					g = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate)
				End If
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property BreakFromDate_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("BreakFromDate", g) = False Then
				g = Language.GetLanguageString("BreakFromDate", "Break From Date")
			End If
            Return g
        End Get
    End Property

    ''' <summary>
    ''' In UserDefined mode the field is hidden when there is no break start. Read_Only shows it
    ''' regardless, in which case BreakFromDate_Formatted supplies empty text.
    ''' </summary>
    Public ReadOnly Property BreakFromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
                    If Not BreakFromDate.HasValue Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors BreakFromDate: a placeholder in design mode or without a model, otherwise the
    ''' model's nullable value, null when unset.
    ''' </summary>
    Public ReadOnly Property BreakToDate As Date? Implements ILKAcademicYearTermViewModel.BreakToDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If
            If LKAcademicYearTermModel.BreakToDate.HasValue Then
                Return LKAcademicYearTermModel.BreakToDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property BreakToDate_Formatted() As String
        Get
            Dim g As String = ""
            If UserGetFormattedValue("BreakToDate", g) = False Then
				' Skips formatting when there is no break end, leaving the result empty.
				If BreakToDate.HasValue Then
					g = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate)
				End If
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property BreakToDate_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("BreakToDate", g) = False Then
				g = Language.GetLanguageString("BreakToDate", "Break To Date")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property BreakToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
                    ' Hides an absent break end only for UserDefined visibility. Hidden and
                    ' Read_Only behave as for the other fields.
                    If Not BreakToDate.HasValue Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, with the same placeholder rule as FromDate and ToDate.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession As Date Implements ILKAcademicYearTermViewModel.DefaultFirstSession
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If
            Return LKAcademicYearTermModel.DefaultFirstSession
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Formatted() As String
        Get
            Dim g As String = ""
            ' Same two-stage formatting as the other dates, keyed on DefaultFirstSession.
            If UserGetFormattedValue("DefaultFirstSession", g) = False Then
				g = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DefaultFirstSession)
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("DefaultFirstSession", g) = False Then
				g = Language.GetLanguageString("DefaultFirstSession", "Default First Session")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
                    ' An unset session date equal to the Date default hides the field only under
                    ' UserDefined visibility.
                    If DefaultFirstSession = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte count with placeholder 1. Its visibility has no value-dependent case, so zero sessions
    ''' still show.
    ''' </summary>
    Public ReadOnly Property DefaultSessions As Byte Implements ILKAcademicYearTermViewModel.DefaultSessions
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return 1
            End If
            Return LKAcademicYearTermModel.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("DefaultSessions", g) = False Then
				g = Language.GetLanguageString("DefaultSessions", "Default Sessions")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The placeholder is False, so design mode and an unloaded view model both report reporting as
    ''' not open.
    ''' </summary>
    Public ReadOnly Property OpenReporting As Boolean Implements ILKAcademicYearTermViewModel.OpenReporting
        Get
            If Bootstrapper.isDesignMode OrElse LKAcademicYearTermModel Is Nothing Then
                Return False
            End If
            Return LKAcademicYearTermModel.OpenReporting
        End Get
    End Property

    Public ReadOnly Property OpenReporting_Label() As String
        Get
            Dim g As String = ""
            If UserGetLabelDsc("OpenReporting", g) = False Then
				g = Language.GetLanguageString("OpenReporting", "Open Reporting")
			End If
            Return g
        End Get
    End Property

    Public ReadOnly Property OpenReporting_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenReporting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Read_Only : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Prefers the inherited GetAbbrv result. When that is empty, it derives an abbreviation from
    ''' DisplayName, which may itself fall back to the term description or its design-mode
    ''' placeholder.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
		Get
            Dim abbrv As String = GetAbbrv()
            If abbrv = "" Then abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return abbrv
		End Get
	End Property

	''' <summary>
	''' Prefers the inherited GetDisplayName result and falls back to AcademicYearTermDsc only when
	''' that is empty. AbbrvDsc depends on this chain.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
            Dim dsc As String = GetDisplayName()
            If dsc = "" Then dsc = AcademicYearTermDsc
            Return dsc
		End Get
	End Property


#Region "DataHandlingProperties"

    ''' <summary>
    ''' Loads the record with the given ID through a newly created proxy and installs it as the
    ''' model. Afterwards every value, formatted and visibility property reads the new record,
    ''' because none of them cache.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim dh As New AcademicYearTermProxy()
        ' The ID and the False flag are passed straight to the proxy's lookup call.
        Dim sr = Await dh.AcademicYearTermLookupItemAsync(ID, False)
        ' On failure it returns the proxy's reply converted to a ServerReplyContext before any
        ' assignment, so the previously loaded model, or Nothing, stays in place.
        If sr.Success = False Then Return sr.ToServerReplyContext
        ' Replaced only after a successful reply.
        Me.LKAcademicYearTermModel = sr.Model
        ' Success is signalled by a freshly constructed ServerReplyContext rather than by the
        ' proxy's reply.
        Return New ServerReplyContext
    End Function


#End Region

End Class
