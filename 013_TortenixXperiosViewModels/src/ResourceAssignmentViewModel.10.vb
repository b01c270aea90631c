' Read-only display properties for a resource assignment row. Resource fields come from the
' ResourceID_ResourceLK lookup, with fixed placeholders in design mode. Each field's caption comes
' from the UserGetLabelDsc override or the language table. Visibility is decided by
' UserCodeCheckVisibility, then by ViewMode and whether the value is empty. Calculated columns
' derive names, descriptions and icon colours from LKResourceAssignmentViewModel and guard against
' it being Nothing. The last members reach the root view model's pupil activity collection and
' load the item model only when it is not loaded yet.
Option Explicit On

Imports Tortenix.Xperios.Core

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Visibility follows the same three-step rule as the other _Visible properties. An explicit
    ''' Hide or Show from UserCodeCheckVisibility wins. With Notspecified the field is always shown
    ''' outside View mode, but in View mode it is shown only when it has a value. For example, in
    ''' View mode with no accessories text, the field is hidden.
    ''' </summary>
    Public ReadOnly Property ResourceID_Accessories_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Accessories")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string = treats Nothing as equal to "", so both a missing lookup
                        ' and an empty value hide the field in View mode.
                        If ResourceID_Accessories = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value comes from the resource lookup rather than this row's own model, so it changes
    ''' only when ResourceID_ResourceLK is repopulated.
    ''' </summary>
    <VSEditor("tblResource", "ActivityRate")>
    Public ReadOnly Property ResourceID_ActivityRate As Guid?
        Get
            ' In design mode a parsed constant is returned instead of reading the lookup, so the
            ' designer sees a non-Nothing value without loaded data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When the lookup is Nothing, the null-conditional gives Nothing, so HasValue is
                ' False and the _Visible getter hides the field in View mode.
                Return ResourceID_ResourceLK?.ActivityRate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved in two steps: first UserGetLabelDsc, then the language table with an
    ''' English default. The same pattern is used for every _Label property below.
    ''' </summary>
    Public ReadOnly Property ResourceID_ActivityRate_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override below handles only the four date names, so this name goes to the base
            ' implementation. Only when that returns False is the language string used.
            If Not UserGetLabelDsc("ResourceID_ActivityRate", labelDsc) Then
                ' The first argument is the language key and the second is the text used when the
                ' key has no entry.
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A nullable Guid has no empty-string form, so in View mode emptiness is
                        ' tested with HasValue instead.
                        If Not ResourceID_ActivityRate.HasValue Then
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

    <VSEditor("tblResource", "AvailableForHire")>
    Public ReadOnly Property ResourceID_AvailableForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If() with two arguments turns a missing lookup (Nothing) into False, so the
                ' property never returns a nullable value.
                Return If(ResourceID_ResourceLK?.AvailableForHire, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_AvailableForHire_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_AvailableForHire", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AvailableForHire", "Available For Hire")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' In the Notspecified case both branches return True. This Boolean field therefore displays in
    ''' every mode unless user code hides it, even when its value is False.
    ''' </summary>
    Public ReadOnly Property ResourceID_AvailableForHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_AvailableForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResource", "AvailableForSale")>
    Public ReadOnly Property ResourceID_AvailableForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' As with AvailableForHire, an unset lookup reads as False rather than Nothing.
                Return If(ResourceID_ResourceLK?.AvailableForSale, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_AvailableForSale_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_AvailableForSale", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AvailableForSale", "Available For Sale")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_AvailableForSale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_AvailableForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility rule exist here for Archive. Outside Hide, the visibility is
    ''' True in every mode, since there is no value to test for emptiness.
    ''' </summary>
    Public ReadOnly Property ResourceID_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_Archive", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and the 100-character limit for this
    ''' description.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceTypeDsc Value)"
            Else
                ' The text is Nothing when the lookup is not loaded, which the _Visible getter
                ' treats like an empty string.
                Return ResourceID_ResourceLK?.ResourceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceTypeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceTypeDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a resource type description that is Nothing or "" hides
                        ' the field. Any other mode keeps it visible for editing.
                        If ResourceID_ResourceTypeDsc = "" Then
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

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                ' LookupPopulated raises a change notification for this property when the resource
                ' lookup is filled, so bound views re-read it then.
                Return ResourceID_ResourceLK?.ResourceGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceGroupDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceGroupDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an empty or missing group description hides the field.
                        If ResourceID_ResourceGroupDsc = "" Then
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

    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryDsc Value)"
            Else
                ' The category description is read from the same lookup object as the type and
                ' group descriptions.
                Return ResourceID_ResourceLK?.ResourceCategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceCategoryDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ResourceID_ResourceCategoryDsc = "" Then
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
    ''' MaxLength 1 marks this as a one-character code. ResourceCategoryTypeDsc further down maps
    ''' codes of this kind to words.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceID_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryType Value)"
            Else
                Return ResourceID_ResourceLK?.ResourceCategoryType
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceCategoryType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a missing or empty category code hides the field.
                        If ResourceID_ResourceCategoryType = "" Then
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
    ''' First and last names come from the contact table through the same resource lookup. A missing
    ''' lookup yields Nothing for both.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ResourceID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return ResourceID_ResourceLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_FirstName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an empty first name hides the field. It is tested on its
                        ' own, so the first name can be hidden while the last name shows.
                        If ResourceID_FirstName = "" Then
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

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Returns Nothing when the lookup is unset, with the same effect on visibility as
                ' the other text fields.
                Return ResourceID_ResourceLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID_LastName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an empty or missing last name hides this field.
                        If ResourceID_LastName = "" Then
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

#Region "Non persistent properties/functions"

#Region "Needs setting per-table"

    ''' <summary>
    ''' Supplies fixed captions for the four date columns and returns True, so callers use
    ''' FormattedValue as is. For example, "DateReturnDue" gives "Return Due". These names bypass
    ''' both the base lookup and the language table.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "DateAssigned"
                FormattedValue = "Assigned"
                Return True
            Case "DateProvided"
                FormattedValue = "Provided"
                Return True
            Case "DateReturnDue"
                FormattedValue = "Return Due"
                Return True
            Case "DateReturned"
                FormattedValue = "Returned"
                Return True
            Case Else
                ' Every other name, including all the ResourceID_ ones above, is passed to the
                ' base, which decides whether FormattedValue is set and what is returned.
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
        End Select
    End Function

    ''' <summary>
    ''' Called with the name of a lookup once it has been populated. Only ResourceID_ResourceLK is
    ''' handled, and other lookup names do nothing here.
    ''' </summary>
    Protected Overrides Sub LookupPopulated(LookupName As String)
        Select Case LookupName
            Case "ResourceID_ResourceLK"
                ' Only the group description is announced. The other ResourceID_ properties read
                ' the same lookup but get no notification from this method.
                RaisePropertyChanged("ResourceID_ResourceGroupDsc")
        End Select
    End Sub

#End Region

#End Region

#Region "Calculated Columns"

    Public ReadOnly Property IsTeacherAssignment() As Boolean
        Get
            ' AndAlso short-circuits, so IsTeacher is read only when the lookup view model exists.
            ' A missing one yields False, not an exception.
            Return ((Not Me.LKResourceAssignmentViewModel Is Nothing) AndAlso (Me.LKResourceAssignmentViewModel.IsTeacher))
        End Get
    End Property

    Public ReadOnly Property IsSchoolAssignment() As Boolean
        Get
            Return ((Not Me.LKResourceAssignmentViewModel Is Nothing) AndAlso (Me.LKResourceAssignmentViewModel.IsSchool))
        End Get
    End Property

    Public ReadOnly Property IsHireAssignment() As Boolean
        Get
            Return ((Not Me.LKResourceAssignmentViewModel Is Nothing) AndAlso (Me.LKResourceAssignmentViewModel.IsHire))
        End Get
    End Property

    ''' <summary>
    ''' Builds a description of the assignment kind. Hire is tested first and split by whether a
    ''' PupilID is present, then School; anything else counts as a teacher assignment.
    ''' </summary>
    Public ReadOnly Property HireTypeDsc() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                ' Because IsHire is checked before IsSchool, a row flagged as both is described as
                ' a hire.
                If Me.LKResourceAssignmentViewModel.IsHire Then
                    If Me.LKResourceAssignmentViewModel.PupilID.HasValue Then
                        Return "Pupil Hire"
                    Else
                        Return "School/Organisation Hire"
                    End If
                ElseIf Me.LKResourceAssignmentViewModel.IsSchool Then
                    Return "School Assignment"
                Else
                    Return "Teacher Assignment"
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The colour checks run in a different order from HireTypeDsc: teacher first, then school,
    ''' then Individual, with Teal for all remaining cases. For example, a non-teacher, non-school
    ''' row whose Individual flag is False gets Teal.
    ''' </summary>
    Public ReadOnly Property HireTypeIconColour() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                ' CStr converts the enum member through its underlying integer value, so the
                ' result is numeric text rather than the member name.
                Return CStr(IconColourEnum.None)
            ElseIf Me.LKResourceAssignmentViewModel.IsTeacher Then
                Return CStr(IconColourEnum.Cyan)
            ElseIf Me.LKResourceAssignmentViewModel.IsSchool Then
                Return CStr(IconColourEnum.Orange)
            ElseIf Me.LKResourceAssignmentViewModel.Individual Then
                Return CStr(IconColourEnum.Purple)
            Else
                Return CStr(IconColourEnum.Teal)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The colour is chosen from ResourceID_ResourceStatus: 1 maps to Green and 2 to Yellow. Any
    ''' other status falls back on whether a return date is recorded.
    ''' </summary>
    Public ReadOnly Property AssignmentStatusIconColour() As String
        Get
            Select Case Me.ResourceID_ResourceStatus
                Case 1
                    Return CStr(IconColourEnum.Green)
                Case 2
                    Return CStr(IconColourEnum.Yellow)
                Case Else
                    ' For any status other than 1 or 2, a DateReturned value gives Red and no
                    ' value gives Grey. For example, status 3 with DateReturned set gives Red.
                    Return CStr(If(Me.DateReturned.HasValue, IconColourEnum.Red, IconColourEnum.Grey))
            End Select
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                ' The abbreviation is derived from DisplayName, so it follows the same hire,
                ' school and teacher rules as that property.
                Return CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the pupil's full name for a pupil hire, the debtor contact name for other hires, the
    ''' school name for school assignments, and the teacher's full name otherwise.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                If Me.LKResourceAssignmentViewModel.IsHire Then
                    If Me.LKResourceAssignmentViewModel.PupilID.HasValue Then
                        ' String interpolation renders a Nothing part as empty. A missing first
                        ' name therefore gives a leading space before the last name.
                        Return $"{Me.LKResourceAssignmentViewModel.FirstName} {Me.LKResourceAssignmentViewModel.LastName}"
                    Else
                        Return Me.LKResourceAssignmentViewModel.DebtorContactName
                    End If
                ElseIf Me.LKResourceAssignmentViewModel.IsSchool Then
                    Return Me.LKResourceAssignmentViewModel.SchoolName
                Else
                    Return $"{Me.LKResourceAssignmentViewModel.TeacherFirstName} {Me.LKResourceAssignmentViewModel.TeacherLastName}"
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-character category code on the lookup view model to a word. For example, "I"
    ''' gives "Instrument".
    ''' </summary>
    Public ReadOnly Property ResourceCategoryTypeDsc() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                ' An unknown code or Nothing falls to Case Else and gives "", the same result as a
                ' missing lookup view model.
                Select Case Me.LKResourceAssignmentViewModel.ResourceCategoryType
                    Case "C"
                        Return "Costume"
                    Case "E"
                        Return "Equipment"
                    Case "I"
                        Return "Instrument"
                    Case "M"
                        Return "SheetMusic"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the lookup's FirstName, which DisplayName also uses for pupil hires. Returns "" only
    ''' when the lookup view model is absent.
    ''' </summary>
    Public ReadOnly Property PupilFirstName() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                Return Me.LKResourceAssignmentViewModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                Return Me.LKResourceAssignmentViewModel.DebtorFirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes through the debtor contact name, or "" when there is no lookup view model.
    ''' </summary>
    Public ReadOnly Property DebtorContactName() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                Return Me.LKResourceAssignmentViewModel.DebtorContactName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorDisplayName() As String
        Get
            If Me.LKResourceAssignmentViewModel Is Nothing Then
                Return ""
            Else
                ' Non-individual debtors show the contact name. Individuals show first and last
                ' name joined by a space.
                If Not Me.LKResourceAssignmentViewModel.Individual Then
                    Return Me.LKResourceAssignmentViewModel.DebtorContactName
                Else
                    Return $"{Me.LKResourceAssignmentViewModel.DebtorFirstName} {Me.LKResourceAssignmentViewModel.DebtorLastName}"
                End If
            End If
        End Get
    End Property

#End Region

    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            ' Requires RootViewModel to implement IActivityServiceViewModel. Otherwise CType
            ' throws InvalidCastException, and a Nothing root makes the member access fail.
            Return CType(Me.RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
        End Get
    End Property

    Public ReadOnly Property HireViewModel As HireViewModel
        Get
            If Me.HireID Is Nothing Then
                Return Nothing
            Else
                ' Finds the first activity whose ActivityID matches HireID. The result is Nothing
                ' when there is no match, and CType throws if the match is not a HireViewModel.
                Return CType(Me.PupilActivityViewModelCollection.VmList.Where(Function(x) x.ActivityID = Me.HireID).FirstOrDefault(), HireViewModel)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the item model only when none is present. Once ItemModel is set, later calls make no
    ''' request and return a fresh empty reply context.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' The request result is returned unchanged, so the caller must inspect it to learn
            ' whether loading succeeded.
            Return Await Me.GetItemAsync(0)
        Else
            Return New ServerReplyContext()
        End If
    End Function

End Class
