Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Visibility"


    ''' <summary>
    ''' The category-group fields have no Browse check. With no override they are always shown.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    ' Any visibility value other than Hidden, Visible or Default hides the field.
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property


#End Region
#Region "Properties"


#Region "Fields Enumeration"


#Region "LKViewModels Enumeration"


    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Guid?
        Get
            ' In design mode a fixed placeholder is returned, so the designer can show the field
            ' without resolving any lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Remission_RemissionLK
            ' The result is Guid?, so a missing remission stays null.
            ' Remission_ServiceType_Visible relies on that null.
            If LK Is Nothing Then Return Nothing
            Return LK.ServiceType
        End Get
    End Property


    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim repString As String = ""
            ' A per-site label registered under the field's full name wins. Otherwise the caption
            ' comes from the language table, using the English text when no translation exists.
            If UserGetLabelDsc("Remission_ServiceType", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode an unset service type hides the field. In any other mode
                        ' the field shows even when empty.
                        If Remission_ServiceType Is Nothing Then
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


    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK = Remission_RemissionLK
            ' Nothing converted to Byte is 0. So when no remission is found this reads as year 0,
            ' which can't be told apart from a stored 0.
            If LK Is Nothing Then Return Nothing
            Return LK.FromSchoolYear
        End Get
    End Property


    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Remission_FromSchoolYear", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True because a Byte always holds a value. With no
                    ' override this field is never hidden, and only a Hidden override removes it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK = Remission_RemissionLK
            ' As with FromSchoolYear, a missing remission gives 0 here rather than an empty value.
            If LK Is Nothing Then Return Nothing
            Return LK.ToSchoolYear
        End Get
    End Property


    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Remission_ToSchoolYear", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Always shown unless overridden, as with FromSchoolYear.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK = Remission_RemissionLK
            ' Nothing converted to Boolean is False. So a missing remission reads as not archived.
            If LK Is Nothing Then Return Nothing
            Return LK.Archive
        End Get
    End Property


    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Remission_Archive", repString) = False Then
                ' The language key "Archive" is shared with Subject_Archive_Label, so a
                ' translation changes both captions. An override under "Remission_Archive" changes
                ' only this one.
                repString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so only a Hidden override hides the archive flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LKViewModels Enumeration"


    ''' <summary>
    ''' Holds the last item found for Subject. It stays valid only because each read compares its ID
    ''' with Subject.
    ''' </summary>
    Private m_Subject_SubjectLK As LKSubjectViewModel

    ''' <summary>
    ''' Finds the lookup item for Subject, in this order. It returns nothing when Subject is empty.
    ''' It returns the parent's own item when this row sits under a SubjectViewModel. It returns
    ''' nothing when the list it would search is missing. Otherwise it returns the cached item, and
    ''' searches again only when that item's ID no longer matches Subject.
    ''' </summary>
    Public Property Subject_SubjectLK As LKSubjectViewModel
        Get
            If Subject Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing = False AndAlso
                ParentCollection.ParentUpdateableViewModel Is Nothing = False AndAlso
                 ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(SubjectViewModel) Then
                ' The type test above is an exact match, so a class derived from SubjectViewModel
                ' does not take this branch and falls through to the list search instead.
                Dim parent As SubjectViewModel
                ' Casting through Object lets DirectCast compile whatever the declared type of
                ' ParentUpdateableViewModel is. The GetType test above makes the cast succeed at
                ' run time.
                parent = DirectCast(DirectCast(ParentCollection.ParentUpdateableViewModel, Object), SubjectViewModel)
                Return parent.LKSubjectViewModel
            ElseIf ParentCollection Is Nothing = False AndAlso ParentCollection.SubjectLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
                Return Nothing
            Else
                ' Subject is known to be set here, so the ID comparison gives a real result. When
                ' the cached item already matches, neither list is searched.
                If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
                    If ParentCollection Is Nothing = False Then
                        ' Inside a collection, the collection's shared SubjectLK list is searched.
                        ' The row's own SubjectLK is used only when it has no collection. The
                        ' first item with a matching ID wins and later duplicates are ignored.
                        For Each item In ParentCollection.SubjectLK
                            If item.ID = Subject Then
                                m_Subject_SubjectLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In SubjectLK
                            If item.ID = Subject Then
                                m_Subject_SubjectLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Subject_SubjectLK
            End If
        End Get
        Set(ByVal value As LKSubjectViewModel)
            ' Assigning Nothing clears only the cached item. Subject keeps its value, so the next
            ' read finds the item again from the lists.
            m_Subject_SubjectLK = value
            If m_Subject_SubjectLK Is Nothing = False Then
                ' The row is flagged only when the ID actually changes, so choosing the same item
                ' again marks nothing as modified.
                If Subject Is Nothing OrElse Subject <> m_Subject_SubjectLK.ID Then
                    Subject = m_Subject_SubjectLK.ID
                    ' An attached row reports the change to its collection instead of flagging
                    ' itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_DisplayName As String
        Get
            ' Design mode returns a visible placeholder instead of resolving Subject.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim LK = Subject_SubjectLK
            ' Returns Nothing, not "", when no subject is found. Compare with = rather than Is to
            ' treat both alike.
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            Dim LK = Subject_SubjectLK
            If LK Is Nothing Then Return Nothing
            Return LK.SubjectDsc
        End Get
    End Property


    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Subject_SubjectDsc", repString) = False Then
                ' The language key is "SubjectDsc", but the override key is the full field name
                ' "Subject_SubjectDsc".
                repString = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The VB = operator treats a Nothing string as equal to "". So both an
                        ' unresolved subject and a blank description hide this field when
                        ' browsing.
                        If Subject_SubjectDsc = "" Then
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


    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Subject_SubjectLK
            ' Guid? keeps a missing subject as null, which Subject_ResourceGroup_Visible tests
            ' for.
            If LK Is Nothing Then Return Nothing
            Return LK.ResourceGroup
        End Get
    End Property


    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Subject_ResourceGroup", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a null resource group, whether unset or from an
                        ' unresolved subject, hides the field.
                        If Subject_ResourceGroup Is Nothing Then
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


    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK = Subject_SubjectLK
            ' Nothing converted to Boolean is False. So an unresolved subject reads as not
            ' archived.
            If LK Is Nothing Then Return Nothing
            Return LK.Archive
        End Get
    End Property


    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Subject_Archive", repString) = False Then
                ' Shares the "Archive" language key with Remission_Archive_Label. Use the
                ' "Subject_Archive" override to change this caption alone.
                repString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so only a Hidden override hides the subject
                    ' archive flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LKViewModels Enumeration"


    ''' <summary>
    ''' Holds the last item found for Subsidy. Each read checks it against Subsidy before using it.
    ''' </summary>
    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

    ''' <summary>
    ''' Found the same way as Subject_SubjectLK, with SubsidyViewModel as the parent type and
    ''' SubsidyLK as the lists searched. The first matching ID wins.
    ''' </summary>
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Subsidy Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing = False AndAlso
                ParentCollection.ParentUpdateableViewModel Is Nothing = False AndAlso
                 ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(SubsidyViewModel) Then
                Dim parent As SubsidyViewModel
                parent = DirectCast(DirectCast(ParentCollection.ParentUpdateableViewModel, Object), SubsidyViewModel)
                Return parent.LKSubsidyViewModel
            ElseIf ParentCollection Is Nothing = False AndAlso ParentCollection.SubsidyLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubsidyLK Is Nothing Then
                Return Nothing
            Else
                If m_Subsidy_SubsidyLK Is Nothing OrElse m_Subsidy_SubsidyLK.ID <> Subsidy Then
                    If ParentCollection Is Nothing = False Then
                        For Each item In ParentCollection.SubsidyLK
                            If item.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In SubsidyLK
                            If item.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Subsidy_SubsidyLK
            End If
        End Get
        Set(ByVal value As LKSubsidyViewModel)
            ' Assigning Nothing clears only the cached item and leaves Subsidy unchanged. The row
            ' or its collection is flagged only when the ID changes.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK Is Nothing = False Then
                If Subsidy Is Nothing OrElse Subsidy <> m_Subsidy_SubsidyLK.ID Then
                    Subsidy = m_Subsidy_SubsidyLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim LK = Subsidy_SubsidyLK
            If LK Is Nothing Then Return Nothing
            ' Returns Nothing when no subsidy is found.
            Return LK.DisplayName
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            Dim LK = Subsidy_SubsidyLK
            If LK Is Nothing Then Return Nothing
            Return LK.SubsidyDsc
        End Get
    End Property


    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyDsc", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' As with the subject description, a Nothing or blank subsidy description
                        ' hides the field when browsing.
                        If Subsidy_SubsidyDsc = "" Then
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

    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            Dim LK = Subsidy_SubsidyLK
            If LK Is Nothing Then Return Nothing
            Return LK.SubsidyFullDsc
        End Get
    End Property


    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyFullDsc", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A Nothing or blank full description hides the field when browsing, and
                        ' shows it in any other mode.
                        If Subsidy_SubsidyFullDsc = "" Then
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


    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Subsidy_SubsidyLK
            ' Nothing converted to Guid gives Guid's default value, not a null. Callers can't test
            ' this property for Nothing to detect a missing subsidy.
            If LK Is Nothing Then Return Nothing
            Return LK.SchoolID
        End Get
    End Property


    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim repString As String = ""
            If UserGetLabelDsc("Subsidy_SchoolID", repString) = False Then
                repString = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return repString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so the school ID is shown whether or not a
                    ' subsidy was found, unless an override hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            ' Design mode returns a one-character placeholder to fit MaxLength 1.
            If Bootstrapper.IsDesignMode Then Return "P"
            Dim LK = Subsidy_SubsidyLK
            If LK Is Nothing Then Return Nothing
            Return LK.SubsidyType
        End Get
    End Property


#End Region


#End Region

#End Region

End Class
