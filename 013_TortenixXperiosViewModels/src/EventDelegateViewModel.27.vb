' Adds a lookup of the subsidy row that this instance's Subsidy ID points to, with read-only
' access to that row's fields, and a similar lookup for its VATCode ID. Subsidy_SubsidyLK finds
' the matching LKSubsidyViewModel and caches it. It takes the row from a SubsidyViewModel parent
' when there is one, or else searches the lookup list held by the parent collection or by this
' instance. Every Subsidy_* field getter reads through that lookup, so a missing or unmatched ID
' gives Nothing or the type's default. Each field has a _Label property and a _Visible property;
' the _Label property lets a user hook override the language lookup, and the _Visible property
' asks UserCodeCheckVisibility before applying ViewMode rules. Setting a lookup property writes
' the row's ID back to the key property and marks the parent collection or this instance as
' modified.
Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Finds the subsidy lookup row for the current Subsidy ID. The row is cached in
    ''' m_Subsidy_SubsidyLK and reused while its ID still equals Subsidy. Every Subsidy_* property
    ''' below calls this getter, so each of them may trigger a list search. The setter stores a
    ''' chosen row and copies its ID into Subsidy.
    ''' </summary>
    Public Property Subsidy_SubsidyLK() As LKSubsidyViewModel
        Get
            Dim viewmodels As List(Of LKSubsidyViewModel)
            Dim returnvalue As LKSubsidyViewModel = Nothing
            Dim uid As Guid

            ' With no Subsidy ID the getter goes straight to the final return and gives Nothing,
            ' and the cache is left as it is.
            If Me.Subsidy IsNot Nothing Then
                ' When the owning collection belongs to a SubsidyViewModel, that parent's own
                ' lookup row is returned directly. There is no ID comparison and nothing is
                ' cached. The test GetType() Is needs the exact type, so a subclass of
                ' SubsidyViewModel does not take this path and goes on to the list search.
                If (Me.ParentCollection IsNot Nothing) AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(SubsidyViewModel) Then
                    Return (CType(Me.ParentCollection.ParentUpdateableViewModel, SubsidyViewModel)).LKSubsidyViewModel
                Else
                    ' A parent collection with no SubsidyLK list means no match is possible. The
                    ' instance's own SubsidyLK list is not tried in its place.
                    If (Me.ParentCollection IsNot Nothing) AndAlso Me.ParentCollection.SubsidyLK Is Nothing Then
                        Return Nothing
                    Else
                        ' With no parent collection, the instance's own SubsidyLK list is the
                        ' source, and a missing list again gives Nothing.
                        If (Me.ParentCollection Is Nothing) AndAlso (Me.SubsidyLK Is Nothing) Then
                            Return Nothing
                        Else

                            ' A cached row whose ID still equals Subsidy is returned without a
                            ' search. If Subsidy has changed since the row was cached, control
                            ' jumps to the search. An empty cache falls through to the same label,
                            ' so the GoTo only skips the early return.
                            If Me.m_Subsidy_SubsidyLK IsNot Nothing Then
                                uid = Me.m_Subsidy_SubsidyLK.ID
                                ' Subsidy is known to have a value at this point, so this nullable
                                ' comparison gives a definite True or False.
                                If uid <> Me.Subsidy Then
                                    GoTo ScanTheList
                                Else
                                    Return Me.m_Subsidy_SubsidyLK
                                End If
                            End If

ScanTheList:
                            ' The search uses the list that the checks above proved is not
                            ' Nothing: the parent collection's list when there is a parent,
                            ' otherwise this instance's list.
                            If Me.ParentCollection IsNot Nothing Then
                                viewmodels = Me.ParentCollection.SubsidyLK
                            Else
                                viewmodels = Me.SubsidyLK
                            End If

                            ' The cache is cleared before the search, so a failed search leaves
                            ' Nothing cached and returned, and an old row cannot survive an ID
                            ' change. Example: Subsidy is G2 and the cache holds the G1 row. The
                            ' list holds rows G1 and G2, so the loop stops at G2, caches that row
                            ' and returns it. If no row matched, Nothing would be returned and the
                            ' next read would search again.
                            Me.m_Subsidy_SubsidyLK = Nothing
                            ' This is a linear search that stops at the first match. If two rows
                            ' share an ID, the earlier one in the list wins.
                            For Each item In viewmodels
                                uid = item.ID
                                If uid = Me.Subsidy Then
                                    Me.m_Subsidy_SubsidyLK = item
                                    Exit For
                                End If
                            Next
                            Return Me.m_Subsidy_SubsidyLK
                        End If
                    End If
                End If
            End If

            ' Reached only when Subsidy has no value. returnvalue is never assigned, so this
            ' returns Nothing.
            Return returnvalue
        End Get
        Set
            ' Assigning Nothing clears the cache but leaves Subsidy unchanged. The next read
            ' therefore finds the row again from Subsidy.
            Me.m_Subsidy_SubsidyLK = value
            If Me.m_Subsidy_SubsidyLK IsNot Nothing Then
                ' When Subsidy is Nothing, the nullable comparison gives Nothing, and Nothing Or
                ' True is True. So an empty Subsidy always takes the row's ID. When Subsidy
                ' already equals the row's ID, nothing is written and no modified flag is set.
                If (Me.Subsidy <> Me.m_Subsidy_SubsidyLK.ID) Or (Not Me.Subsidy.HasValue) Then
                    Me.Subsidy = Me.m_Subsidy_SubsidyLK.ID
                    ' An attached instance reports the change on its ParentCollection and not on
                    ' itself. This branch relies on ParentCollection being set whenever Attached
                    ' is True.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the display name of the resolved subsidy row, or Nothing when Subsidy is empty or
    ''' has no match. In design mode it returns a fixed placeholder and does no lookup.
    ''' </summary>
    Public ReadOnly Property Subsidy_DisplayName() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads SubsidyDsc from the resolved row, or Nothing when there is no row. The VSEditor
    ''' attribute names table tblSubsidy, column SubsidyDsc and a maximum length of 50. In design
    ''' mode a placeholder string is returned instead.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can supply a caption through labeldsc. It returns True when it did, and that
    ''' caption is then used. Otherwise the text comes from XperiosLanguage.GetLanguageString with
    ''' the key SubsidyDsc and the caption Subsidy.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyDsc), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The UserCodeCheckVisibility hook decides first, and Hidden or Visible is final. Only NotSet
    ''' goes on to check ViewMode. Any other result from the hook hides the field.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyDsc))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In TextBoxes mode, an empty description hides the field. VB treats Nothing
                    ' as equal to "", so an unresolved subsidy hides it as well. Every other view
                    ' mode leaves Case Else empty and shows the field.
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.TextBoxes
                            If Me.Subsidy_SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SubsidyFullDsc from the resolved row, in the same way as Subsidy_SubsidyDsc. Its
    ''' VSEditor attribute gives a maximum length of 500. The result is Nothing when no row
    ''' resolves.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyFullDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the user hook gives no label, the text is looked up with the key SubsidyFullDsc and the
    ''' caption Subsidy Full.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyFullDsc), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same rules as Subsidy_SubsidyDsc_Visible. In TextBoxes mode, an empty full
    ''' description or an unresolved subsidy hides the field; other modes show it when the hook
    ''' returns NotSet.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyFullDsc))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.TextBoxes
                            If Me.Subsidy_SubsidyFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SchoolID from the resolved row. Returning Nothing from this Guid property gives Guid's
    ''' default value, not a null. Callers therefore cannot test this property for Nothing to find
    ''' out whether a row was resolved.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID() As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SchoolID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the user hook supplies no caption, the label comes from the key SchoolID with the caption
    ''' School ID.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SchoolID), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, SchoolID is shown in every view mode. ViewMode is read but
    ''' does not change the result, so there is no rule that hides an empty value in TextBoxes mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SchoolID))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the SubsidyType code of the resolved row; its attribute allows one character. The
    ''' design-mode value P makes Subsidy_SubsidyType_Formatted show Percentage Subsidy in the
    ''' designer.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A UserGetFormattedValue hook can supply the text first. Otherwise P maps to Percentage
    ''' Subsidy and V maps to Value Subsidy. Nothing or any other code gives an empty string, not
    ''' the raw code.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted() As String
        Get
            Dim formatted As String = ""
            If Me.UserGetFormattedValue(NameOf(Subsidy_SubsidyType), formatted) Then
                Return formatted
            Else
                If Me.Subsidy_SubsidyType Is Nothing Then
                    Return ""
                Else
                    Select Case Me.Subsidy_SubsidyType
                        Case "P"
                            Return "Percentage Subsidy"
                        Case "V"
                            Return "Value Subsidy"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key SubsidyType is used with the caption Subsidy Type.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyType), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
        End Get
    End Property
    ''' <summary>
    ''' In TextBoxes mode, an empty SubsidyType or an unresolved subsidy hides the field. This check
    ''' uses the raw code, not the formatted text, so an unknown code such as X still shows the
    ''' field even though its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyType))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.TextBoxes
                            If Me.Subsidy_SubsidyType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls visibility for the Percentage Subsidy choice. The hook key is the literal string
    ''' Subsidy_SubsidyType_PercentageSubsidy, not a NameOf. When the hook returns NotSet, the
    ''' choice is shown whatever the ViewMode and whatever type the current subsidy has.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Works the same way for the Value Subsidy choice, with the key
    ''' Subsidy_SubsidyType_ValueSubsidy. NotSet always shows it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SubsidyValue from the resolved row as a Single. Returning Nothing converts to 0 when
    ''' no row resolves, and design mode shows 1.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue() As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyValue
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Without a user override, String.Format writes the Single using the current culture. For
    ''' example, 12.5 appears as 12.5 or 12,5 depending on the culture's decimal separator. An
    ''' unresolved subsidy is written as 0.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted() As String
        Get
            Dim formatted As String = ""
            If Me.UserGetFormattedValue(NameOf(Subsidy_SubsidyValue), formatted) Then
                Return formatted
            Else
                Return String.Format("{0}", Me.Subsidy_SubsidyValue)
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key SubsidyValue is used with the caption Subsidy Value.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyValue), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
        End Get
    End Property
    ''' <summary>
    ''' In TextBoxes mode, a value of 0 hides the field. This covers a real 0 and also an unresolved
    ''' subsidy, because both read as 0 here.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyValue))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.TextBoxes
                            If Me.Subsidy_SubsidyValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads a Boolean flag from the resolved row. Returning Nothing converts to False, so an
    ''' unresolved subsidy reads as not covering out-of-school activity.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyCoversOutOfSchoolActivity
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the user hook supplies no caption, the label falls back to the key
    ''' SubsidyCoversOutOfSchoolActivity with a spelled-out caption.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyCoversOutOfSchoolActivity), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, this flag is shown in every view mode. A False value is not
    ''' treated as empty, unlike the text fields above.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversOutOfSchoolActivity))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the SubsidyCoversTuition flag of the resolved row. The result is False both when the
    ''' row says so and when no row resolves.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyCoversTuition
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key SubsidyCoversTuition is used with the caption Subsidy
    ''' Covers Tuition.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyCoversTuition), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown in every view mode; ViewMode is read but
    ''' not used.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversTuition))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the SubsidyCoversHire flag of the resolved row. Returning Nothing gives False when
    ''' Subsidy is empty or has no match.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.SubsidyCoversHire
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key SubsidyCoversHire is used with the caption Subsidy
    ''' Covers Hire.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_SubsidyCoversHire), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown whatever the view mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversHire))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads FromSchoolYear from the resolved row as a Byte. An unresolved subsidy gives 0, and
    ''' design mode gives 1.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear() As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.FromSchoolYear
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no caption, the label comes from the key FromSchoolYear with the
    ''' caption From School Year.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_FromSchoolYear), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown in all view modes, even when the value
    ''' reads as 0.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_FromSchoolYear))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ToSchoolYear from the resolved row as a Byte, with 0 when no row resolves and 1 in
    ''' design mode. Nothing here checks it against FromSchoolYear.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear() As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.ToSchoolYear
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key ToSchoolYear is used with the caption To School Year.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_ToSchoolYear), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_ToSchoolYear))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the LimitToOne flag from the resolved row. It is False when there is no row.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.LimitToOne
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key LimitToOne is used with the caption Limit To One.
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_LimitToOne), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_LimitToOne))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the OfferApplicants flag from the resolved row. Returning Nothing converts to False
    ''' when no row resolves.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.OfferApplicants
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key OfferApplicants is used with the caption Offer
    ''' Applicants.
    ''' </summary>
    Public ReadOnly Property Subsidy_OfferApplicants_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_OfferApplicants), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_OfferApplicants_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_OfferApplicants))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the Archive flag from the resolved row. An unresolved subsidy reads as not archived.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim returnvalue As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
                If returnvalue Is Nothing Then
                    Return Nothing
                Else
                    Return returnvalue.Archive
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the key and the caption are both Archive.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label() As String
        Get
            Dim labeldsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy_Archive), labeldsc) Then
                Return labeldsc
            Else
                Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook returns NotSet, the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subsidy_Archive))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Dim LabelsBelow = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Finds the VAT code lookup row for the current VATCode ID, using the same steps as
    ''' Subsidy_SubsidyLK. Here the parent taken directly must be exactly a VATCodeViewModel, the
    ''' source lists are the VATCodeLK lists, and the cache is m_VATCode_VATCodeLK.
    ''' </summary>
    Public Property VATCode_VATCodeLK() As LKVATCodeViewModel
        Get
            Dim viewmodels As List(Of LKVATCodeViewModel)
            Dim returnvalue As LKVATCodeViewModel = Nothing
            Dim uid As Guid

            If Me.VATCode IsNot Nothing Then
                ' A parent of exactly type VATCodeViewModel supplies its own lookup row directly,
                ' with no ID check and no caching. A subclass goes on to the list search.
                If (Me.ParentCollection IsNot Nothing) AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(VATCodeViewModel) Then
                    Return (CType(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel)).LKVATCodeViewModel
                Else
                    ' With a parent collection, only its VATCodeLK list is used, so a missing list
                    ' gives Nothing. With no parent, the instance's own list must exist.
                    If (Me.ParentCollection IsNot Nothing) AndAlso Me.ParentCollection.VATCodeLK Is Nothing Then
                        Return Nothing
                    Else
                        If (Me.ParentCollection Is Nothing) AndAlso (Me.VATCodeLK Is Nothing) Then
                            Return Nothing
                        Else

                            ' A cached row is reused only while its ID still equals VATCode. A
                            ' changed VATCode or an empty cache leads to the search below.
                            If Me.m_VATCode_VATCodeLK IsNot Nothing Then
                                uid = Me.m_VATCode_VATCodeLK.ID
                                If uid <> Me.VATCode Then
                                    GoTo ScanTheList
                                Else
                                    Return Me.m_VATCode_VATCodeLK
                                End If
                            End If

ScanTheList:
                            If Me.ParentCollection IsNot Nothing Then
                                viewmodels = Me.ParentCollection.VATCodeLK
                            Else
                                viewmodels = Me.VATCodeLK
                            End If

                            ' Clearing the cache before the search means a failed search caches
                            ' and returns Nothing. When several rows share an ID, the first one in
                            ' the list is taken.
                            Me.m_VATCode_VATCodeLK = Nothing
                            For Each item In viewmodels
                                uid = item.ID
                                If uid = Me.VATCode Then
                                    Me.m_VATCode_VATCodeLK = item
                                    Exit For
                                End If
                            Next
                            Return Me.m_VATCode_VATCodeLK
                        End If
                    End If
                End If
            End If

            ' Reached only when VATCode has no value, so the result is Nothing.
            Return returnvalue
        End Get
        Set
            ' Assigning Nothing clears the cache only. VATCode keeps its value, and the next read
            ' finds the row again.
            Me.m_VATCode_VATCodeLK = value
            If Me.m_VATCode_VATCodeLK IsNot Nothing Then
                ' If VATCode is Nothing, the comparison gives Nothing and the Or with True still
                ' writes the new ID. An unchanged ID writes nothing and sets no modified flag.
                If (Me.VATCode <> Me.m_VATCode_VATCodeLK.ID) Or (Not Me.VATCode.HasValue) Then
                    Me.VATCode = Me.m_VATCode_VATCodeLK.ID
                    ' An attached instance marks its ParentCollection as modified; a detached one
                    ' marks itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
End Class
