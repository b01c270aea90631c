' Exposes a tuition applicant's pupil name, school class and year, rejection details, pupil and
' remission references, service type, start date and status to bound views. Most fields also get a
' label and a tooltip, and many get a visibility property. Each value getter reads from ItemModel
' when one is loaded, otherwise from LKTuitionApplicantViewModel by field name, and returns fixed
' placeholders in design mode. Each setter writes through ChangePropertyValue on ItemModel and
' raises change notifications only when that call reports a change. It then flags ItemModel, this
' view model and, when attached, ParentCollection as modified, and passes the old value to
' PropertyModified. Labels and tooltips prefer user-supplied text and fall back to XperiosLanguage
' lookups. Visibility asks UserCodeCheckVisibility first and, when that is unspecified, hides
' empty text columns in table view.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Declares this property as the PupilFirstName column of tblTuitionApplicant with a MaxLength
    ''' of 30; the other text fields below carry the same attribute with their own limits.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            ' The order of sources matters: design mode wins, then the loaded ItemModel, then the
            ' lookup view model. With neither object present the getter returns Nothing, so
            ' callers must handle a missing value.
            If IsDesignMode Then
                ' Fixed placeholder text so a designer surface has something to show without any
                ' model loaded.
                Return "(PupilFirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                ' Used only when no ItemModel is loaded; the value is fetched by its column name,
                ' so this string has to match the name the field is stored under.
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilFirstName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, with no write, no notification and no modified
            ' flags. Clearing the field through this setter therefore takes an empty string rather
            ' than Nothing.
            If Not Value Is Nothing Then
                ' Writes only go to ItemModel; when it is absent the assignment is dropped, even
                ' though the getter may still read a value from LKTuitionApplicantViewModel.
                If Not ItemModel Is Nothing Then
                    ' Captured before the change so that PropertyModified below receives the
                    ' previous value, not the new one.
                    Dim oldValue As String = ItemModel.PupilFirstName
                    ' ChangePropertyValue gets the model property, the new value and the field
                    ' name, and its Boolean result alone decides whether change notifications are
                    ' raised.
                    Dim IsModified = ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName")
                    If IsModified Then
                        ' Bindings are told to re-read only when the value actually changed, which
                        ' avoids refreshing the UI when the same text is assigned again.
                        RaisePropertyChanged("PupilFirstName")
                    End If
                    ' From here on the steps run whether or not the value changed. Any assignment
                    ' through this setter, even of an equal value, therefore marks the record,
                    ' this view model and its collection as modified.
                    ItemModel.MarkAsModified()
                    ' Only an attached view model flags ParentCollection; a detached instance
                    ' marks itself and its ItemModel but leaves the collection alone.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' Reports the field name and the value it held before this assignment; every
                    ' setter in this class passes True as the last argument.
                    PropertyModified("PupilFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            ' UserGetLabelDsc gets the first chance to supply the label through dsc. When it
            ' returns False, the XperiosLanguage string keyed by the field name is used, with the
            ' English text passed as the second argument.
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilFirstName", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            ' Custom code decides first: Hide and Show are final, and only Notspecified falls
            ' through to the default rule below.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilFirstName")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The condition is True only when ViewMode equals Table. Comparing that result
                    ' with True again leaves it unchanged.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table = True Then
                        ' In table view the column hides when the field has no text. Visual
                        ' Basic's = treats Nothing as equal to an empty string, so a missing value
                        ' hides it too. For example, Table mode with "" gives False, Table mode
                        ' with "X" gives True, and any other view mode gives True whatever the
                        ' content.
                        If PupilFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value other than the three handled
            ' above; such a value hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' A user-defined tooltip overrides the built-in one. An empty result, and by Visual
            ' Basic string comparison also Nothing, falls back to the language string keyed by the
            ' field name plus "_ToolTip".
            Dim ttp = UserDefinedToolTip("PupilFirstName")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid reference held on ItemModel; in design mode it returns a Guid parsed from a
    ''' constant instead of a loaded value.
    ''' </summary>
    Public Overrides Property PupilID As Nullable(Of Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches yield the stored Nullable as it is, so an unset PupilID reaches
                ' callers as a Nullable without a value.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of Guid))("PupilID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' Unlike the text setters there is no Nothing guard, so assigning Nothing clears the
            ' reference. As with them, nothing happens when no ItemModel is loaded.
            If Not ItemModel Is Nothing Then
                Dim oldValue As Nullable(Of Guid) = ItemModel.PupilID
                Dim IsModified = ChangePropertyValue(ItemModel.PupilID, value, "PupilID")
                If IsModified Then
                    ' PupilID_Visible and PupilID_PupilIDLK are announced together with the value,
                    ' so bindings to them refresh when the reference changes.
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base class label with the same user-first, language-string-second lookup that
    ''' the text fields use.
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilID", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            ' Same override order as the text fields: user-defined tooltip text first, then the
            ' "PupilID_ToolTip" language string.
            Dim ttp = UserDefinedToolTip("PupilID")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Else
                Return ttp
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same read and write path as PupilFirstName, keyed by "PupilLastName" and declared with a
    ''' 30-character limit.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If IsDesignMode Then
                Return "(PupilLastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilLastName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other text fields, both a Nothing value and a missing ItemModel leave
            ' the stored last name untouched.
            If Not Value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.PupilLastName
                    Dim IsModified = ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName")
                    If IsModified Then
                        RaisePropertyChanged("PupilLastName")
                    End If
                    ' Runs even when ChangePropertyValue reported no change, so re-entering the
                    ' same last name still flags the record as modified.
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilLastName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilLastName", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            ' Custom visibility code is consulted under the "PupilLastName" key before the default
            ' table-view rule.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilLastName")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table = True Then
                        ' Same Nothing-or-empty test as for the first name: a row without a last
                        ' name hides this column only in table view.
                        If PupilLastName = "" Then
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

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' User-defined tooltip text takes priority; otherwise the "PupilLastName_ToolTip"
            ' language string is returned.
            Dim ttp = UserDefinedToolTip("PupilLastName")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            Else
                Return ttp
            End If
        End Get
    End Property

    ''' <summary>
    ''' School class is declared with a 20-character limit. Otherwise it follows the shared pattern:
    ''' ItemModel first, then the lookup view model.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public Property PupilSchoolClass As String
        Get
            If IsDesignMode Then
                Return "(PupilSchoolClass Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolClass
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilSchoolClass")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is skipped here too, so the setter can change the class text but cannot set
            ' it to Nothing.
            If Not Value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.PupilSchoolClass
                    Dim IsModified = ChangePropertyValue(ItemModel.PupilSchoolClass, value, "PupilSchoolClass")
                    If IsModified Then
                        RaisePropertyChanged("PupilSchoolClass")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' The previous class text goes to PropertyModified even when it equals the new
                    ' one.
                    PropertyModified("PupilSchoolClass", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolClass_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilSchoolClass", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilSchoolClass_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilSchoolClass")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table = True Then
                        ' A missing or empty class hides the column in table view. Form-style
                        ' views keep it visible so the value can still be entered.
                        If PupilSchoolClass = "" Then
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

    Public ReadOnly Property PupilSchoolClass_ToolTip As String
        Get
            Dim ttp = UserDefinedToolTip("PupilSchoolClass")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolClass_ToolTip", "Enter Pupil School Class")
            Else
                Return ttp
            End If
        End Get
    End Property

    ''' <summary>
    ''' School year has the smallest declared limit, 10 characters.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public Property PupilSchoolYear As String
        Get
            If IsDesignMode Then
                Return "(PupilSchoolYear Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolYear
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilSchoolYear")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The same Nothing guard and ItemModel requirement apply as for the other text fields.
            If Not Value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.PupilSchoolYear
                    Dim IsModified = ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear")
                    If IsModified Then
                        RaisePropertyChanged("PupilSchoolYear")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilSchoolYear", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilSchoolYear", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilSchoolYear")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table = True Then
                        ' In table view a pupil without a school year gets a hidden column cell;
                        ' every other view mode shows it.
                        If PupilSchoolYear = "" Then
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

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim ttp = UserDefinedToolTip("PupilSchoolYear")
            If ttp = "" Then
                ' Fallback tooltip keyed "PupilSchoolYear_ToolTip", used when UserDefinedToolTip
                ' returns no text.
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "Enter Pupil School Year")
            Else
                Return ttp
            End If
        End Get
    End Property

    ''' <summary>
    ''' Rejection details are declared with a 1000-character limit, far above the name and class
    ''' fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "RejectionDetails", MaxLength:=1000)>
    Public Property RejectionDetails As String
        Get
            If IsDesignMode Then
                Return "(RejectionDetails Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RejectionDetails
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("RejectionDetails")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing does not clear existing rejection details; only a string,
            ' including an empty one, reaches ChangePropertyValue.
            If Not Value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.RejectionDetails
                    Dim IsModified = ChangePropertyValue(ItemModel.RejectionDetails, value, "RejectionDetails")
                    If IsModified Then
                        RaisePropertyChanged("RejectionDetails")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("RejectionDetails", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RejectionDetails_Label As String
        Get
            Dim dsc As String = ""
            ' The label comes from custom code when UserGetLabelDsc supplies one, otherwise from
            ' the "RejectionDetails" language key.
            If UserGetLabelDsc("RejectionDetails", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("RejectionDetails", "Rejection Details")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property RejectionDetails_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RejectionDetails")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table = True Then
                        ' A row without rejection details hides this column in table view. In
                        ' other view modes the field shows even when empty, so the input stays
                        ' available for editing.
                        If RejectionDetails = "" Then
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

    Public ReadOnly Property RejectionDetails_ToolTip As String
        Get
            Dim ttp = UserDefinedToolTip("RejectionDetails")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("RejectionDetails_ToolTip", "Enter Rejection Details")
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Remission follows the PupilID pattern: a nullable Guid read from ItemModel or the lookup
    ''' view model, with no Nothing guard in the setter, so it can be cleared.
    ''' </summary>
    Public Overrides Property Remission As Nullable(Of Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset value comes back as a Nullable without a value rather than as a default
                ' Guid.
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of Guid))("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If Not ItemModel Is Nothing Then
                Dim oldValue As Nullable(Of Guid) = ItemModel.Remission
                Dim IsModified = ChangePropertyValue(ItemModel.Remission, value, "Remission")
                If IsModified Then
                    ' Remission_Visible and Remission_RemissionLK are refreshed along with the
                    ' value so that dependent bindings re-read them.
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Remission", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim dsc As String = ""
            ' Both the language key and the English text are "Remission"; custom label text from
            ' UserGetLabelDsc still takes precedence.
            If UserGetLabelDsc("Remission", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Else
                Return dsc
            End If
        End Get
    End Property


    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            ' Custom tooltip text first, then the "Remission_ToolTip" language string.
            Dim ttp = UserDefinedToolTip("Remission")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Exposed as a plain Guid, although ItemModel holds it as a nullable value; see the getter for
    ''' how a missing value is reported.
    ''' </summary>
    Public Overrides Property ServiceType As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' GetValueOrDefault turns an unset model value into Guid's default, so readers get
                ' a Guid rather than Nothing.
                Return ItemModel.ServiceType.GetValueOrDefault()
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("ServiceType")
            Else
                ' Return Nothing in a Guid property yields Guid's default value, because Guid is a
                ' structure.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                ' oldValue is read through GetValueOrDefault as well, so PropertyModified receives
                ' Guid's default when no service type was set before.
                Dim oldValue As Guid = ItemModel.ServiceType.GetValueOrDefault()
                Dim IsModified = ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType")
                If IsModified Then
                    RaisePropertyChanged("ServiceType")
                    ' Only ServiceType_ServiceTypeLK is refreshed with the value;
                    ' ServiceType_Visible below never reads ServiceType, so it needs no
                    ' notification.
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ServiceType", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Custom code can still hide or show the service type explicitly under the
            ' "ServiceType" key.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so an unspecified result shows the service type
                    ' in every view mode, even when empty; only custom code can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table = True Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim ttp = UserDefinedToolTip("ServiceType")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Nullable start date taken from ItemModel or the lookup view model; in design mode a constant
    ''' date is returned so date editors have something to render.
    ''' </summary>
    Public Overrides Property StartDate As Nullable(Of Date)
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset date comes back as a Nullable without a value, not as a default Date.
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of Date))("StartDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Date))
            ' No Nothing guard here: assigning Nothing clears the start date on ItemModel.
            If Not ItemModel Is Nothing Then
                Dim oldValue As Nullable(Of Date) = ItemModel.StartDate
                Dim IsModified = ChangePropertyValue(ItemModel.StartDate, value, "StartDate")
                If IsModified Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted and StartDate_Visible are announced as well, so display
                    ' text and visibility bound to them are re-read when the date changes.
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property StartDate_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("StartDate", dsc) = False Then
                ' The label resolves through custom text first, then the "StartDate" language key
                ' with the English fallback.
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Else
                Return dsc
            End If
        End Get
    End Property


    Public Overrides ReadOnly Property StartDate_ToolTip As String
        Get
            Dim ttp = UserDefinedToolTip("StartDate")
            If ttp = "" Then
                Return XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Status holds a string code; the design-mode placeholder is the one-letter code "A" rather
    ''' than descriptive text like the other string fields.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            If IsDesignMode Then
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other strings, Nothing is ignored, so the status cannot be cleared to
            ' Nothing through this setter.
            If Not Value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.Status
                    Dim IsModified = ChangePropertyValue(ItemModel.Status, value, "Status")
                    If IsModified Then
                        RaisePropertyChanged("Status")
                        ' Status_Formatted is refreshed together with the raw code so that any
                        ' displayed form of the status stays in step.
                        RaisePropertyChanged("Status_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Status", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim dsc As String = ""
            ' Custom label text for "Status" wins; otherwise the language string with "Status" as
            ' both key and English text is used.
            If UserGetLabelDsc("Status", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            ' Visibility for one status choice, looked up under the "Status_Active" key. Unlike
            ' the field-level checks there is no table-view rule, so Notspecified shows the
            ' choice.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Active")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' A result outside Hide, Show and Notspecified hides the choice; each status
            ' visibility property below ends the same way.
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            ' Same rule for the "Status_Cancelled" key: only a Hide result from custom code, or an
            ' unhandled result, removes this choice.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Cancelled")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
        Get
            ' The offer-declined choice stays visible unless custom code returns Hide or an
            ' unhandled value for "Status_OfferDeclined".
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_OfferDeclined")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Evaluating_Visible As Boolean
        Get
            ' Checked under the "Status_Evaluating" key; Show and Notspecified both make the
            ' choice visible.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Evaluating")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Considering_Visible As Boolean
        Get
            ' "Status_Considering" follows the same three-way mapping, with no dependence on
            ' ViewMode or on the current Status value.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Considering")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            ' The visibility of the modification-requested choice depends only on what custom code
            ' returns for "Status_ModificationRequested".
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_ModificationRequested")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_OfferPlaced_Visible As Boolean
        Get
            ' "Status_OfferPlaced" is visible by default; custom code must return Hide to remove
            ' it.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_OfferPlaced")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_QueuedToSchedule_Visible As Boolean
        Get
            ' Same mapping for "Status_QueuedToSchedule": Hide gives False, and Show or
            ' Notspecified give True.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_QueuedToSchedule")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            ' The last status choice, "Status_RequestedCancellation", uses the identical rule, so
            ' a new status choice would need its own property of this shape and key.
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_RequestedCancellation")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
End Class
