Option Strict Off
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region " Remission_RemissionValue UI / Format "


#End Region

#Region " Remission_RemissionValue Label "


#End Region

#Region " Remission_RemissionValue Visible "


#End Region

#Region " Remission_AvailableOnline Public Property (VSEditor)"


#End Region

#Region " Remission_AvailableOnline Label "


#End Region

#Region " Remission_AvailableOnline Visible "


#End Region

#Region " Remission_AvailableForSchoolsPortal Public Property (VSEditor)"


#End Region

#Region " Remission_AvailableForSchoolsPortal Label "


#End Region

#Region " Remission_AvailableForSchoolsPortal Visible "


#End Region

#Region " Remission_RequestEvidence Public Property (VSEditor)"


#End Region

#Region " Remission_RequestEvidence Label "


#End Region

#Region " Remission_RequestEvidence Visible "


#End Region

#Region " Remission_Funding Public Property (VSEditor)"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblRemission.Funding">Remission.Funding</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblRemission", "Funding")>
  Public ReadOnly Property Remission_Funding() As Guid?
    Get

      'This value comes form the Database if the Editor is visible.
      '  -- hides controls based on their display

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

      Try
        Dim LKrem As LKRemissionViewModel = Remission_RemissionLK

        If LKrem Is Nothing Then

          ' A missing lookup gives Nothing, which Remission_Funding_Visible uses to hide the field
          ' while viewing.
          Return Nothing

        End If

        Return LKrem.Funding

      Finally
      End Try

    End Get
  End Property

#End Region

#Region " Remission_Funding Label "

  ''' <summary>
  ''' Gets the <see cref="tblRemission.Funding"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Remission_Funding_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Remission_Funding", sHeader) = False Then
        sHeader = XperiosLanguage.GetLanguageString("Funding", "Funding")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Remission_Funding Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.Funding">Remission.Funding</see>.
  ''' </summary>
  Public ReadOnly Property Remission_Funding_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_Funding")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                ' In viewing mode the field is hidden when no Funding is set. The design-mode
                ' placeholder has a value, so it stays visible there.
                If Me.Remission_Funding.HasValue = False Then
                  Return False
                Else
                  Return True
                End If
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup Public Property (VSEditor)"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup() As Integer
    Get

      'This value comes form the Database if the Editor is visible.
      '  -- hides controls based on their display

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CType(1, Integer)

      Try
        Dim LkRemission As LKRemissionViewModel = Remission_RemissionLK

        If LkRemission Is Nothing Then

          ' 0 means no service flags. Formatted renders it as empty text, and the visibility rule
          ' hides it while viewing.
          Return 0

        End If

        Return LkRemission.ServiceTypeCategoryGroup

      Finally
      End Try

    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup UI / Format "

  ''' <summary>
  ''' Gets the <see cref="Remission_ServiceTypeCategoryGroup"/> formatted with the instructions set in <see cref="tblColumnSetting"/>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted() As String
    Get

      Dim sFormatted As String = ""

      ' A configured format from the column settings replaces the flag text entirely. The bit
      ' labels below are built only when UserGetFormattedValue returns False.
      If UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", sFormatted) = False Then

        'Flag-based formatting
        If Me.Remission_ServiceTypeCategoryGroup And 1 Then
          ' Each bit is tested on its own, and " And " is placed only between labels. Labels
          ' appear in the order of these checks, not in bit order. For example, 35 (1 + 2 + 32)
          ' gives "Centre Tuition And School Tuition And Auditions". A value of 0 gives an empty
          ' string, and bits not tested here, such as 512, add nothing. The If tests rely on
          ' Option Strict Off to turn a nonzero And result into True.
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Centre Tuition"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 128 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Exams"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 16 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Resource Hire"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 2 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "School Tuition"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 256 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Studies"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 32 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Auditions"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 4 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "HomeTuition"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 64 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Events"
        End If

        If Me.Remission_ServiceTypeCategoryGroup And 8 Then
          If sFormatted <> "" Then sFormatted += " And "
          sFormatted += "Group Membership"
        End If

      End If

      ' In design mode the group reads as 1, so the designer shows "Centre Tuition" unless a
      ' configured format applies.
      Return sFormatted
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup Label "

  ''' <summary>
  ''' Gets the <see cref="tblRemission.ServiceTypeCategoryGroup"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", sHeader) = False Then
        sHeader = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                ' A group of 0, meaning no service flags set, hides the field while viewing.
                If Me.Remission_ServiceTypeCategoryGroup = 0 Then
                  Return False
                Else
                  Return True
                End If
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_CentreTuition Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible() As Boolean
    Get
      ' The per-flag visibility ignores both the view mode and whether this flag's bit is set.
      ' EditorBased always shows it.
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_Exams Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible() As Boolean
    Get
      ' Same rule as the Centre Tuition flag: only the visibility setting decides.
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_ResourceHire Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_SchoolTuition Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_Studies Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_Auditions Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_HomeTuition Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_Events Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceTypeCategoryGroup_GroupMembership Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceTypeCategoryGroup">Remission.ServiceTypeCategoryGroup</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ServiceType Public Property (VSEditor)"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblRemission.ServiceType">Remission.ServiceType</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblRemission", "ServiceType")>
  Public ReadOnly Property Remission_ServiceType() As Guid?
    Get

      'This value comes form the Database if the Editor is visible.
      '  -- hides controls based on their display

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

      Try
        Dim LKrem As LKRemissionViewModel = Remission_RemissionLK

        If LKrem Is Nothing Then

          ' A missing lookup gives Nothing, which Remission_ServiceType_Visible uses to hide the
          ' field while viewing.
          Return Nothing

        End If

        Return LKrem.ServiceType

      Finally
      End Try

    End Get
  End Property

#End Region

#Region " Remission_ServiceType Label "

  ''' <summary>
  ''' Gets the <see cref="tblRemission.ServiceType"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceType_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Remission_ServiceType", sHeader) = False Then
        sHeader = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Remission_ServiceType Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ServiceType">Remission.ServiceType</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ServiceType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_ServiceType")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                ' In viewing mode the field is hidden when no ServiceType is set.
                If Me.Remission_ServiceType.HasValue = False Then
                  Return False
                Else
                  Return True
                End If
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_FromSchoolYear Public Property (VSEditor)"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblRemission.FromSchoolYear">Remission.FromSchoolYear</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblRemission", "FromSchoolYear")>
  Public ReadOnly Property Remission_FromSchoolYear() As Byte
    Get

      'This value comes form the Database if the Editor is visible.
      '  -- hides controls based on their display

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CType(1, Byte)

      Try
        Dim LKrem As LKRemissionViewModel = Remission_RemissionLK

        If LKrem Is Nothing Then

          ' 0 is returned for a missing lookup, while the design-mode placeholder is 1.
          Return 0

        End If

        Return LKrem.FromSchoolYear

      Finally
      End Try

    End Get
  End Property

#End Region

#Region " Remission_FromSchoolYear Label "

  ''' <summary>
  ''' Gets the <see cref="tblRemission.FromSchoolYear"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Remission_FromSchoolYear_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Remission_FromSchoolYear", sHeader) = False Then
        sHeader = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Remission_FromSchoolYear Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.FromSchoolYear">Remission.FromSchoolYear</see>.
  ''' </summary>
  Public ReadOnly Property Remission_FromSchoolYear_Visible() As Boolean
    Get
      ' EditorBased shows this field in every view mode, including a 0 from a missing lookup.
      Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                Return True
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_ToSchoolYear Public Property (VSEditor)"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblRemission.ToSchoolYear">Remission.ToSchoolYear</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblRemission", "ToSchoolYear")>
  Public ReadOnly Property Remission_ToSchoolYear() As Byte
    Get

      'This value comes form the Database if the Editor is visible.
      '  -- hides controls based on their display

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CType(1, Byte)

      Try
        Dim LKrem As LKRemissionViewModel = Remission_RemissionLK

        If LKrem Is Nothing Then

          ' 0 is returned for a missing lookup, while the design-mode placeholder is 1.
          Return 0

        End If

        Return LKrem.ToSchoolYear

      Finally
      End Try

    End Get
  End Property

#End Region

#Region " Remission_ToSchoolYear Label "

  ''' <summary>
  ''' Gets the <see cref="tblRemission.ToSchoolYear"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Remission_ToSchoolYear_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Remission_ToSchoolYear", sHeader) = False Then
        sHeader = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Remission_ToSchoolYear Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.ToSchoolYear">Remission.ToSchoolYear</see>.
  ''' </summary>
  Public ReadOnly Property Remission_ToSchoolYear_Visible() As Boolean
    Get
      ' EditorBased shows this field in every view mode, including a 0 from a missing lookup.
      Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                Return True
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Remission_Archive Public Property (VSEditor)"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblRemission.Archive">Remission.Archive</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblRemission", "Archive")>
  Public ReadOnly Property Remission_Archive() As Boolean
    Get

      'This value comes form the Database if the Editor is visible.
      '  -- hides controls based on their display

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CStr("False")

      Try
        Dim LKrem As LKRemissionViewModel = Remission_RemissionLK

        If LKrem Is Nothing Then

          ' A missing remission lookup reads as not archived. The design-mode branch above returns
          ' a string, which converts to False only because Option Strict is Off.
          Return False

        End If

        Return LKrem.Archive

      Finally
      End Try

    End Get
  End Property

#End Region

#Region " Remission_Archive Label "

  ''' <summary>
  ''' Gets the <see cref="tblRemission.Archive"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Remission_Archive_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Remission_Archive", sHeader) = False Then
        sHeader = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Remission_Archive Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblRemission.Archive">Remission.Archive</see>.
  ''' </summary>
  Public ReadOnly Property Remission_Archive_Visible() As Boolean
    Get
      ' EditorBased shows this field in every view mode, archived or not.
      Select Case UserCodeCheckVisibility("Remission_Archive")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                Return True
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Subsidy_SubsidyLK LK "

  ''' <summary>
  ''' Cache behind Subsidy_SubsidyLK. The getter reuses it only while its ID equals Subsidy, and the
  ''' setter overwrites it directly.
  ''' </summary>
  Dim m_Subsidy_SubsidyLK As LKSubsidyViewModel
  ''' <summary>
  ''' Returns a <see cref="LKSubsidyViewModel"/> based on the <see cref="Subsidy">Subsidy</see> property.
  ''' </summary>
  Public Property Subsidy_SubsidyLK() As LKSubsidyViewModel
    Get

      ' The lookup resolves only while Subsidy holds an ID. With no ID the getter falls through to
      ' Nothing, whatever is cached or was assigned through the setter. When the owning collection
      ' belongs to a SubsidyViewModel, that parent's lookup is returned directly and the cache and
      ' list scan below are skipped.
      If Me.Subsidy.HasValue Then

        'Checks if this VM is attached to a Parent Collection.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then

          ' Found the correct Model, so lets return it
          Return (CType(ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel)

        Else

          'Next see if we dont have a Parent Collection. Then just return nothing.
          If ParentCollection IsNot Nothing AndAlso ParentCollection.SubsidyLK Is Nothing Then
            ' A parent collection whose SubsidyLK list is Nothing yields no lookup. Together with
            ' the next branch, this keeps the scans below from enumerating a null list.
            Return Nothing
          ElseIf ParentCollection Is Nothing AndAlso Me.SubsidyLK Is Nothing Then
            ' Without a parent collection, the view model's own SubsidyLK list is used instead. A
            ' missing list likewise yields Nothing.
            Return Nothing
          End If

          Dim CurrentID As Guid

          'Speed up the loading of the Lookup based using values cached in the m_Subsidy_SubsidyLK
          If m_Subsidy_SubsidyLK IsNot Nothing Then
            ' The cached lookup is reused only while its ID still equals Subsidy. Changing Subsidy
            ' forces a fresh scan on the next read.
            CurrentID = m_Subsidy_SubsidyLK.ID
            ' The jump skips both scans and goes to the shared return. A matching cache costs one
            ' comparison instead of a walk through the list.
            If CurrentID = Subsidy Then GoTo CacheIsValid
          End If

          m_Subsidy_SubsidyLK = Nothing

          'Lookup the appropriate VM in the Parent List
          If ParentCollection IsNot Nothing Then
            ' Whenever a parent collection exists, its list is searched instead of the view
            ' model's own list, even if the own list is populated.
            For Each LKSubsidy As LKSubsidyViewModel In ParentCollection.SubsidyLK
              CurrentID = LKSubsidy.ID
              If CurrentID = Subsidy Then
                ' Exit For keeps the first entry whose ID matches, so if the list holds duplicate
                ' IDs the earliest entry wins.
                m_Subsidy_SubsidyLK = LKSubsidy
                Exit For
              End If
            Next
          Else
            For Each LKSubsidy As LKSubsidyViewModel In Me.SubsidyLK
              CurrentID = LKSubsidy.ID
              If CurrentID = Subsidy Then
                ' Same first-match rule as the parent-list scan.
                m_Subsidy_SubsidyLK = LKSubsidy
                Exit For
              End If
            Next
          End If

CacheIsValid:

          Return m_Subsidy_SubsidyLK

        End If
      End If

      Return Nothing

    End Get
    Set(ByVal value As LKSubsidyViewModel)
      ' The field is stored even when value is Nothing. A Nothing lookup leaves Subsidy unchanged
      ' and sets no modified flag, so the getter can still resolve the old ID on the next read.
      m_Subsidy_SubsidyLK = value
      If m_Subsidy_SubsidyLK IsNot Nothing Then

        ' Comparing against a Subsidy of Nothing yields Nothing rather than False, and If treats
        ' that as False. The explicit Is Nothing test is what lets an empty Subsidy take the new
        ' ID. Assigning the lookup that is already selected changes nothing and marks nothing
        ' modified.
        If Subsidy <> m_Subsidy_SubsidyLK.ID OrElse Subsidy Is Nothing Then
          Subsidy = m_Subsidy_SubsidyLK.ID
          ' An attached view model puts the dirty flag on its parent collection instead of on
          ' itself. A detached one marks its own Modified.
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

#Region " Subsidy_DisplayName LK.DisplayName "

  ''' <summary>
  ''' Gets the Parent's DisplayName from the Subsidy_SubsidyLK.
  ''' </summary>
  Public ReadOnly Property Subsidy_DisplayName() As String
    Get
      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CStr("(DisplayName)")

      ' The null-conditional returns Nothing when no subsidy lookup resolves, including whenever
      ' Subsidy is empty.
      Return Subsidy_SubsidyLK?.DisplayName

    End Get
  End Property

#End Region

#Region " Subsidy_SubsidyDsc Public Property (VSEditor) SubsidyDsc"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblSubsidy.SubsidyDsc">Subsidy.SubsidyDsc</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
  Public ReadOnly Property Subsidy_SubsidyDsc() As String
    Get

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CType("(SubsidyDsc Value)", String)

      ' Nothing when no subsidy lookup resolves. The visibility rule treats that the same as an
      ' empty description.
      Return Subsidy_SubsidyLK?.SubsidyDsc

    End Get
  End Property

#End Region

#Region " Subsidy_SubsidyDsc Label "

  ''' <summary>
  ''' Gets the <see cref="tblSubsidy.SubsidyDsc"/> label which is typically used as the Grid/List header.
  ''' </summary>
  Public ReadOnly Property Subsidy_SubsidyDsc_Label() As String
    Get
      Dim sHeader As String = ""

      'Check if there is a column heading 'issue' eg. @PX-34161
      'Note: several modules use the same table, and each column in that table could hold a different heading.
      If UserGetLabelDsc("Subsidy_SubsidyDsc", sHeader) = False Then
        ' The default English text is "Subsidy", not the column name.
        sHeader = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
      End If

      Return sHeader
    End Get
  End Property

#End Region

#Region " Subsidy_SubsidyDsc Visible "

  ''' <summary>
  ''' Gets a visibility setting for <see cref="tblSubsidy.SubsidyDsc">Subsidy.SubsidyDsc</see>.
  ''' </summary>
  Public ReadOnly Property Subsidy_SubsidyDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.EditorBased
            Select Case ViewMode
              Case TortenixCoreEnums.ViewModeEnum.Viewing
                ' VB string equality treats Nothing as "". A subsidy that resolves to no lookup
                ' therefore hides the description while viewing, just as an empty description
                ' does.
                If Me.Subsidy_SubsidyDsc = "" Then
                  Return False
                Else
                  Return True
                End If
              Case Else
                Return True
            End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Subsidy_SubsidyFullDsc Public Property (VSEditor) SubsidyFullDsc"

  ''' <summary>
  ''' Gets the value of the
  ''' <see cref="tblSubsidy.SubsidyFullDsc">Subsidy.SubsidyFullDsc</see> property, wrapped in the
  ''' <see cref="TortenixCoreActivity.VSEditor">Visibility management</see> code.
  ''' </summary>
  <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
  Public ReadOnly Property Subsidy_SubsidyFullDsc() As String
    Get

      'Catch Designer usage
      If Bootstrapper.IsDesignMode Then Return CType("(SubsidyFullDsc Value)", String)

      ' Nothing when no subsidy lookup resolves, as for SubsidyDsc.
      Return Subsidy_SubsidyLK?.SubsidyFullDsc

    End Get
  End Property

#End Region

End Class
