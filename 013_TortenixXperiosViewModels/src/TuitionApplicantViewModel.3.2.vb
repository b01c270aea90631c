' Exposes the fields of a tuition applicant record to views as bindable properties, each paired
' with a label, a tooltip and, for some fields, a visibility flag. Every value getter reads from
' the first source that applies: a fixed literal while the designer is running, then the bound
' ItemModel, then the LKTuitionApplicantViewModel looked up by the property's name as a string.
' Setters write only to ItemModel and follow the same sequence: attempt the change, raise
' notifications if it took, then mark the model, the parent collection when attached, and this
' view model as modified, and finally report the old value to PropertyModified. Labels and
' tooltips prefer user-defined text and fall back to localized strings with built-in English
' defaults.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Constructors"

#End Region

#Region "Review LK Constructors"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Overrides the base PupilID so the value comes from this applicant's record. Besides PupilID
    ''' itself, the setter also notifies PupilID_Visible and PupilID_PupilIDLK, so bindings to those
    ''' names refresh together with the ID.
    ''' </summary>
    Public Overrides Property PupilID As Guid?
        Get
            ' The design-mode check comes first, so a designer surface gets a fixed value and
            ' never reads ItemModel or the lookup view model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PupilID
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' With no ItemModel, the value is fetched from the lookup view model by the string
                ' key "PupilID". The key must match the name that view model exposes; a mismatch
                ' is not caught at compile time because it is only a string.
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("PupilID")
            End If

            ' With neither ItemModel nor the lookup view model present, the nullable result is
            ' null.
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Writes need ItemModel. When this view model only wraps a lookup, the assignment is
            ' dropped without any notification or modified flag.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report what was replaced.
                Dim oldValue As Guid? = ItemModel.PupilID
                ' Notifications are raised only when ChangePropertyValue returns True. The
                ' bookkeeping after this block runs on every assignment, so assigning the same ID
                ' again still marks the record modified.
                If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ' The model is flagged first, then the parent collection (only while Attached),
                ' then this view model, and last PropertyModified receives the property name, the
                ' captured old value and True.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' ParentCollection is touched only when Attached is true, so a detached view
                    ' model can be edited without one.
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Every setter in this class passes True as the third argument to
                ' PropertyModified.
                PropertyModified(Of Guid?)("PupilID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            ' The label starts empty. If UserGetLabelDsc returns True, the label variable is
            ' returned as it stands after that call. Otherwise the language lookup uses the key
            ' "PupilID" with the default "Pupil ID".
            Dim label As String = ""
            If UserGetLabelDsc("PupilID", label) = False Then label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            ' In Visual Basic, comparing a string to "" with = treats Nothing as equal to "". A
            ' null or an empty user tooltip therefore both fall back to the key "PupilID_ToolTip"
            ' with the default "Enter Pupil ID".
            Dim tip As String = UserDefinedToolTip("PupilID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If

            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the PupilLastName column of tblTuitionApplicant
    ''' with MaxLength 30. The setter below does not check or trim the length itself.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a literal that includes the property name, so a designer can
                ' tell which field is bound where.
                Return "(PupilLastName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PupilLastName
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' Falls back to the lookup view model by the key "PupilLastName" when no ItemModel
                ' is bound.
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilLastName")
            End If

            ' With no source, the result is Nothing. In View mode, the visibility rule below
            ' treats Nothing as empty.
            Return Nothing
        End Get
        Set(value As String)
            ' For string fields, assigning Nothing is ignored entirely: the stored value and all
            ' modified flags stay untouched. An empty string, by contrast, is written, so "" is
            ' the way to clear the name.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PupilLastName
                ' Only PupilLastName is notified on a change. The bookkeeping that follows still
                ' runs for an unchanged value, as in every setter here.
                If ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then
                    RaisePropertyChanged("PupilLastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the name held before this assignment, or Nothing if
                ' the model field was unset.
                PropertyModified(Of String)("PupilLastName", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "PupilLastName" with the default "Pupil Last Name".
            ' A user label, when UserGetLabelDsc reports one, takes precedence.
            If UserGetLabelDsc("PupilLastName", label) = False Then label = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Gets if this value should be visible. Usefull for table views to hide columns.
    ''' </summary>
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final. Notspecified falls through to the
            ' view-mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in View mode can an empty field be hidden. Every other mode shows the
                    ' field so a value can be entered.
                    If ViewMode = ViewModeEnum.View Then
                        ' Reads through the getter, so in design mode the literal is non-empty and
                        ' the field shows. Because = treats Nothing as "", a null or empty last
                        ' name in View mode returns False, and any non-empty text returns True.
                        If Me.PupilLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    ' Any visibility value other than Hide, Show or Notspecified hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' A null or empty user tooltip falls back to "PupilLastName_ToolTip" with the default
            ' "Enter Pupil Last Name".
            Dim tip As String = UserDefinedToolTip("PupilLastName")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            End If

            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PupilSchoolClass column of tblTuitionApplicant with MaxLength 20. No length
    ''' check happens in the setter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public Property PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode literal for the school class.
                Return "(PupilSchoolClass Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PupilSchoolClass
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' Lookup fallback keyed by "PupilSchoolClass".
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilSchoolClass")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string setters, Nothing is ignored while an empty string is
            ' stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PupilSchoolClass
                ' Only PupilSchoolClass is notified. PupilSchoolClass_Visible is computed on each
                ' read from the current value.
                If ChangePropertyValue(Of String)(ItemModel.PupilSchoolClass, value, "PupilSchoolClass") Then
                    RaisePropertyChanged("PupilSchoolClass")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Reports the previous class text to PropertyModified after all modified flags are
                ' set.
                PropertyModified(Of String)("PupilSchoolClass", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public ReadOnly Property PupilSchoolClass_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "PupilSchoolClass" with the default "Pupil School
            ' Class".
            If UserGetLabelDsc("PupilSchoolClass", label) = False Then label = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Gets if this value should be visible. Usefull for table views to hide columns.
    ''' </summary>
    Public ReadOnly Property PupilSchoolClass_Visible As Boolean
        Get
            ' Uses the same decision order as PupilLastName_Visible, keyed on "PupilSchoolClass".
            Select Case UserCodeCheckVisibility("PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode, a class that is Nothing or "" hides the field. In Edit or
                        ' any other mode, it stays visible.
                        If Me.PupilSchoolClass = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    ' An unrecognized visibility value hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public ReadOnly Property PupilSchoolClass_ToolTip As String
        Get
            ' Falls back to "PupilSchoolClass_ToolTip" with the default "Enter Pupil School
            ' Class".
            Dim tip As String = UserDefinedToolTip("PupilSchoolClass")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("PupilSchoolClass_ToolTip", "Enter Pupil School Class")
            End If

            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The school year is held as text of at most 10 characters, per the attribute on the
    ''' PupilSchoolYear column. No parsing or range check is done here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public Property PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYear Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PupilSchoolYear
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' Lookup fallback keyed by "PupilSchoolYear".
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilSchoolYear")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so the year can only be cleared by assigning an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PupilSchoolYear
                ' Only PupilSchoolYear is notified when ChangePropertyValue returns True.
                If ChangePropertyValue(Of String)(ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                    RaisePropertyChanged("PupilSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old year text is passed on after the model, collection and view model are
                ' flagged.
                PropertyModified(Of String)("PupilSchoolYear", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "PupilSchoolYear" with the default "Pupil School
            ' Year".
            If UserGetLabelDsc("PupilSchoolYear", label) = False Then label = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Gets if this value should be visible. Usefull for table views to hide columns.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            ' Applies the same user-code-first visibility rule to the school year.
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' For example, in View mode with PupilSchoolYear "" the result is False,
                        ' while a non-empty year returns True.
                        If Me.PupilSchoolYear = "" Then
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
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("PupilSchoolYear")
            If tip = "" Then
                ' Falls back to "PupilSchoolYear_ToolTip" with the default "Enter Pupil School
                ' Year".
                tip = XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "Enter Pupil School Year")
            End If

            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Free-text rejection details, up to 1000 characters per the attribute on the RejectionDetails
    ''' column. Length is not enforced in this setter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "RejectionDetails", MaxLength:=1000)>
    Public Property RejectionDetails As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RejectionDetails Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.RejectionDetails
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' Lookup fallback keyed by "RejectionDetails".
                Return LKTuitionApplicantViewModel.GetValue(Of String)("RejectionDetails")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored and "" is stored, as for the other string fields.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.RejectionDetails
                ' Only RejectionDetails is notified when the value actually changes.
                If ChangePropertyValue(Of String)(ItemModel.RejectionDetails, value, "RejectionDetails") Then
                    RaisePropertyChanged("RejectionDetails")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The previous details text is reported after the modified flags are set.
                PropertyModified(Of String)("RejectionDetails", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public ReadOnly Property RejectionDetails_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "RejectionDetails" with the default "Rejection
            ' Details".
            If UserGetLabelDsc("RejectionDetails", label) = False Then label = XperiosLanguage.GetLanguageString("RejectionDetails", "Rejection Details")

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Gets if this value should be visible. Usefull for table views to hide columns.
    ''' </summary>
    Public ReadOnly Property RejectionDetails_Visible As Boolean
        Get
            ' Visibility again lets user code decide first.
            Select Case UserCodeCheckVisibility("RejectionDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' An applicant with no rejection details shows no such field in View mode,
                        ' but the field stays visible in other modes so details can be typed in.
                        If Me.RejectionDetails = "" Then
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
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public ReadOnly Property RejectionDetails_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("RejectionDetails")
            If tip = "" Then
                ' Falls back to "RejectionDetails_ToolTip" with the default "Enter Rejection
                ' Details".
                tip = XperiosLanguage.GetLanguageString("RejectionDetails_ToolTip", "Enter Rejection Details")
            End If

            Return tip
        End Get
    End Property


    ''' <summary>
    ''' Remission is a nullable Guid overriding the base member. Unlike the string setters, its
    ''' setter has no Nothing guard, so assigning Nothing clears the stored value.
    ''' </summary>
    Public Overrides Property Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' When the model field has no value, the getter returns null rather than a default
                ' Guid.
                If (ItemModel.Remission.HasValue) Then
                    Return _
                        ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as Guid?, so a lookup row can also yield null here.
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of Guid?)("Remission")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            ' Only ItemModel is required; value may be Nothing.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Remission
                If ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then
                    ' A change also notifies Remission_Visible and Remission_RemissionLK, so
                    ' bindings to those names refresh with the Guid.
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the old nullable value, which may be null.
                PropertyModified(Of Guid?)("Remission", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim label As String = ""
            ' The key and the default text are both "Remission". A user label wins when
            ' UserGetLabelDsc returns True.
            If UserGetLabelDsc("Remission", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "Remission",
                    "Remission")

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            ' Falls back to "Remission_ToolTip" with the default "Enter Remission".
            Dim tip As String = UserDefinedToolTip("Remission")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString("Remission_ToolTip",
                                                      "Enter Remission")
            End If

            Return tip
        End Get
    End Property


    ''' <summary>
    ''' RemissionAmt is a non-nullable Decimal. Design mode returns 1.
    ''' </summary>
    Public Overrides Property RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    1
            ElseIf (ItemModel IsNot Nothing) Then
                Return _
                    ItemModel.RemissionAmt
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as Decimal by the key "RemissionAmt".
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
            End If

            ' Returning Nothing from a Decimal property yields 0, so an unbound view model reads
            ' as a zero amount.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.RemissionAmt
                ' Any change also notifies RemissionAmt_Formatted, so a formatted display of the
                ' amount refreshes with it.
                If ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, value, "RemissionAmt") Then
                    RaisePropertyChanged("RemissionAmt")
                    RaisePropertyChanged("RemissionAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old Decimal amount is reported after the flags are set.
                PropertyModified(Of Decimal)("RemissionAmt", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "RemissionAmt" with the default "Remission Amt".
            If UserGetLabelDsc("RemissionAmt", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "RemissionAmt",
                    "Remission Amt")

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
        Get
            ' Falls back to "RemissionAmt_ToolTip" with the default "Enter Remission Amt".
            Dim tip As String = UserDefinedToolTip("RemissionAmt")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip",
                                                      "Enter Remission Amt")
            End If

            Return tip
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is exposed as a non-nullable Guid, although the model field is nullable, as the
    ''' GetValueOrDefault calls show.
    ''' </summary>
    Public Overrides Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' A record without a service type reads as the default Guid rather than
                ' throwing.
                Return _
                    ItemModel.ServiceType.GetValueOrDefault()
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as a plain Guid by the key "ServiceType".
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of Guid)("ServiceType")
            End If

            ' Returning Nothing from a Guid property yields the Guid default value.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The old value is read with its default, so an empty model field is reported
                ' as the default Guid.
                Dim oldValue As Guid = ItemModel.ServiceType.GetValueOrDefault()
                ' The Guid is widened to Guid? to match the model field, so writes through this
                ' property always store a value and never null.
                If ChangePropertyValue(Of Guid?)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    ' A change notifies ServiceType and ServiceType_ServiceTypeLK.
                    ' ServiceType_Visible is not re-raised because it does not depend on the
                    ' value.
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Uses PropertyModified(Of Guid) with the defaulted old value from above, not the
                ' nullable model type.
                PropertyModified(Of Guid)("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property ServiceType_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "ServiceType" with the default "Service Type".
            If UserGetLabelDsc("ServiceType", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "ServiceType",
                    "Service Type")

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Gets if this value should be visible. Usefull for table views to hide columns
    ''' </summary>
    Public Overrides ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' User code is asked first. Hide and Show are honoured, and any unknown value hides
            ' the field.
            Dim UserDefinedVisibility As TortenixCoreEnums.CheckVisibilityEnum =
                    UserCodeCheckVisibility("ServiceType")
            Select Case UserDefinedVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim currentViewMode As ViewModeEnum = ViewMode

                    ' When user code does not specify, ServiceType is shown in every view mode,
                    ' even in View mode. The string fields above behave differently: they hide
                    ' when empty.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property ServiceType_ToolTip As String
        Get
            ' Falls back to "ServiceType_ToolTip" with the default "Enter Service Type".
            Dim tip As String = UserDefinedToolTip("ServiceType")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString("ServiceType_ToolTip",
                                                      "Enter Service Type")
            End If

            Return tip
        End Get
    End Property


    ''' <summary>
    ''' SiblingDiscount is a non-nullable Decimal. Design mode returns 1.
    ''' </summary>
    Public Overrides Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    1
            ElseIf (ItemModel IsNot Nothing) Then
                Return _
                    ItemModel.SiblingDiscount
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as Decimal by the key "SiblingDiscount".
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of Decimal)("SiblingDiscount")
            End If

            ' With no source, the result is 0.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.SiblingDiscount
                ' Any change also notifies SiblingDiscount_Formatted.
                If ChangePropertyValue(Of Decimal)(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
                    RaisePropertyChanged("SiblingDiscount")
                    RaisePropertyChanged("SiblingDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The prior Decimal discount is reported last.
                PropertyModified(Of Decimal)("SiblingDiscount", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "SiblingDiscount" with the default "Sibling
            ' Discount".
            If UserGetLabelDsc("SiblingDiscount", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "SiblingDiscount",
                    "Sibling Discount")

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            ' Falls back to "SiblingDiscount_ToolTip" with the default "Enter Sibling Discount".
            Dim tip As String = UserDefinedToolTip("SiblingDiscount")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip",
                                                      "Enter Sibling Discount")
            End If

            Return tip
        End Get
    End Property


    ''' <summary>
    ''' SiblingDiscountType is a string override. It carries no VSEditor attribute, so no column or
    ''' length is declared on it here.
    ''' </summary>
    Public Overrides Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    "(SiblingDiscountType Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return _
                    ItemModel.SiblingDiscountType
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as String by the key "SiblingDiscountType".
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing does nothing at all. An empty string is written and marks the
            ' record modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SiblingDiscountType
                ' Only SiblingDiscountType is notified on a change.
                If ChangePropertyValue(Of String)(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                    RaisePropertyChanged("SiblingDiscountType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The previous type text is passed to PropertyModified.
                PropertyModified(Of String)("SiblingDiscountType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "SiblingDiscountType" with the default "Sibling
            ' Discount Type".
            If UserGetLabelDsc("SiblingDiscountType", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "SiblingDiscountType",
                    "Sibling Discount Type")

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            ' Falls back to "SiblingDiscountType_ToolTip" with the default "Enter Sibling Discount
            ' Type".
            Dim tip As String = UserDefinedToolTip("SiblingDiscountType")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip",
                                                      "Enter Sibling Discount Type")
            End If

            Return tip
        End Get
    End Property


    ''' <summary>
    ''' SiblingDiscountValue is a Single, while SiblingDiscount is a Decimal, so values moved
    ''' between the two pass through a conversion. Design mode returns 1.
    ''' </summary>
    Public Overrides Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    1
            ElseIf (ItemModel IsNot Nothing) Then
                Return _
                    ItemModel.SiblingDiscountValue
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as Single by the key "SiblingDiscountValue".
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
            End If

            ' Returning Nothing from a Single property yields 0.
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.SiblingDiscountValue
                ' The Single is handed to ChangePropertyValue, and a change also notifies
                ' SiblingDiscountValue_Formatted.
                If ChangePropertyValue(Of Single)(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
                    RaisePropertyChanged("SiblingDiscountValue")
                    RaisePropertyChanged("SiblingDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old Single value is reported after the flags are set.
                PropertyModified(Of Single)("SiblingDiscountValue", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "SiblingDiscountValue" with the default "Sibling
            ' Discount Value".
            If UserGetLabelDsc("SiblingDiscountValue", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "SiblingDiscountValue",
                    "Sibling Discount Value")

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            ' Falls back to "SiblingDiscountValue_ToolTip" with the default "Enter Sibling
            ' Discount Value".
            Dim tip As String = UserDefinedToolTip("SiblingDiscountValue")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString(
                        "SiblingDiscountValue_ToolTip",
                        "Enter Sibling Discount Value")
            End If

            Return tip
        End Get
    End Property


    ''' <summary>
    ''' StartDate is a nullable Date. Design mode returns a fixed date built with CDate from a
    ''' literal.
    ''' </summary>
    Public Overrides Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return _
                    CDate("01-Jan-2000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' An unset model date reads as null, not as a default date.
                If (ItemModel.StartDate.HasValue) Then
                    Return _
                        ItemModel.StartDate
                Else
                    Return Nothing
                End If
            ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
                ' The lookup is read as Date? by the key "StartDate", so it may also be null.
                Return _
                    LKTuitionApplicantViewModel.GetValue(Of Date?)("StartDate")
            End If

            Return Nothing
        End Get
        Set(value As Date?)
            ' There is no guard on value, so assigning Nothing clears the start date.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.StartDate
                ' A change also notifies StartDate_Formatted and StartDate_Visible, so the
                ' formatted text and the visibility binding refresh with the date.
                If ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The previous nullable date, possibly null, is reported last.
                PropertyModified(Of Date?)("StartDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the label to be diaplayed against the property in a view
    ''' </summary>
    Public Overrides ReadOnly Property StartDate_Label As String
        Get
            Dim label As String = ""
            ' The label fallback uses the key "StartDate" with the default "Start Date".
            If UserGetLabelDsc("StartDate", label) = False Then label =
                XperiosLanguage.GetLanguageString(
                    "StartDate",
                    "Start Date")

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Gets the the tooltip to be shown against the property in a view.
    ''' </summary>
    Public Overrides ReadOnly Property StartDate_ToolTip As String
        Get
            ' Falls back to "StartDate_ToolTip" with the default "Enter Start Date".
            Dim tip As String = UserDefinedToolTip("StartDate")
            If tip = "" Then
                tip =
                    XperiosLanguage.GetLanguageString("StartDate_ToolTip",
                                                      "Enter Start Date")
            End If

            Return tip
        End Get
    End Property

#End Region

End Class
