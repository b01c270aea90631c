Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Functions returning Top Level Properties for ChildContactID_ContactLK"

    ReadOnly Property ChildContactID_Longitude_Label As String
        Get
            Dim DescriptorLabel As String = ""

            ' When UserGetLabelDsc returns True it has already filled DescriptorLabel. Otherwise
            ' the text is looked up by key, with the second argument as its default.
            If UserGetLabelDsc("ChildContactID_Longitude", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Longitude")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A longitude of exactly 0 counts as empty, so a real value of 0 is
                            ' hidden in View Mode too.
                            If ChildContactID_Longitude = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

            End Select

            ' Reached only for a visibility result not handled above, which then hides the field.
            Return False

        End Get
    End Property

    <VSEditor("tblContact", "Latitude")> _
    ReadOnly Property ChildContactID_Latitude As Single
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode = True Then
                ' Non-zero, so the design-time sample also passes the View Mode visibility check.
                Return 1
            Else
                With ChildContactID_ContactLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If ChildContactID_ContactLK Is Nothing Then
                        ' When no contact is linked, returns 0, which the View Mode visibility
                        ' rule treats as empty.
                        Return 0
                    End If

                    Return ChildContactID_ContactLK.Latitude
                End With

            End If

        End Get
    End Property

    ReadOnly Property ChildContactID_Latitude_Label As String
        Get
            Dim DescriptorLabel As String = ""

            If UserGetLabelDsc("ChildContactID_Latitude", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Latitude")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A latitude of exactly 0 counts as empty, so a real value of 0 is
                            ' hidden in View Mode too. When no contact is linked the getter
                            ' returns 0, so the field is hidden then as well.
                            If ChildContactID_Latitude = 0 Then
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

    <VSEditor("tblContact", "BlockAllCommunication")> _
    ReadOnly Property ChildContactID_BlockAllCommunication As Boolean
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode = True Then
                Return False
            Else
                With ChildContactID_ContactLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If ChildContactID_ContactLK Is Nothing Then
                        Return False
                    End If

                    Return ChildContactID_ContactLK.BlockAllCommunication
                End With

            End If

        End Get
    End Property

    ReadOnly Property ChildContactID_BlockAllCommunication_Label As String
        Get
            Dim DescriptorLabel As String = ""

            If UserGetLabelDsc("ChildContactID_BlockAllCommunication", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_BlockAllCommunication")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    ' Both branches return True because a False flag is still a value, so it is
                    ' never hidden as empty.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)> _
    ReadOnly Property ChildContactID_Tags As String
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode = True Then
                ' Non-empty sample text, so the design-time sample passes the View Mode visibility
                ' check.
                Return "(Tags Value)"
            Else
                With ChildContactID_ContactLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If ChildContactID_ContactLK Is Nothing Then
                        Return Nothing
                    End If

                    Return ChildContactID_ContactLK.Tags
                End With

            End If

        End Get
    End Property

    ReadOnly Property ChildContactID_Tags_Label As String
        Get
            Dim DescriptorLabel As String = ""

            If UserGetLabelDsc("ChildContactID_Tags", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Tags")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A Nothing value, which is returned when no contact is linked, also
                            ' equals "" in VB, so it is hidden too.
                            If ChildContactID_Tags = "" Then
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

    <VSEditor("tblContact", "Archive")> _
    ReadOnly Property ChildContactID_Archive As Boolean
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode = True Then
                Return False
            Else
                With ChildContactID_ContactLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If ChildContactID_ContactLK Is Nothing Then
                        Return False
                    End If

                    Return ChildContactID_ContactLK.Archive
                End With

            End If

        End Get
    End Property

    ReadOnly Property ChildContactID_Archive_Label As String
        Get
            Dim DescriptorLabel As String = ""

            If UserGetLabelDsc("ChildContactID_Archive", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Archive")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    ' Both branches return True because a False flag is still a value, so it is
                    ' never hidden as empty.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblContact", "ArchivedDate")> _
    ReadOnly Property ChildContactID_ArchivedDate As Date?
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode = True Then
                ' VB converts this string to a date implicitly, so the design-time sample always
                ' has a value and stays visible.
                Return "01-Jan-2000"
            Else
                With ChildContactID_ContactLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If ChildContactID_ContactLK Is Nothing Then
                        Return Nothing
                    End If

                    Return ChildContactID_ContactLK.ArchivedDate
                End With

            End If

        End Get
    End Property

    ReadOnly Property ChildContactID_ArchivedDate_Formatted As String
        Get
            Dim FormattedValue As String = ""

            ' A user-defined format takes precedence. Otherwise the date is formatted here, and a
            ' missing date gives "".
            If UserGetFormattedValue("ChildContactID_ArchivedDate", FormattedValue) = False Then
                If ChildContactID_ArchivedDate.HasValue = True Then
                    ' The month abbreviation follows CurrentUICulture. Under an English UI
                    ' culture, 5 March 2021 gives "05-Mar-21".
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChildContactID_ArchivedDate)
                End If

            End If

            Return FormattedValue

        End Get
    End Property

    ReadOnly Property ChildContactID_ArchivedDate_Label As String
        Get
            Dim DescriptorLabel As String = ""

            If UserGetLabelDsc("ChildContactID_ArchivedDate", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ArchivedDate")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A missing date counts as empty, and one is missing whenever no
                            ' contact is linked.
                            If ChildContactID_ArchivedDate.HasValue = False Then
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

    <VSEditor("tblContact", "AnonymisedDate")> _
    ReadOnly Property ChildContactID_AnonymisedDate As Date?
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode = True Then
                Return "01-Jan-2000"
            Else
                With ChildContactID_ContactLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If ChildContactID_ContactLK Is Nothing Then
                        Return Nothing
                    End If

                    Return ChildContactID_ContactLK.AnonymisedDate
                End With

            End If

        End Get
    End Property

    ReadOnly Property ChildContactID_AnonymisedDate_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If UserGetFormattedValue("ChildContactID_AnonymisedDate", FormattedValue) = False Then
                If ChildContactID_AnonymisedDate.HasValue = True Then
                    ' The month abbreviation follows CurrentUICulture. Under an English UI
                    ' culture, 5 March 2021 gives "05-Mar-21".
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChildContactID_AnonymisedDate)
                End If

            End If

            Return FormattedValue

        End Get
    End Property

    ReadOnly Property ChildContactID_AnonymisedDate_Label As String
        Get
            Dim DescriptorLabel As String = ""

            If UserGetLabelDsc("ChildContactID_AnonymisedDate", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If

            Return DescriptorLabel

        End Get
    End Property

    ReadOnly Property ChildContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_AnonymisedDate")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ChildContactID_AnonymisedDate.HasValue = False Then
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

#Region "Functions returning Top Level Properties for JobRole_JobRoleLK"

    ' The JobRole_JobRoleLK property returns a reference to the Linked Record's View Model.
    '
    ' When the current view model is part of a collection (such as the ContactAssociationViewModelCollection) the simplest short cut is to find the essential record 
    ' required within the parent Collection. This enables xml or the database layer to be by-passed.
    '
    ' If this ViewModel is being used in "Design Mode" then we cannot obtain a collection object or a database record.
    ' If this ViewModel is being used as part of a DialogViewModel in "Design Mode" then the collection object has no underlying database record.

    Property JobRole_JobRoleLK As LKJobRoleViewModel
        Get
            ' Lookup order is: parent record card first, then the collection's JobRoleLK list,
            ' then this item's own JobRoleLK list. When the parent card is a JobRoleViewModel, its
            ' LK view model is returned whatever the JobRole value is, as long as JobRole is not
            ' Nothing. A Nothing JobRole always gives Nothing.
            If JobRole IsNot Nothing Then
                'Is the ParentView available?
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(JobRoleViewModel) Then
                    'ParentView Found
                    Return (CType(ParentCollection.ParentRecordCardViewModel, JobRoleViewModel)).LKJobRoleViewModel
                Else
                    'ParentView NOT Found
                    'Is this OBL being used in a DialogView in Design Mode from another ViewModel?
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.JobRoleLK Is Nothing Then
                        ' The collection exists but has no job role list, as in a dialog in design
                        ' mode, so there is nothing to search.
                        Return Nothing
                    End If
                    If ParentCollection Is Nothing AndAlso JobRoleLK Is Nothing Then
                        Return Nothing
                    End If

                    'Are we already pointing at the correct record?
                    If m_JobRole_JobRoleLK Is Nothing OrElse m_JobRole_JobRoleLK.ID <> JobRole Then
                        m_JobRole_JobRoleLK = Nothing
                        ' Find the record in the collection.
                        If ParentCollection IsNot Nothing Then
                            ' The first row whose ID matches is cached and the scan stops there,
                            ' so later rows with the same ID are never used.
                            For Each ParentRow In ParentCollection.JobRoleLK
                                If ParentRow.ID = JobRole Then
                                    ' The cached row stays valid only while its ID equals JobRole.
                                    ' A different JobRole triggers a fresh scan on the next read.
                                    m_JobRole_JobRoleLK = ParentRow
                                    Exit For
                                End If
                            Next
                        Else
                            For Each ParentRow In JobRoleLK
                                If ParentRow.ID = JobRole Then
                                    m_JobRole_JobRoleLK = ParentRow
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' While JobRole is unchanged, repeated reads return the cached row without
                    ' scanning the list again.
                    Return m_JobRole_JobRoleLK
                End If
            End If

            'If we get to here then the route does not point to anything
            Return Nothing

        End Get

        Set(value As LKJobRoleViewModel)
            m_JobRole_JobRoleLK = value
            ' Only a non-Nothing value can change JobRole. Assigning Nothing clears the cached row
            ' but leaves JobRole as it was. When JobRole is Nothing, the <> test yields Nothing,
            ' which If treats as False, so the explicit Is Nothing test is what lets a first link
            ' be written.
            If m_JobRole_JobRoleLK IsNot Nothing AndAlso (JobRole <> m_JobRole_JobRoleLK.ID OrElse JobRole Is Nothing) Then
                JobRole = m_JobRole_JobRoleLK.ID
                ' An attached item reports its change through ParentCollection.Modified rather
                ' than its own Modified flag, so ParentCollection must be set whenever Attached is
                ' True.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set

    End Property

    ReadOnly Property JobRole_DisplayName() As String
        Get
            'If in design mode return a default value
            If Bootstrapper.isDesignMode Then
                ' A placeholder so the design surface has text to show.
                Return "(DisplayName)"
            Else
                With JobRole_JobRoleLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If JobRole_JobRoleLK Is Nothing Then
                        Return Nothing
                    End If
                    Return JobRole_JobRoleLK.DisplayName
                End With
            End If
        End Get
    End Property

    <VSEditor("tblJobRole", "JobRoleDsc", MaxLength:=100)>
    ReadOnly Property JobRole_JobRoleDsc() As String
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode Then
                Return "(JobRoleDsc Value)"
            Else
                With JobRole_JobRoleLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If JobRole_JobRoleLK Is Nothing Then
                        Return Nothing
                    End If
                    Return JobRole_JobRoleLK.JobRoleDsc
                End With
            End If
        End Get
    End Property

    Public ReadOnly Property JobRole_JobRoleDsc_Label() As String
        Get
            Dim DescriptorLabel As String = ""
            ' When UserGetLabelDsc returns True it has already filled DescriptorLabel. Otherwise
            ' the text is looked up by key, with the second argument as its default.
            If UserGetLabelDsc("JobRole_JobRoleDsc", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("JobRoleDsc", "Job Role")
            End If

            Return DescriptorLabel

        End Get
    End Property

    Public ReadOnly Property JobRole_JobRoleDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole_JobRoleDsc")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            ' Nothing, which is returned when no job role is linked, also equals
                            ' "" in VB, so the field is hidden in View Mode.
                            If JobRole_JobRoleDsc = "" Then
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


    <VSEditor("tblJobRole", "Archive")>
    ReadOnly Property JobRole_Archive() As Boolean
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                With JobRole_JobRoleLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If JobRole_JobRoleLK Is Nothing Then
                        Return False
                    End If
                    Return JobRole_JobRoleLK.Archive
                End With
            End If
        End Get
    End Property

    Public ReadOnly Property JobRole_Archive_Label() As String
        Get
            Dim DescriptorLabel As String = ""
            If UserGetLabelDsc("JobRole_Archive", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return DescriptorLabel

        End Get
    End Property

    Public ReadOnly Property JobRole_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole_Archive")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    ' Both branches return True because a False flag is still a value, so it is
                    ' never hidden as empty.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property


#End Region

#Region "Functions returning Top Level Properties for Persona_PersonaLK"

    ' The Persona_PersonaLK property returns a reference to the Linked Record's View Model.
    '
    ' When the current view model is part of a collection (such as the ContactAssociationViewModelCollection) the simplest short cut is to find the essential record 
    ' required within the parent Collection. This enables xml or the database layer to be by-passed.
    '
    ' If this ViewModel is being used in "Design Mode" then we cannot obtain a collection object or a database record.
    ' If this ViewModel is being used as part of a DialogViewModel in "Design Mode" then the collection object has no underlying database record.

    Property Persona_PersonaLK As LKPersonaViewModel
        Get
            ' Lookup order is: parent record card first, then the collection's PersonaLK list,
            ' then this item's own PersonaLK list. When the parent card is a PersonaViewModel, its
            ' LK view model is returned whatever the Persona value is, as long as Persona is not
            ' Nothing. A Nothing Persona always gives Nothing.
            If Persona IsNot Nothing Then
                'Is the ParentView available?
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(PersonaViewModel) Then
                    'ParentView Found
                    Return (CType(ParentCollection.ParentRecordCardViewModel, PersonaViewModel)).LKPersonaViewModel
                Else
                    'ParentView NOT Found
                    'Is this OBL being used in a DialogView in Design Mode from another ViewModel?
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.PersonaLK Is Nothing Then
                        ' The collection exists but has no persona list, as in a dialog in design
                        ' mode, so there is nothing to search.
                        Return Nothing
                    End If
                    If ParentCollection Is Nothing AndAlso PersonaLK Is Nothing Then
                        Return Nothing
                    End If

                    'Are we already pointing at the correct record?
                    If m_Persona_PersonaLK Is Nothing OrElse m_Persona_PersonaLK.ID <> Persona Then
                        m_Persona_PersonaLK = Nothing
                        ' Find the record in the collection.
                        If ParentCollection IsNot Nothing Then
                            For Each ParentRow In ParentCollection.PersonaLK
                                If ParentRow.ID = Persona Then
                                    ' The first row whose ID matches is cached and the scan stops
                                    ' there, so later rows with the same ID are never used.
                                    m_Persona_PersonaLK = ParentRow
                                    Exit For
                                End If
                            Next
                        Else
                            For Each ParentRow In PersonaLK
                                If ParentRow.ID = Persona Then
                                    m_Persona_PersonaLK = ParentRow
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' While Persona is unchanged, repeated reads return the cached row without
                    ' scanning the list again.
                    Return m_Persona_PersonaLK
                End If
            End If

            'If we get to here then the route does not point to anything
            Return Nothing

        End Get

        Set(value As LKPersonaViewModel)
            m_Persona_PersonaLK = value
            ' Only a non-Nothing value can change Persona. Assigning Nothing clears the cached row
            ' but leaves Persona as it was. When Persona is Nothing, the <> test yields Nothing,
            ' which If treats as False, so the explicit Is Nothing test is what lets a first link
            ' be written.
            If m_Persona_PersonaLK IsNot Nothing AndAlso (Persona <> m_Persona_PersonaLK.ID OrElse Persona Is Nothing) Then
                Persona = m_Persona_PersonaLK.ID
                ' An attached item reports its change through ParentCollection.Modified rather
                ' than its own Modified flag, so ParentCollection must be set whenever Attached is
                ' True.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set

    End Property

    ReadOnly Property Persona_DisplayName() As String
        Get
            'If in design mode return a default value
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                With Persona_PersonaLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If Persona_PersonaLK Is Nothing Then
                        Return Nothing
                    End If
                    Return Persona_PersonaLK.DisplayName
                End With
            End If
        End Get
    End Property

    <VSEditor("tblPersona", "PersonaDsc", MaxLength:=100)>
    ReadOnly Property Persona_PersonaDsc() As String
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode Then
                Return "(PersonaDsc Value)"
            Else
                With Persona_PersonaLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If Persona_PersonaLK Is Nothing Then
                        Return Nothing
                    End If
                    Return Persona_PersonaLK.PersonaDsc
                End With
            End If
        End Get
    End Property

    Public ReadOnly Property Persona_PersonaDsc_Label() As String
        Get
            Dim DescriptorLabel As String = ""
            If UserGetLabelDsc("Persona_PersonaDsc", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("PersonaDsc", "Persona")
            End If

            Return DescriptorLabel

        End Get
    End Property

    Public ReadOnly Property Persona_PersonaDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona_PersonaDsc")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            ' Nothing, which is returned when no persona is linked, also equals ""
                            ' in VB, so the field is hidden in View Mode.
                            If Persona_PersonaDsc = "" Then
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


    <VSEditor("tblPersona", "PersonaFullDsc", MaxLength:=10000)>
    ReadOnly Property Persona_PersonaFullDsc() As String
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode Then
                Return "(PersonaFullDsc Value)"
            Else
                With Persona_PersonaLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If Persona_PersonaLK Is Nothing Then
                        Return Nothing
                    End If
                    Return Persona_PersonaLK.PersonaFullDsc
                End With
            End If
        End Get
    End Property

    Public ReadOnly Property Persona_PersonaFullDsc_Label() As String
        Get
            Dim DescriptorLabel As String = ""
            If UserGetLabelDsc("Persona_PersonaFullDsc", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("PersonaFullDsc", "Persona Full")
            End If

            Return DescriptorLabel

        End Get
    End Property

    Public ReadOnly Property Persona_PersonaFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona_PersonaFullDsc")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    'In View Mode or Dialog View, if the bound field is empty, hide it.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            If Persona_PersonaFullDsc = "" Then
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


    <VSEditor("tblPersona", "Archive")>
    ReadOnly Property Persona_Archive() As Boolean
        Get
            'If in design mode return a default value - neccessary for Xceed Grid 
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                With Persona_PersonaLK
                    'Get a default value in situations like a dialog view model that hosts a list view model in design mode.
                    If Persona_PersonaLK Is Nothing Then
                        Return False
                    End If
                    Return Persona_PersonaLK.Archive
                End With
            End If
        End Get
    End Property

    Public ReadOnly Property Persona_Archive_Label() As String
        Get
            Dim DescriptorLabel As String = ""
            If UserGetLabelDsc("Persona_Archive", DescriptorLabel) = False Then
                DescriptorLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return DescriptorLabel

        End Get
    End Property

    Public ReadOnly Property Persona_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona_Archive")
                'Return the user's Always/Never Visible setting.
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                'Visibility is being determined by the original Visibility Function() 
                Case CheckVisibilityEnum.VisibleUsingFunction
                    ' Both branches return True because a False flag is still a value, so it is
                    ' never hidden as empty.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property


#End Region

    ''' <summary>
    ''' Builds a sample item over an empty collection and a blank model, for use at design time. It
    ''' touches no database record.
    ''' </summary>
    Shared ReadOnly Property ContactAssociationViewModel_DesignMode As ContactAssociationViewModel
        Get
            Dim UIItemModel As New ContactAssociationViewModel(New ContactAssociationViewModelCollection, True)
            Dim ItemModel As New ContactAssociationModel
            ' The model must be attached before the item is returned, or its bound properties have
            ' nothing to read.
            UIItemModel.ItemModelBase = ItemModel
            Return UIItemModel
        End Get
    End Property

    Property EditDetailVisible() As Boolean
        Get
            Return m_EditDetailVisible
        End Get
        Set(value As Boolean)
            ' The notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(Of Boolean)(m_EditDetailVisible, value, "") = True Then
                RaisePropertyChanged("EditDetailVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name shown depends on the collection's association type. Child uses ContactName as it
    ''' is. Parent joins Title, FirstName and LastName with single spaces and skips empty parts. For
    ''' example "Mr", "" and "Smith" give "Mr Smith". Any other type gives "". ParentCollection must
    ''' not be Nothing.
    ''' </summary>
    ReadOnly Property FullName As String
        Get
            Dim sValue As String = ""

            Select Case ParentCollection.ContactAssociationType

                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child

                    sValue = Me.LKContactAssociationViewModel.ContactName

                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent

                    ' In VB a Nothing string equals "", so missing parts are skipped the same way
                    ' as blank ones.
                    If Me.LKContactAssociationViewModel.Title <> "" Then
                        sValue = Me.LKContactAssociationViewModel.Title
                    End If

                    If Me.LKContactAssociationViewModel.FirstName <> "" Then
                        If sValue <> "" Then
                            sValue = sValue & " "
                        End If

                        sValue = sValue & Me.LKContactAssociationViewModel.FirstName

                    End If

                    If Me.LKContactAssociationViewModel.LastName <> "" Then
                        If sValue <> "" Then
                            sValue = sValue & " "
                        End If

                        sValue = sValue & Me.LKContactAssociationViewModel.LastName

                    End If

            End Select

            Return sValue

        End Get
    End Property

    ReadOnly Property ContactTypeIconPath As String
        Get
            ' Child maps to "Organisation" and Parent maps to "Individual". Any other type falls
            ' through to "". ParentCollection must not be Nothing.
            Select Case ParentCollection.ContactAssociationType

                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child

                    Return "Organisation"

                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent

                    Return "Individual"

            End Select

            Return ""

        End Get
    End Property

    ReadOnly Property ContactTypeToolTip As String
        Get
            ' Uses the same mapping as ContactTypeIconPath. Keep the two in step.
            Select Case ParentCollection.ContactAssociationType

                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child

                    Return "Organisation"

                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent

                    Return "Individual"

            End Select

            Return ""

        End Get
    End Property

    ''' <summary>
    ''' Any value of IsPrimaryContact other than True gives the secondary colour.
    ''' </summary>
    ReadOnly Property ContactTypeColour As StandardColoursEnum
        Get
            If Me.IsPrimaryContact = True Then
                Return StandardColoursEnum.Primary
            Else
                Return StandardColoursEnum.Secondary
            End If
        End Get
    End Property

    ''' <summary>
    ''' An empty GUID is normalised to Nothing, so "no job role" and "no persona" are stored one way
    ''' only. That lets the lookup properties test with Is Nothing. If the assignment raises this
    ''' method again, Nothing fails the Guid.Empty comparison, so the call does not repeat. Other
    ''' property names fall through and do nothing here.
    ''' </summary>
    Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName

            Case "JobRole"

                If JobRole = Guid.Empty Then
                    JobRole = Nothing
                End If
                ' Leaves at once after normalising, so nothing further runs for this property.
                Exit Sub
            Case "Persona"

                ' An empty GUID is treated as no persona.
                If Persona = Guid.Empty Then
                    Persona = Nothing
                End If
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Any change to this item marks the parent record card as modified too. ParentCollection and
    ''' its ParentRecordCardViewModel must both exist before Modified is set to True, or this raises
    ''' a NullReferenceException.
    ''' </summary>
    Overrides Sub ModifiedChanged()
        'Modified propertychanged
        If Modified = True Then
            'Always trigger the parent changes
            ParentCollection.ParentRecordCardViewModel.Modified = True
        End If
    End Sub
End Class
