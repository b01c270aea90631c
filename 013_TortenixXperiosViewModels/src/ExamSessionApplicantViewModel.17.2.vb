Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Properties - ExamSessionApplicantViewModel - Same Table - ""tblExamSessionApplicant"" -"

#Region "Properties - Same Table - (ExamCentre_)"

#Region "Property - (ExamCentre_ExamBoard)"
            ''' <summary>
            ''' Each _Visible getter maps the user setting from UserCodeCheckVisibility. Hidden
            ''' gives False, Visible and Default give True, and any other enum value gives False.
            ''' Fields like this one, with no Display-mode emptiness check, stay visible by default
            ''' even when nothing is linked.
            ''' </summary>
            Public ReadOnly Property ExamCentre_ExamBoard_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamCentre_ExamBoard")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            Return True
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamCentre_Archive)"
            <VSEditor("tblExamBoardCentre", "Archive")>
            Public ReadOnly Property ExamCentre_Archive As Boolean
                Get
                    ' In design mode no lookup is read, and a fixed value is returned without any
                    ' data. Outside design mode the value comes from the linked centre.
                    If Bootstrapper.IsDesignMode Then
                        Return False
                    Else
                        Dim item As LKExamBoardCentreViewModel = ExamCentre_ExamBoardCentreLK
                        ' A missing centre reads as not archived, so this property cannot tell an
                        ' unlinked centre from one that is not archived.
                        If item Is Nothing Then
                            Return False
                        Else
                            Return item.Archive
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamCentre_Archive_Label As String
                Get
                    Dim lbl As String = ""
                    ' A user-defined label wins. Otherwise the language string for key "Archive"
                    ' is used, with "Archive" as the default text.
                    If Not UserGetLabelDsc("ExamCentre_Archive", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamCentre_Archive_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamCentre_Archive")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            Return True
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#End Region

#Region "Properties - Same Table - (ExamSession_)"

#Region "Property - (ExamSession_ExamSessionLK)"
            Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
                Get
                    ' When the owning view model is exactly an ExamSessionViewModel, its own
                    ' session lookup is returned as is. A subclass does not match, because the
                    ' type is compared with Is rather than TypeOf. In that case the ExamSession ID
                    ' of this row, the cached field and the lookup lists are all ignored, and an
                    ' item assigned through the setter is not what this getter returns.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ExamSessionViewModel) Then
                        Return CType(ParentCollection.ParentUpdateableViewModel, ExamSessionViewModel).LKExamSessionViewModel
                    ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamSessionLK Is Nothing Then
                        Return Nothing
                    ElseIf ParentCollection Is Nothing AndAlso ExamSessionLK Is Nothing Then
                        Return Nothing
                    Else
                        ' The cached item is reused only while its ID still equals ExamSession, so
                        ' changing ExamSession directly forces a new search on the next read.
                        ' Every field getter below reads this property, so a cache miss costs one
                        ' linear scan of the lookup list per field read.
                        If m_ExamSession_ExamSessionLK Is Nothing OrElse Not m_ExamSession_ExamSessionLK.ID = ExamSession Then
                            If ParentCollection IsNot Nothing Then
                                ' The first item whose ID matches wins, and later items with the
                                ' same ID are never reached. When nothing matches, the field keeps
                                ' what it already held.
                                For Each item As LKExamSessionViewModel In ParentCollection.ExamSessionLK
                                    If item.ID = ExamSession Then
                                        m_ExamSession_ExamSessionLK = item
                                        Exit For
                                    End If
                                Next
                            Else
                                For Each item As LKExamSessionViewModel In ExamSessionLK
                                    If item.ID = ExamSession Then
                                        m_ExamSession_ExamSessionLK = item
                                        Exit For
                                    End If
                                Next
                            End If

                        End If
                        ' This can be Nothing when no item has matched since the cache was last
                        ' cleared.
                        Return m_ExamSession_ExamSessionLK
                    End If
                End Get
                Set(value As LKExamSessionViewModel)
                    ' The field is stored before any check, so assigning Nothing clears the cache
                    ' but leaves ExamSession and the modified flags untouched.
                    m_ExamSession_ExamSessionLK = value
                    If m_ExamSession_ExamSessionLK IsNot Nothing Then
                        ' Only a change of ID marks anything modified. Assigning the same item
                        ' again, or another item with the same ID, leaves the row clean.
                        If ExamSession <> m_ExamSession_ExamSessionLK.ID Then
                            ExamSession = m_ExamSession_ExamSessionLK.ID
                            ' An attached row reports its change through the parent collection's
                            ' Modified flag, and a detached row sets its own.
                            If Attached Then
                                ParentCollection.Modified = True
                            Else
                                Modified = True
                            End If
                        End If
                    End If
                End Set
            End Property
#End Region

#Region "Property - (ExamSession_DisplayName)"
            Public ReadOnly Property ExamSession_DisplayName As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        ' Design-mode placeholders name the field so that each binding can be told
                        ' apart without data.
                        Return "(DisplayName)"
                    Else
                        ' Each read goes through ExamSession_ExamSessionLK, so the value follows
                        ' whichever session that property resolves, including the parent's own
                        ' session.
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.DisplayName
                        End If
                    End If
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ExamSessionDsc)"
            ''' <summary>
            ''' The getter returns the lookup's text unchanged and does not apply MaxLength itself.
            ''' </summary>
            <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
            Public ReadOnly Property ExamSession_ExamSessionDsc As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(ExamSessionDsc Value)"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.ExamSessionDsc
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_ExamSessionDsc", lbl) Then
                        ' The language key and the default text differ here. The key follows the
                        ' column name, while the default is the screen wording.
                        lbl = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            ' The empty-value check applies only in Display mode.
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                ' In VB a string compared with "" by = is also equal when it is
                                ' Nothing. So in Display mode the field is hidden both when no
                                ' session is linked and when the description is empty. In any
                                ' other view mode it is shown even when empty.
                                If ExamSession_ExamSessionDsc = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ExamSessionCode)"
            <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
            Public ReadOnly Property ExamSession_ExamSessionCode As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(ExamSessionCode Value)"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.ExamSessionCode
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_ExamSessionCode", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            ' In Display mode a missing or empty code hides the field, because
                            ' Nothing = "" is True in VB.
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                If ExamSession_ExamSessionCode = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ServiceType)"
            <VSEditor("tblExamSession", "ServiceType")>
            Public ReadOnly Property ExamSession_ServiceType As Guid
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            ' Guid is a value type, so Nothing here becomes Guid.Empty, and
                            ' callers cannot tell an unlinked session from one whose ServiceType
                            ' is itself Guid.Empty.
                            Return Nothing
                        Else
                            Return item.ServiceType
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_ServiceType_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_ServiceType", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_ServiceType_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            ' ServiceType has no emptiness check, so with Default it is shown even
                            ' when the getter returned Guid.Empty for an unlinked session.
                            Return True
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_StartDate)"
            <VSEditor("tblExamSession", "StartDate")>
            Public ReadOnly Property ExamSession_StartDate As Date
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return CDate("01-Jan-2000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            ' Date is a value type, so Nothing becomes Date.MinValue. The Visible
                            ' check below compares against that same value.
                            Return Nothing
                        Else
                            Return item.StartDate
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_StartDate_Formatted As String
                Get
                    Dim frmt As String = ""
                    If Not UserGetFormattedValue("ExamSession_StartDate", frmt) Then
                        ' A user-defined format wins. The fallback is a two-digit day, the
                        ' abbreviated month name in the current UI culture and a two-digit year,
                        ' so day 5 of the third month prints as "05-Mar-" plus the last two digits
                        ' of the year under an English UI culture. With no session linked,
                        ' Date.MinValue is formatted rather than an empty string.
                        frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_StartDate)
                    End If
                    Return frmt
                End Get
            End Property
            Public ReadOnly Property ExamSession_StartDate_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_StartDate", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_StartDate_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_StartDate")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                ' An unlinked session yields Date.MinValue from the getter, so in
                                ' Display mode the date is hidden for an unlinked row.
                                If ExamSession_StartDate = Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_EndDate)"
            <VSEditor("tblExamSession", "EndDate")>
            Public ReadOnly Property ExamSession_EndDate As Date
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return CDate("01-Jan-2000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.EndDate
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_EndDate_Formatted As String
                Get
                    Dim frmt As String = ""
                    If Not UserGetFormattedValue("ExamSession_EndDate", frmt) Then
                        ' Same fallback as the start date, so an unlinked session also prints
                        ' Date.MinValue here.
                        frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_EndDate)
                    End If
                    Return frmt
                End Get
            End Property
            Public ReadOnly Property ExamSession_EndDate_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_EndDate", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("EndDate", "End Date")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_EndDate_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_EndDate")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                If ExamSession_EndDate = Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_AcademicYear)"
            <VSEditor("tblExamSession", "AcademicYear")>
            Public ReadOnly Property ExamSession_AcademicYear As Guid
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            ' As with the other Guid fields, an unlinked session gives Guid.Empty
                            ' here.
                            Return Nothing
                        Else
                            Return item.AcademicYear
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_AcademicYear_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_AcademicYear", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_AcademicYear_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_AcademicYear")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            ' AcademicYear is shown by default even when no session is linked,
                            ' unlike the text and date fields.
                            Return True
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_FullDsc)"
            <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
            Public ReadOnly Property ExamSession_FullDsc As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(FullDsc Value)"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.FullDsc
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_FullDsc_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_FullDsc", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("FullDsc", "Full")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_FullDsc_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                ' As with the description, Nothing and "" both hide the field in
                                ' Display mode.
                                If ExamSession_FullDsc = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_Audience)"
            <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
            Public ReadOnly Property ExamSession_Audience As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(Audience Value)"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.Audience
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_Audience_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_Audience", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("Audience", "Audience")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_Audience_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_Audience")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                If ExamSession_Audience = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ActivitySection)"
            <VSEditor("tblExamSession", "ActivitySection")>
            Public ReadOnly Property ExamSession_ActivitySection As Guid?
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            ' For a nullable Guid, Nothing stays null, so HasValue in the Visible
                            ' check below is False when no session is linked.
                            Return Nothing
                        Else
                            Return item.ActivitySection
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_ActivitySection_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_ActivitySection", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_ActivitySection_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                ' A nullable field tests HasValue instead of comparing with "",
                                ' because null is its empty state.
                                If ExamSession_ActivitySection.HasValue = False Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ActivityLevel)"
            <VSEditor("tblExamSession", "ActivityLevel")>
            Public ReadOnly Property ExamSession_ActivityLevel As Guid?
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.ActivityLevel
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_ActivityLevel_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_ActivityLevel", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_ActivityLevel_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                If ExamSession_ActivityLevel.HasValue = False Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_MinimumRequirements)"
            <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
            Public ReadOnly Property ExamSession_MinimumRequirements As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(MinimumRequirements Value)"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.MinimumRequirements
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_MinimumRequirements", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_MinimumRequirements_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                If ExamSession_MinimumRequirements = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_Instructions)"
            <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
            Public ReadOnly Property ExamSession_Instructions As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return "(Instructions Value)"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.Instructions
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_Instructions_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_Instructions", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_Instructions_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_Instructions")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                If ExamSession_Instructions = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_LedgerCode)"
            <VSEditor("tblExamSession", "LedgerCode")>
            Public ReadOnly Property ExamSession_LedgerCode As Guid
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.LedgerCode
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_LedgerCode_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_LedgerCode", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_LedgerCode_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            ' LedgerCode is shown by default whatever its value, including
                            ' Guid.Empty for an unlinked session.
                            Return True
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ExamSessionStatus)"
            <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
            Public ReadOnly Property ExamSession_ExamSessionStatus As String
                Get
                    If Bootstrapper.IsDesignMode Then
                        ' Design mode returns "L", so the formatted value shows "Live" in the
                        ' designer.
                        Return "L"
                    Else
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.ExamSessionStatus
                        End If
                    End If
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted As String
                Get
                    Dim frmt As String = ""
                    If Not UserGetFormattedValue("ExamSession_ExamSessionStatus", frmt) Then
                        ' An unlinked session gives "" here before the codes are examined.
                        If ExamSession_ExamSessionStatus Is Nothing Then
                            frmt = ""
                        Else
                            ' Only "L" and "P" have display text, and any other code, a lower-case
                            ' one included, gives "". The Visible check below tests the raw code
                            ' rather than this text, so such a code still counts as present in
                            ' Display mode.
                            Select Case ExamSession_ExamSessionStatus
                                Case "L"
                                    ' These texts are fixed strings, not looked up through
                                    ' XperiosLanguage as the labels are.
                                    frmt = "Live"
                                Case "P"
                                    frmt = "Pending"
                                Case Else
                                    frmt = ""
                            End Select
                        End If

                    End If
                    Return frmt
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
                Get
                    Dim lbl As String = ""
                    If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", lbl) Then
                        lbl = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
                    End If
                    Return lbl
                End Get
            End Property
            Public ReadOnly Property ExamSession_ExamSessionStatus_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                                ' An unlinked session returns Nothing, which compares equal to ""
                                ' and hides the status in Display mode.
                                If ExamSession_ExamSessionStatus = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
            ''' <summary>
            ''' This key controls the Live option on its own. With Default it is always shown,
            ''' whatever the current status.
            ''' </summary>
            Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible As Boolean
                Get
                    Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                            Return False
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                            Return True
                        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                            Return True
                        Case Else
                            Return False
                    End Select
                End Get
            End Property
#End Region

#End Region
#End Region

    End Class
