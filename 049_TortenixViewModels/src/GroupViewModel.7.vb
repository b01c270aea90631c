' Exposes, as read-only bindable properties, fields of records related to a group: the teacher's
' contact details and flags, and the department, ledger code and centre lookups. Most fields come
' as a group of three properties: a value read through a lookup object, a label, and a visibility
' flag. The value returns a fixed placeholder in design mode; otherwise it reads through a
' null-conditional chain, so a missing related record gives Nothing or False. The label and
' visibility properties first ask user hooks keyed by the property name, then fall back to shared
' text or a default rule based on ViewMode. The department, ledger code and centre lookups cache
' the matching list item in a backing field and look it up again whenever the stored ID changes.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of GroupModel)

#Region "Referenced View Model Properties"

#Region "tblContact"

#Region "TeacherID_WorkEmail"

    ''' <summary>
    ''' Visibility is settled in two steps. A user hook keyed by the property name may force Hidden
    ''' or Visible; otherwise the default rule hides an empty value in Details mode and shows it in
    ''' every other mode. For example, in Details mode with no work email the field is hidden, while
    ''' in any other view mode it is still shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            ' The string passed here must match the property name exactly, because a per-field
            ' override in the user code is looked up by this name.
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' VB string equality treats Nothing as equal to "", so a missing teacher
                        ' record, which makes the value Nothing, also hides the field here.
                        If TeacherID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_Mobile1"
    ''' <summary>
    ''' The attribute names the source table and column and a 20-character limit; this property has
    ''' no setter, so nothing here enforces that limit.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            ' In the designer there is no loaded record, so a fixed placeholder is returned
            ' instead; it is non-empty, so the Details-mode visibility rule shows the field.
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"

            ' The null-conditional returns Nothing when no teacher lookup is resolved, rather than
            ' throwing.
            Return TeacherID_TeacherLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' The label comes from a user-supplied description when one exists, otherwise from the shared
    ''' text store.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            ' Starts as an empty string so the variable holds a defined value before the hook is
            ' called.
            Dim label As String = ""

            ' When the hook reports True, label is returned as it stands after the call, and the
            ' shared text lookup below is skipped.
            If UserGetLabelDsc("TeacherID_Mobile1", label) Then Return label

            ' The first argument is the text key and the second is the fallback text passed with
            ' it.
            Return EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
        End Get
    End Property

    ''' <summary>
    ''' This uses the same override-then-default rule as the work email visibility, applied to
    ''' Mobile1.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Reads the value property above, so in design mode the placeholder makes
                        ' this True.
                        If TeacherID_Mobile1 = "" Then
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

#Region "TeacherID_AddressLine1"
    ''' <summary>
    ''' The limit here is 50 characters, against 20 for Mobile1.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

            ' This gives Nothing when the teacher lookup is absent, and the visibility check below
            ' then treats that as empty.
            Return TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim label As String = ""

            ' The override key is the full property name, so the override stays specific to the
            ' teacher's address even though the text key below is generic.
            If UserGetLabelDsc("TeacherID_AddressLine1", label) Then Return label

            Return EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Empty and Nothing both hide the field in Details mode.
                        If TeacherID_AddressLine1 = "" Then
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

#Region "TeacherID_AddressLine2"
    <Tortenix.Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

            ' The second address line often has no value, so in Details mode this field is
            ' commonly hidden by the rule below.
            Return TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_AddressLine2", label) Then Return label

            ' The text key "AddressLine2" is shared with any other screen that uses the same key.
            Return EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' The same empty-string rule applies as for AddressLine1.
                        If TeacherID_AddressLine2 = "" Then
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

#Region "TeacherID_Town"
    <Tortenix.Core.VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"

            ' The value is read through TeacherID_TeacherLK, just like the other contact fields.
            Return TeacherID_TeacherLK?.Town
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_Town", label) Then Return label

            ' The key and the fallback text are identical here.
            Return EnsembleViewModel.GetTextString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A town made only of spaces is not equal to "", so it counts as present
                        ' and the field is shown.
                        If TeacherID_Town = "" Then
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

#Region "TeacherID_County"
    <Tortenix.Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"

            ' The county is resolved through the same teacher lookup.
            Return TeacherID_TeacherLK?.County
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_County", label) Then Return label

            Return EnsembleViewModel.GetTextString("County", "County")
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In Details mode the field is hidden when the county is Nothing or empty.
                        If TeacherID_County = "" Then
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

#Region "TeacherID_PostCode"
    ''' <summary>
    ''' The post code has the shortest limit in this group, at 10 characters.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

            Return TeacherID_TeacherLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_PostCode", label) Then Return label

            ' The key "PostCode" falls back to the spaced text "Post Code".
            Return EnsembleViewModel.GetTextString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A missing teacher record gives Nothing, which compares equal to "" and
                        ' hides the field.
                        If TeacherID_PostCode = "" Then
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

#Region "TeacherID_ZendevioContactID"
    <Tortenix.Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' The designer gets a fixed Guid placeholder, so HasValue is True there and the field
            ' shows in Details mode.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' This is Nothing when no teacher lookup is resolved, giving a Guid? with no value.
            Return TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_ZendevioContactID", label) Then Return label

            Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A Guid cannot be compared with "", so emptiness is tested with HasValue;
                        ' a missing value hides the field in Details mode.
                        If TeacherID_ZendevioContactID.HasValue = False Then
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

#End Region

#Region "tblTeacher"

#Region "TeacherID_BlockAllCommunication"
    <Tortenix.Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' The If coalescing turns the Nothing from a missing teacher record into False, so the
            ' property always returns a plain Boolean.
            Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_BlockAllCommunication", label) Then Return label

            Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags have no empty state, so the default rule shows them in every view mode; only
    ''' the user hook can hide them.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault the ViewMode test does not
                    ' change the result.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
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

#Region "TeacherID_VisionLicenceAllocated"
    <Tortenix.Core.VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' The flag is read through the same teacher lookup as the contact fields.
            Return TeacherID_TeacherLK?.VisionLicenceAllocated
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_VisionLicenceAllocated", label) Then Return label

            Return EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
        End Get
    End Property

    ''' <summary>
    ''' The rule shows this flag by default in every mode, the same as the other teacher flags.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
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

#Region "TeacherID_AppraiseLicenceAllocated"
    <Tortenix.Core.VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' The flag is read from the teacher lookup, like VisionLicenceAllocated.
            Return TeacherID_TeacherLK?.AppraiseLicenceAllocated
        End Get
    End Property

    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", label) Then Return label

            Return EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
        End Get
    End Property

    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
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

#Region "TeacherID_Archive"
    <Tortenix.Core.VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' This falls back to False when there is no teacher lookup, so an unresolved teacher
            ' reads as not archived.
            Return If(TeacherID_TeacherLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("TeacherID_Archive", label) Then Return label

            ' The text key "Archive" is shared with the department and ledger code Archive labels;
            ' only the override key differs between them.
            Return EnsembleViewModel.GetTextString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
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

#End Region

#End Region


#Region "tblDepartment"

#Region "Department_DepartmentLK"

    ''' <summary>
    ''' This resolves the group's Department ID to an item in the DepartmentLK list and caches it in
    ''' m_Department_DepartmentLK. The list is searched again only when the cached item's ID no
    ''' longer matches. Assigning an item copies its ID back into Department and marks the record
    ''' modified.
    ''' </summary>
    Public Property [Department_DepartmentLK] As LKDepartmentViewModel
        Get
            ' With no department ID there is nothing to match, so Nothing is returned and the
            ' cache is left untouched.
            If Me.Department.HasValue = True Then
                ' If the lookup list is not loaded, Nothing is returned without clearing the
                ' cache.
                If Me.DepartmentLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused only while its ID still equals Department. For
                    ' example, with a cached ID of 4 and Department set to 7, the cache is cleared
                    ' and the list is searched for ID 7.
                    If m_Department_DepartmentLK Is Nothing OrElse m_Department_DepartmentLK.ID <> Me.Department Then
                        m_Department_DepartmentLK = Nothing
                        ' This is a linear scan in list order, and the first item with a matching
                        ' ID wins if IDs repeat.
                        For Each bk As LKDepartmentViewModel In Me.DepartmentLK
                            If bk.ID = Me.Department Then
                                m_Department_DepartmentLK = bk
                                Exit For
                            End If
                        Next
                    End If

                    ' If no item matched, this is Nothing, and the next read searches the list
                    ' again because the cache is empty.
                    Return m_Department_DepartmentLK
                End If
            Else

                ' Every read with no department value ends here.
                Return Nothing
            End If
        End Get
        Set(value As LKDepartmentViewModel)
            ' The cache takes the assigned item first, so the next get sees a matching ID and
            ' skips the search.
            m_Department_DepartmentLK = value

            ' When Department is Nothing, the <> comparison gives no True result, so the Is
            ' Nothing test is what makes a first assignment still write the ID. Assigning Nothing,
            ' or an item with the same ID, leaves Department and Modified unchanged.
            If m_Department_DepartmentLK IsNot Nothing AndAlso (Me.Department <> m_Department_DepartmentLK.ID OrElse Me.Department Is Nothing) Then
                Me.Department = m_Department_DepartmentLK.ID

                ' Modified is set only when the stored ID actually changes.
                MyBase.Modified = True
            End If
        End Set
    End Property

#End Region

#Region "Department_DisplayName"

    ''' <summary>
    ''' The display name follows the resolved department, so it is Nothing while the lookup is
    ''' unresolved.
    ''' </summary>
    Public ReadOnly Property Department_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            Return [Department_DepartmentLK]?.DisplayName
        End Get
    End Property

#End Region

#Region "Department_DepartmentDsc"
    <Tortenix.Core.VSEditor("tblDepartment", "DepartmentDsc", MaxLength:=30)>
    Public ReadOnly Property Department_DepartmentDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DepartmentDsc Value)"

            ' This returns Nothing when no department is set or when no list item matched.
            Return [Department_DepartmentLK]?.DepartmentDsc
        End Get
    End Property

    Public ReadOnly Property Department_DepartmentDsc_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Department_DepartmentDsc", label) Then Return label

            ' The key "DepartmentDsc" is displayed with the fallback text "Department".
            Return EnsembleViewModel.GetTextString("DepartmentDsc", "Department")
        End Get
    End Property

    Public ReadOnly Property Department_DepartmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department_DepartmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A group without a matching department hides this field in Details mode.
                        If Department_DepartmentDsc = "" Then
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

#Region "Department_Archive"

    <Tortenix.Core.VSEditor("tblDepartment", "Archive")>
    Public ReadOnly Property Department_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' This coalesces to False when no department item is resolved.
            Return If([Department_DepartmentLK]?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property Department_Archive_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Department_Archive", label) Then Return label

            ' The text key is the shared "Archive" key; the override key above keeps the
            ' department's Archive label separate.
            Return EnsembleViewModel.GetTextString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Department_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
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

#End Region


#Region "tblLedgerCode"

#Region "LedgerCode_LedgerCodeLK"

    ''' <summary>
    ''' This follows the same resolve, cache and write-back pattern as the department lookup, using
    ''' LedgerCode, LedgerCodeLK and m_LedgerCode_LedgerCodeLK.
    ''' </summary>
    Public Property [LedgerCode_LedgerCodeLK] As LKLedgerCodeViewModel
        Get
            If Me.LedgerCode.HasValue = True Then
                If Me.LedgerCodeLK Is Nothing Then
                    Return Nothing
                Else
                    ' For example, with a cached ID of 12 and LedgerCode changed to 15, the cache
                    ' is cleared and the list is searched again; if nothing has ID 15, the getter
                    ' returns Nothing.
                    If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> Me.LedgerCode Then
                        m_LedgerCode_LedgerCodeLK = Nothing
                        For Each bk As LKLedgerCodeViewModel In Me.LedgerCodeLK
                            If bk.ID = Me.LedgerCode Then
                                m_LedgerCode_LedgerCodeLK = bk
                                Exit For
                            End If
                        Next
                    End If

                    Return m_LedgerCode_LedgerCodeLK
                End If
            Else

                Return Nothing
            End If
        End Get
        Set(value As LKLedgerCodeViewModel)
            m_LedgerCode_LedgerCodeLK = value

            ' Including the Is Nothing test means the first ledger code assigned to a group with
            ' none is still written and marked modified.
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso (Me.LedgerCode <> m_LedgerCode_LedgerCodeLK.ID OrElse Me.LedgerCode Is Nothing) Then
                Me.LedgerCode = m_LedgerCode_LedgerCodeLK.ID

                MyBase.Modified = True
            End If
        End Set
    End Property

#End Region

#Region "LedgerCode_DisplayName"

    Public ReadOnly Property LedgerCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            ' The display name is Nothing until a ledger code item is resolved.
            Return [LedgerCode_LedgerCodeLK]?.DisplayName
        End Get
    End Property

#End Region

#Region "LedgerCode_LedgerCodeDsc"
    <Tortenix.Core.VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LedgerCodeDsc Value)"

            Return [LedgerCode_LedgerCodeLK]?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", label) Then Return label

            ' The key "LedgerCodeDsc" falls back to the text "Ledger Code".
            Return EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In Details mode the field is hidden when there is no resolved ledger
                        ' code or its description is empty.
                        If LedgerCode_LedgerCodeDsc = "" Then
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

#Region "LedgerCode_LedgerCodeRef"
    <Tortenix.Core.VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LedgerCodeRef Value)"

            ' The reference is read from the same cached ledger code item as the description.
            Return [LedgerCode_LedgerCodeLK]?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", label) Then Return label

            Return EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' The reference and the description are hidden independently, each by its
                        ' own value.
                        If LedgerCode_LedgerCodeRef = "" Then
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

#Region "LedgerCode_Archive"
    <Tortenix.Core.VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' This reads as False when the ledger code is unresolved.
            Return If([LedgerCode_LedgerCodeLK]?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("LedgerCode_Archive", label) Then Return label

            ' The label uses the shared "Archive" text key, with a ledger-specific override key.
            Return EnsembleViewModel.GetTextString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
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

#End Region


#Region "CentreID_CentreLK"

    ''' <summary>
    ''' This resolves CentreID against the CentreLK list using the same caching as the other
    ''' lookups. Unlike the department and ledger code lookups, it has no HasValue test, so a search
    ''' is attempted for whatever CentreID holds.
    ''' </summary>
    Public Property [CentreID_CentreLK] As LKCentreViewModel
        Get
            ' If the centre list is not loaded, Nothing is returned and the cache is kept.
            If Me.CentreLK Is Nothing Then
                Return Nothing
            Else
                ' The cached centre is reused while its ID equals CentreID; otherwise the list is
                ' scanned and the first match is cached.
                If m_CentreID_CentreLK Is Nothing OrElse m_CentreID_CentreLK.ID <> Me.CentreID Then
                    m_CentreID_CentreLK = Nothing
                    For Each bk As LKCentreViewModel In Me.CentreLK
                        If bk.ID = Me.CentreID Then
                            m_CentreID_CentreLK = bk
                            Exit For
                        End If
                    Next
                End If

                Return m_CentreID_CentreLK
            End If
        End Get
        Set(value As LKCentreViewModel)
            m_CentreID_CentreLK = value

            ' There is no Is Nothing test here, so CentreID is written only when the comparison
            ' reports a difference.
            If m_CentreID_CentreLK IsNot Nothing AndAlso (Me.CentreID <> m_CentreID_CentreLK.ID) Then
                Me.CentreID = m_CentreID_CentreLK.ID

                MyBase.Modified = True
            End If
        End Set
    End Property

#End Region


#Region "CentreID_DisplayName"

    Public ReadOnly Property CentreID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            ' The display name is Nothing when no centre item matches CentreID.
            Return [CentreID_CentreLK]?.DisplayName
        End Get
    End Property

#End Region

#Region "CentreID_ContactName"
    <Tortenix.Core.VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"

            ' The contact name is taken from the resolved centre item; the attribute names
            ' tblContact as its source table.
            Return [CentreID_CentreLK]?.ContactName
        End Get
    End Property

#End Region


End Class
