' Exposes read-only fields of the hire record that this hire progressed from, by way of a cached
' LKHireViewModel lookup. Each field getter reads ProgressedFrom_HireLK. That property starts a
' background load when the cache is missing or holds a different ID than ProgressedFrom, and
' returns whatever is cached at that moment. Setting the lookup copies its ID into ProgressedFrom
' and flags a modification. Each Label, Formatted and Visible getter first asks a user hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and falls back to a built-in
' default only when the hook returns False.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy.XperiosModelDataProxy
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels

Partial Public Class HireViewModel











    ''' <summary>
    ''' Hub for every ProgressedFrom_* field below. The getter never blocks: when the cached lookup
    ''' is stale it fires the load and still returns the old cached value, or Nothing, until the
    ''' load replaces m_ProgressedFrom_HireLK.
    ''' </summary>
    Public Property [ProgressedFrom_HireLK]() As LKHireViewModel
        Get
            If ProgressedFrom.HasValue Then
                ' The cache counts as stale when nothing is loaded yet or the loaded record's ID
                ' no longer matches ProgressedFrom, for example after ProgressedFrom changes from
                ' 5 to 7 while ID 5 is still cached.
                If m_ProgressedFrom_HireLK Is Nothing OrElse m_ProgressedFrom_HireLK.ID <> ProgressedFrom Then
                    ' The task is not awaited, so each read made while the cache is stale can
                    ' start another load call.
                    Task.Run(Function() EnsureProgressedFrom_HireLKLoadedAsync())
                End If
            Else
                ' An empty ProgressedFrom drops any cached lookup, so the dependent fields fall
                ' back to their empty values instead of showing a previous record.
                m_ProgressedFrom_HireLK = Nothing
            End If


            Return m_ProgressedFrom_HireLK
        End Get
        Set(ByVal value As LKHireViewModel)
            ' Assigning Nothing only clears the cache and leaves ProgressedFrom untouched, so the
            ' next get starts a fresh load for the same ID.
            m_ProgressedFrom_HireLK = value
            If m_ProgressedFrom_HireLK IsNot Nothing Then

                ' ProgressedFrom is nullable, and comparing Nothing with an ID yields Nothing
                ' rather than True. The explicit HasValue test makes an empty key adopt the new
                ' ID. For example, ProgressedFrom Nothing with a lookup ID of 5 evaluates as
                ' Nothing Or True, which is True, so ProgressedFrom becomes 5.
                If ProgressedFrom <> m_ProgressedFrom_HireLK.ID Or Not ProgressedFrom.HasValue Then
                    ProgressedFrom = m_ProgressedFrom_HireLK.ID

                    ' An attached item reports the change on its parent collection; a detached
                    ' item marks itself modified.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing both when no record is linked and while the lookup is still loading in the
    ''' background.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If
            Return lookup.[DisplayName]
        End Get
    End Property

    ''' <summary>
    ''' The type is non-nullable DateTime, so when no lookup is available, Return Nothing yields
    ''' DateTime's default value and not a null.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDateTime")> _
    Public ReadOnly Property [ProgressedFrom_ApplicationDateTime]() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed sample date so designers have something to render without loading data.
                Return CDate("01-Jan-2000")
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.ApplicationDateTime
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Formatted() As String
        Get
            Dim value As String = ""
            ' The hook gets the first chance to format the field. Its value is returned unchanged
            ' when it reports success.
            If Not UserGetFormattedValue("ProgressedFrom_ApplicationDateTime", value) Then
                ' Formats with the current UI culture. For example, 5 March 2021 gives "05-Mar-21"
                ' under an English culture. With no lookup, the default DateTime formats as
                ' "01-Jan-01" rather than an empty string.
                value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [ProgressedFrom_ApplicationDateTime])
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ApplicationDateTime", value) Then
                ' Looks up the localized label by key, with the English text as the fallback.
                value = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Visible() As Boolean
        Get
            ' Hidden always hides the field and CheckPropertyDsc always shows it. AutoCalculate
            ' decides by view mode, and any other result hides the field.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ApplicationDateTime")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.CheckPropertyDsc
                    Return True
                Case CheckVisibilityEnum.AutoCalculate
                    Select Case ViewMode
                        Case ViewModeEnum.DetailsView
                            ' Against a non-nullable DateTime, = Nothing tests for the default
                            ' value. In details view the field is therefore hidden when no lookup
                            ' is loaded, and shown once a real date is present.
                            If [ProgressedFrom_ApplicationDateTime] = Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, unlike ApplicationDateTime, so a linked record without an offer date reads as
    ''' Nothing here.
    ''' </summary>
    <VSEditor("tblHire", "OfferDate")> _
    Public ReadOnly Property [ProgressedFrom_OfferDate]() As System.Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.OfferDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_OfferDate_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_OfferDate", value) Then
                ' An empty date leaves the result as an empty string. Only a real date goes
                ' through the dd-MMM-yy format.
                If [ProgressedFrom_OfferDate].HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [ProgressedFrom_OfferDate])
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_OfferDate_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_OfferDate", value) Then
                value = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_OfferDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_OfferDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.CheckPropertyDsc
                    Return True
                Case CheckVisibilityEnum.AutoCalculate
                    Select Case ViewMode
                        Case ViewModeEnum.DetailsView
                            ' Is Nothing on a nullable date is True when it has no value. Details
                            ' view hides the field both when no record is loaded and when the
                            ' record has no offer date.
                            If [ProgressedFrom_OfferDate] Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as ProgressedFrom_OfferDate: nullable, Nothing when no lookup is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblHire", "AcceptedDate")> _
    Public ReadOnly Property [ProgressedFrom_AcceptedDate]() As System.Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.AcceptedDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcceptedDate_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_AcceptedDate", value) Then
                ' Same rule as the offer date: no value gives an empty string, a value gives the
                ' dd-MMM-yy text.
                If [ProgressedFrom_AcceptedDate].HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [ProgressedFrom_AcceptedDate])
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcceptedDate_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_AcceptedDate", value) Then
                value = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcceptedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_AcceptedDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.CheckPropertyDsc
                    Return True
                Case CheckVisibilityEnum.AutoCalculate
                    Select Case ViewMode
                        Case ViewModeEnum.DetailsView
                            ' Details view shows the accepted date only when one is present.
                            If [ProgressedFrom_AcceptedDate] Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable finish date from the linked record; it reads as Nothing until the lookup is
    ''' available.
    ''' </summary>
    <VSEditor("tblHire", "FinishDate")> _
    Public ReadOnly Property [ProgressedFrom_FinishDate]() As System.Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.FinishDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FinishDate_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_FinishDate", value) Then
                ' Skips formatting when there is no finish date, so the caller receives an empty
                ' string.
                If [ProgressedFrom_FinishDate].HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [ProgressedFrom_FinishDate])
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FinishDate_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_FinishDate", value) Then
                value = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_FinishDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.CheckPropertyDsc
                    Return True
                Case CheckVisibilityEnum.AutoCalculate
                    Select Case ViewMode
                        Case ViewModeEnum.DetailsView
                            ' Details view hides the finish date when it is missing or the lookup
                            ' has not loaded.
                            If [ProgressedFrom_FinishDate] Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable start date from the linked record; it reads as Nothing until the lookup is
    ''' available.
    ''' </summary>
    <VSEditor("tblHire", "StartDate")> _
    Public ReadOnly Property [ProgressedFrom_StartDate]() As System.Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.StartDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_StartDate", value) Then
                ' Formats only a present start date, using the UI culture and the dd-MMM-yy
                ' pattern.
                If [ProgressedFrom_StartDate].HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [ProgressedFrom_StartDate])
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_StartDate", value) Then
                value = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_StartDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.CheckPropertyDsc
                    Return True
                Case CheckVisibilityEnum.AutoCalculate
                    Select Case ViewMode
                        Case ViewModeEnum.DetailsView
                            ' Details view shows the start date only when one is present.
                            If [ProgressedFrom_StartDate] Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid is a value type, so returning Nothing when no lookup is loaded gives Guid's default
    ''' value.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")> _
    Public ReadOnly Property [ProgressedFrom_ServiceType]() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' The service type has a label and visibility rule but no Formatted property in this class.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceType_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ServiceType", value) Then
                value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.CheckPropertyDsc
                    Return True
                Case CheckVisibilityEnum.AutoCalculate
                    ' Unlike the date fields, AutoCalculate shows the service type in every view
                    ' mode, including details view, whatever its value.
                    Select Case ViewMode
                        Case ViewModeEnum.DetailsView
                            'Has to be from code
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries a MaxLength of 1000 for the Notes column. The getter itself
    ''' returns the linked record's text unchanged, or Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblHire", "Notes", MaxLength:=1000)> _
    Public ReadOnly Property [ProgressedFrom_Notes]() As [String]
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If

            Dim lookup As LKHireViewModel = [ProgressedFrom_HireLK]
            If lookup Is Nothing Then
                Return Nothing
            End If

            Return lookup.Notes
        End Get
    End Property

    ''' <summary>
    ''' The notes field has only a label here. It has no Formatted or Visible property, unlike the
    ''' date fields.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Notes_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Notes", value) Then
                value = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return value
        End Get
    End Property












End Class
