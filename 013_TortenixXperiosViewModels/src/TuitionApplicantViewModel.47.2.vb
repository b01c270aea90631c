Imports Microsoft
Imports Microsoft.SqlServer
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Properties"

#Region "ProgressedFrom"
#Region "ProgressedFrom.ContactTimeEquiv"


    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv_Label() As String
        Get
            Dim result As String = ""

            ' A user-defined label under the prefixed name wins. Otherwise the language string
            ' is looked up by the plain field name with an English default, so the
            ' ProgressedFrom_ and TransferedFrom_ captions share translations with the plain
            ' field.
            If Not UserGetLabelDsc("ProgressedFrom_ContactTimeEquiv", result) Then result = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv_Visible() As Boolean
        Get

            ' Visibility rule shared by the properties below. NeverVisible and AlwaysVisible
            ' come from the user configuration and are used as they are. DynamicVisible shows
            ' the field in every mode except View_Mode, where an empty value hides it.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' In View_Mode under DynamicVisible, the field is hidden only when it
                        ' holds 0. A Nothing value compared with 0 gives Nothing, which If
                        ' treats as False, so a missing value falls to the Else branch and
                        ' stays visible.
                        If ProgressedFrom_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any visibility result other than the three handled above hides the field.
            Return False
        End Get
    End Property


#End Region
#Region "ProgressedFrom.BandTimeEquivType"

    ''' <summary>
    ''' Get the BandTimeEquivType
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")> _
    Public ReadOnly Property ProgressedFrom_BandTimeEquivType() As Boolean?
        Get
            ' At design time the lookup is never touched and a fixed placeholder is returned,
            ' so the designer needs no database.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' This is Nothing whenever the progressed-from rate lookup is not available.
                Return ProgressedFrom_TuitionApplicantLK?.BandTimeEquivType
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BandTimeEquivType_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ProgressedFrom_BandTimeEquivType", result) Then result = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BandTimeEquivType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    ' For this field, DynamicVisible has no value test. It shows in every view
                    ' mode, so it behaves like AlwaysVisible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ProgressedFrom.ContactTimeBand1Pupils"

    ''' <summary>
    ''' Get the ContactTimeBand1Pupils
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")> _
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Pupils() As Integer?
        Get
            ' Design-time placeholder, so the designer shows a non-zero value that passes the
            ' View_Mode visibility test.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return ProgressedFrom_TuitionApplicantLK?.ContactTimeBand1Pupils
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Pupils_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ProgressedFrom_ContactTimeBand1Pupils", result) Then result = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1Pupils")
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Pupils_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' Same rule as ContactTimeEquiv. The field is hidden for an actual 0,
                        ' while Nothing, meaning no rate has loaded, is shown.
                        If ProgressedFrom_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ProgressedFrom.ContactTimeBand1Duration"

    ''' <summary>
    ''' Get the ContactTimeBand1Duration
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")> _
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return ProgressedFrom_TuitionApplicantLK?.ContactTimeBand1Duration
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ProgressedFrom_ContactTimeBand1Duration", result) Then result = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1Duration")
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        If ProgressedFrom_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ProgressedFrom.ContactTimeBand2Duration"

    ''' <summary>
    ''' Get the ContactTimeBand2Duration
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")> _
    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return ProgressedFrom_TuitionApplicantLK?.ContactTimeBand2Duration
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ProgressedFrom_ContactTimeBand2Duration", result) Then result = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2Duration")
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        If ProgressedFrom_ContactTimeBand2Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom.ActivityDsc"

    ''' <summary>
    ''' Get the ActivityDsc
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)> _
    Public ReadOnly Property ProgressedFrom_ActivityDsc() As String
        Get
            ' Design-time placeholder text, which is not empty and so stays visible under
            ' DynamicVisible.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                Return ProgressedFrom_TuitionApplicantLK?.ActivityDsc
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityDsc_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ProgressedFrom_ActivityDsc", result) Then result = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' Visual Basic's string = treats Nothing as equal to "", so both a
                        ' missing lookup and an empty description hide the field in View_Mode.
                        If ProgressedFrom_ActivityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#End Region



#End Region
#Region "Accessor method"
    ''' <summary>
    ''' Loads the application this one was transferred from into
    ''' m_TransferedFrom_TuitionApplicantLK and returns only when that is done. If the field
    ''' already holds the same ID, nothing is queried. If TransferedFrom is Nothing, the field
    ''' is cleared.
    ''' </summary>
    Public Async Function EnsureTransferedFrom_TuitionApplicantLKLoadedAsync() As Task
        If TransferedFrom IsNot Nothing Then
            If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom.Value Then

                ' The lookup cache belongs to the table-level view model two collections up.
                ' If the row has no such parent, nothing is loaded and the field keeps its
                ' previous value, which may be an application with a different ID.
                Dim tableViewModel As TuitionApplicantViewModel = ParentCollection?.ParentCollection
                If tableViewModel IsNot Nothing Then
                    Dim LKCacheCol As TablesLKCacheCollection = tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache

                    ' The cache is tried first so that rows transferred from the same
                    ' application share one instance and one query. A miss sets the field to
                    ' Nothing, which the next step relies on.
                    m_TransferedFrom_TuitionApplicantLK = LKCacheCol.GetCache(TransferedFrom)

                    If m_TransferedFrom_TuitionApplicantLK Is Nothing Then
                        ' Any TransferedFrom_ property that reads a new field from the lookup
                        ' needs that column added here and in the matching list inside the
                        ' property getter. Otherwise the row loaded here will not carry it.
                        Dim mySelectStatement As New SelectStatement("vwTuitionApplicant", False, "")
                        With mySelectStatement
                            .AddSingleCriteria("ID", OperandConstants.Equals, TransferedFrom)
                            mySelectStatement.AddColumn("ID")
                            mySelectStatement.AddColumn("ApplicationType")
                            mySelectStatement.AddColumn("DisplayName")
                            mySelectStatement.AddColumn("PupilID")
                            mySelectStatement.AddColumn("Booker")
                            mySelectStatement.AddColumn("ServiceType")
                            mySelectStatement.AddColumn("VenueContactID")
                            mySelectStatement.AddColumn("Debtor")
                            mySelectStatement.AddColumn("ActivityPlan")
                            mySelectStatement.AddColumn("ApplicationDateTime")
                            mySelectStatement.AddColumn("ApplicationRef")
                            mySelectStatement.AddColumn("Status")

                            Dim oTable As Tortenix.Core.DataProxy.Table = Await _TortenixContext.RunSelectStatementReturnTableAsync(mySelectStatement)
                            ' Only exactly one matching row is used. With zero rows, or more
                            ' than one, the field stays Nothing and nothing is cached, so the
                            ' next call queries again.
                            If oTable IsNot Nothing AndAlso oTable.Count = 1 Then
                                Dim dr As TablesLK.DataRow = CType(oTable.Rows(0), TablesLK.DataRow)

                                m_TransferedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel(Nothing, dr, _TortenixContext, UserSecurityGroups, tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache)
                                m_TransferedFrom_TuitionApplicantLK.LoadFromRow(dr)
                                ' Adding to the shared cache lets later rows with the same
                                ' TransferedFrom take the cache branch instead of querying.
                                tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache.AddCache(m_TransferedFrom_TuitionApplicantLK)
                            End If

                        End With
                    Else
                        ' A cache hit still calls Load on the shared instance, so every row
                        ' that picks it up calls it again.
                        m_TransferedFrom_TuitionApplicantLK.Load()
                    End If


                End If
            End If
        Else
            ' With no TransferedFrom there is nothing to load, so any previously loaded
            ' application is dropped.
            m_TransferedFrom_TuitionApplicantLK = Nothing
        End If
    End Function

    ''' <summary>
    ''' Reading this property never waits for the database. It returns whatever is in the field
    ''' right now, so the first read after TransferedFrom changes gives Nothing or the previous
    ''' application. Code that needs the loaded value should await
    ''' EnsureTransferedFrom_TuitionApplicantLKLoadedAsync before reading.
    ''' </summary>
    Public Property TransferedFrom_TuitionApplicantLK() As LKTuitionApplicantViewModel
        Get
            If TransferedFrom IsNot Nothing Then
                If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom Then
                    ' The background load is started and not awaited, so the Return below runs
                    ' before it finishes. Each read while the field is missing or holds a
                    ' different ID schedules another load, so several reads in a row can run
                    ' several loads at once. This body repeats
                    ' EnsureTransferedFrom_TuitionApplicantLKLoadedAsync step for step and
                    ' must be kept in step with it.
                    Task.Run(Async Function()
                                 ' TransferedFrom and the field are checked again because they
                                 ' may have changed between scheduling the task and the task
                                 ' running.
                                 If TransferedFrom IsNot Nothing Then
                                     If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom.Value Then

                                         Dim tableViewModel As TuitionApplicantViewModel = ParentCollection?.ParentCollection
                                         If tableViewModel IsNot Nothing Then
                                             Dim LKCacheCol As TablesLKCacheCollection = tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache

                                             m_TransferedFrom_TuitionApplicantLK = LKCacheCol.GetCache(TransferedFrom)

                                             If m_TransferedFrom_TuitionApplicantLK Is Nothing Then
                                                 Dim mySelectStatement As New SelectStatement("vwTuitionApplicant", False, "")
                                                 With mySelectStatement
                                                     .AddSingleCriteria("ID", OperandConstants.Equals, TransferedFrom)
                                                     mySelectStatement.AddColumn("ID")
                                                     mySelectStatement.AddColumn("ApplicationType")
                                                     mySelectStatement.AddColumn("DisplayName")
                                                     mySelectStatement.AddColumn("PupilID")
                                                     mySelectStatement.AddColumn("Booker")
                                                     mySelectStatement.AddColumn("ServiceType")
                                                     mySelectStatement.AddColumn("VenueContactID")
                                                     mySelectStatement.AddColumn("Debtor")
                                                     mySelectStatement.AddColumn("ActivityPlan")
                                                     mySelectStatement.AddColumn("ApplicationDateTime")
                                                     mySelectStatement.AddColumn("ApplicationRef")
                                                     mySelectStatement.AddColumn("Status")

                                                     Dim oTable As Tortenix.Core.DataProxy.Table = Await _TortenixContext.RunSelectStatementReturnTableAsync(mySelectStatement)
                                                     If oTable IsNot Nothing AndAlso oTable.Count = 1 Then
                                                         Dim dr As TablesLK.DataRow = CType(oTable.Rows(0), TablesLK.DataRow)

                                                         m_TransferedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel(Nothing, dr, _TortenixContext, UserSecurityGroups, tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache)
                                                         m_TransferedFrom_TuitionApplicantLK.LoadFromRow(dr)
                                                         tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache.AddCache(m_TransferedFrom_TuitionApplicantLK)
                                                     End If

                                                 End With
                                             Else
                                                 m_TransferedFrom_TuitionApplicantLK.Load()
                                             End If


                                         End If
                                     End If
                                 Else
                                     ' Clears the field if TransferedFrom became Nothing
                                     ' before the task ran.
                                     m_TransferedFrom_TuitionApplicantLK = Nothing
                                 End If
                             End Function)
                End If

            Else
                ' With no TransferedFrom, any stale lookup is dropped so the dependent
                ' properties return Nothing.
                m_TransferedFrom_TuitionApplicantLK = Nothing
            End If

            Return m_TransferedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' Assigning Nothing clears only the cached lookup and leaves TransferedFrom
            ' unchanged. Only an application with a different ID updates TransferedFrom and
            ' sets a modified flag.
            m_TransferedFrom_TuitionApplicantLK = value
            If m_TransferedFrom_TuitionApplicantLK IsNot Nothing Then
                If TransferedFrom Is Nothing OrElse TransferedFrom <> m_TransferedFrom_TuitionApplicantLK.ID Then
                    TransferedFrom = m_TransferedFrom_TuitionApplicantLK.ID
                    ' A row attached to a collection marks the collection as modified rather
                    ' than itself. A detached row marks itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransferedFrom_DisplayName() As String
        Get
            ' At design time a placeholder is returned instead of triggering the lookup load
            ' in TransferedFrom_TuitionApplicantLK.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading this starts a background load when the lookup is missing or stale,
                ' and returns Nothing until that load completes.
                Return TransferedFrom_TuitionApplicantLK?.DisplayName
            End If

        End Get
    End Property


    ''' <summary>
    ''' Get the PupilID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")> _
    Public ReadOnly Property TransferedFrom_PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing until the transferred-from lookup has loaded, or when TransferedFrom
                ' is empty.
                Return TransferedFrom_TuitionApplicantLK?.PupilID
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilID_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_PupilID", result) Then result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' Only Nothing hides the field. Any Guid value, including one from a
                        ' lookup that has loaded, keeps it visible.
                        If TransferedFrom_PupilID IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the Booker
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")> _
    Public ReadOnly Property TransferedFrom_Booker() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' As for PupilID, this stays Nothing until the lookup has loaded.
                Return TransferedFrom_TuitionApplicantLK?.Booker
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Booker_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_Booker", result) Then result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Booker_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        If TransferedFrom_Booker IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the ServiceType
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")> _
    Public ReadOnly Property TransferedFrom_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TransferedFrom_TuitionApplicantLK?.ServiceType
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceType_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_ServiceType", result) Then result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' No value test applies under DynamicVisible here, so the field is
                        ' shown in every view mode.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the VenueContactID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")> _
    Public ReadOnly Property TransferedFrom_VenueContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TransferedFrom_TuitionApplicantLK?.VenueContactID
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactID_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_VenueContactID", result) Then result = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' As for ServiceType, DynamicVisible shows this field in every mode.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the Debtor
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")> _
    Public ReadOnly Property TransferedFrom_Debtor() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing while the lookup is not loaded, which hides the field under
                ' DynamicVisible in View_Mode.
                Return TransferedFrom_TuitionApplicantLK?.Debtor
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Debtor_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_Debtor", result) Then result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Debtor_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        If TransferedFrom_Debtor IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the ActivityPlan
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")> _
    Public ReadOnly Property TransferedFrom_ActivityPlan() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing while the lookup is not loaded, which hides the field under
                ' DynamicVisible in View_Mode.
                Return TransferedFrom_TuitionApplicantLK?.ActivityPlan
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityPlan_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_ActivityPlan", result) Then result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityPlan_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        If TransferedFrom_ActivityPlan IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the ApplicationDateTime
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")> _
    Public ReadOnly Property TransferedFrom_ApplicationDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return TransferedFrom_TuitionApplicantLK?.ApplicationDateTime
            End If

        End Get
    End Property

    ''' <summary>
    ''' Get the Formatted ApplicationDateTime
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Formatted() As String
        Get
            Dim result As String = ""

            ' A user-defined format for the field takes precedence over the built-in pattern.
            If Not UserGetFormattedValue("TransferedFrom_ApplicationDateTime", result) Then
                ' This applies only when no user format is defined for the field. It gives a
                ' two-digit day, the month abbreviation in the current UI culture and a
                ' two-digit year.
                result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ApplicationDateTime)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_ApplicationDateTime", result) Then result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' Nothing for a Date is its default value, so this hides only the
                        ' default date, not a missing lookup as such.
                        If TransferedFrom_ApplicationDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the ApplicationRef
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)> _
    Public ReadOnly Property TransferedFrom_ApplicationRef() As String
        Get
            ' Design-time placeholder text. Real values come from the lookup and are limited
            ' to 20 characters by the column attribute.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                ' A lookup that is not loaded gives Nothing, which the visibility test treats
                ' like "".
                Return TransferedFrom_TuitionApplicantLK?.ApplicationRef
            End If

        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ApplicationRef_Label() As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("TransferedFrom_ApplicationRef", result) Then result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ApplicationRef_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View_Mode Then
                        ' As with ActivityDsc, both Nothing and "" count as empty here.
                        If TransferedFrom_ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Get the Status
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)> _
    Public ReadOnly Property TransferedFrom_Status() As String
        Get
            ' Design-time placeholder within the column's MaxLength of 1.
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Return TransferedFrom_TuitionApplicantLK?.Status
            End If

        End Get
    End Property

#End Region
End Class
