' Exposes one group record to data bindings as read-only values, and gives each field a display
' label and a visibility flag. The two coded option fields also get formatted text. Every value
' getter reads through LKGroupModel on each access and returns a fixed placeholder in design mode
' or while no model is set. The _Visible getters call those value getters, so before loading the
' placeholders decide what is shown. Labels come from UserGetLabelDsc first and otherwise from
' XperiosLanguage with an English default. Visibility comes from UserCodeCheckVisibility first and
' otherwise from a rule per field. EnsureItemLoadedAsync fills the model once through GroupProxy,
' and the LKGroupModel setter stores it in the base slot.
Imports Tortenix.Xperios.Models

''' <summary>
''' Read-only view model over one LKGroupModel. Each field has a value property, a _Label text from
''' user code or the language table, and a _Visible flag. Option fields also have _Formatted text
''' and a _Visible flag for each option.
''' </summary>
Public Class LKGroupViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupViewModel

    ''' <summary>
    ''' Typed access to the base model slot. Every getter in the class tests and reads this property
    ''' rather than LKBaseModel directly, so the Nothing check and the field read both go through
    ''' one path. Replacing the model changes what every getter returns on its next read.
    ''' </summary>
    Public Property LKGroupModel As LKGroupModel Implements ILKGroupViewModel.LKGroupModel
        Get
            ' Returns whatever the base slot holds, so a model placed in LKBaseModel by other code
            ' is also seen here.
            Return LKBaseModel
        End Get
        Set
            ' The model is stored only in the base LKBaseModel slot. Every value property reads
            ' through it on each access, so no field values are cached here.
            LKBaseModel = Value
            ' Only the LKGroupModel name is raised here. This setter raises no change for the
            ' separate field, label or visibility properties.
            RaisePropertyChanged("LKGroupModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID and reads it from the loaded model. With no model or in design mode it
    ''' returns the fixed placeholder Guid.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both produce placeholder values, so bindings never
            ' read through a Nothing model. The same guard opens every value property below.
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' Guid.Parse runs on every read, building the placeholder from the literal text
                ' each time. Every Guid and Guid? field below uses this same literal.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reached only outside design mode with a model set, so the model's own ID is returned
            ' unchanged.
            Return LKGroupModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Label getters check neither design mode nor the model, so they give text before any group is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property GroupID_Label As String
        Get
            ' retValue starts as "" and is passed to UserGetLabelDsc. When that call returns True,
            ' whatever retValue holds then is returned with no fallback. If user code returns True
            ' and leaves it "", the label is "".
            Dim retValue As String = ""

            ' A label from UserGetLabelDsc takes precedence. The language string is used only when
            ' that call returns False, and the English text is the fallback if the language table
            ' has no entry.
            If Not UserGetLabelDsc("GroupID", retValue) Then
                ' The key matches the property name without the _Label suffix. The second argument
                ' is the English default, for example "Group ID" for the key "GroupID".
                retValue = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If

            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike most flags for string or nullable fields, this one never reads the ID value, so the
    ''' answer depends only on the user-code check.
    ''' </summary>
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            ' The key is the same field name that the label getter uses, so one name ties the
            ' value, label and visibility rules together.
            Dim usercodeCheck = UserCodeCheckVisibility("GroupID")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code rule this field is always shown, even when no model is
                    ' loaded.
                    Return True
            End Select

            ' Reached only for a CheckVisibilityEnum value not listed above, and such a value
            ' hides the field. Every _Visible property below ends the same way.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DisplayName also falls back to this value, so what it returns here also decides the display
    ''' name whenever GetDisplayName gives "".
    ''' </summary>
    Public ReadOnly Property GroupDsc As String Implements ILKGroupViewModel.GroupDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' The placeholder text is not empty, so GroupDsc_Visible shows the field at design
                ' time. The other string fields below work the same way.
                Return "(GroupDsc Value)"
            End If

            ' The stored text is returned without trimming. For example, a value of a single space
            ' is not equal to "", so GroupDsc_Visible still shows the field.
            Return LKGroupModel.GroupDsc
        End Get
    End Property

    ''' <summary>
    ''' The default text "Group" drops the Dsc suffix that the key carries.
    ''' </summary>
    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("GroupDsc", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            ' Hide or Show from user code settles the answer before the GroupDsc value is read.
            ' The value getter runs only under Notspecified.
            Dim usercodeCheck = UserCodeCheckVisibility("GroupDsc")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic a Nothing string compares equal to "", so a model whose
                    ' GroupDsc is Nothing is hidden here as well as an empty one. In design mode
                    ' the placeholder text is not empty, so the field shows.
                    If GroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so unlike the Guid? fields below it has no Nothing case.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKGroupViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The model's ServiceType is passed on without any lookup. ServiceTypeDsc further down
            ' is read as a separate field of the model.
            Return LKGroupModel.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' The default text "Service Type" is also used by ServiceTypeDsc_Label, but the keys differ.
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("ServiceType", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Under Notspecified the flag is True whatever Guid the field holds, because a plain
            ' Guid offers no empty case to test.
            Dim usercodeCheck = UserCodeCheckVisibility("ServiceType")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Another plain Guid field. It follows the same guard and returns the model value unchanged
    ''' once a model is loaded.
    ''' </summary>
    Public ReadOnly Property CentreID As Guid Implements ILKGroupViewModel.CentreID
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reached only with a model present and design mode off.
            Return LKGroupModel.CentreID
        End Get
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("CentreID", retValue) Then
                ' As with GroupID, the key contains "ID" with no space while the English default
                ' inserts one.
                retValue = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            ' CentreID_Visible does not read CentreID, so a Notspecified check always shows this
            ' field.
            Dim usercodeCheck = UserCodeCheckVisibility("CentreID")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' A Guid? field. A model value is passed on only when it holds a Guid, and what is returned
    ''' under no model is covered by the comment in the guard.
    ''' </summary>
    Public ReadOnly Property Genre As Guid? Implements ILKGroupViewModel.Genre
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' In design mode or with no model this returns a Guid value, not Nothing.
                ' Genre_Visible therefore treats the field as set and shows it under Notspecified,
                ' even before any group is loaded.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' This repeats the Nothing test that the guard already made, so past the guard it is
            ' always True unless the model changes between the two reads.
            If LKGroupModel IsNot Nothing Then
                ' HasValue separates a stored Guid from an empty Guid?. Only a stored Guid takes
                ' this branch.
                If LKGroupModel.Genre.HasValue = True Then
                    ' The model's Guid? is returned as it is, so the caller gets the same Guid
                    ' that the model holds.
                    Return LKGroupModel.Genre
                End If
            End If

            ' Nothing is returned only when a model is loaded and its Genre has no value.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Genre_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Genre", retValue) Then
                ' The key and the default text are both "Genre", so with no language entry the
                ' label equals the key.
                retValue = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Genre_Visible As Boolean
        Get
            ' Genre_Visible reads Genre through its getter. In design mode that gives the
            ' placeholder, so Is Nothing is False and the field shows.
            Dim usercodeCheck = UserCodeCheckVisibility("Genre")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is hidden when Genre is Nothing. Hide and Show
                    ' from user code take precedence whatever the value.
                    If Genre Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean, so a model value of False and a missing model look the same to a binding.
    ''' </summary>
    Public ReadOnly Property UsePart As Boolean Implements ILKGroupViewModel.UsePart
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' Boolean fields return False with no model. Their _Visible flags do not depend on
                ' the value, so the field still shows under Notspecified.
                Return False
            End If

            ' Returned straight from the model. UsePart_Visible does not consult it.
            Return LKGroupModel.UsePart
        End Get
    End Property

    Public ReadOnly Property UsePart_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("UsePart", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property UsePart_Visible As Boolean
        Get
            ' With no user-code rule this gives True whether UsePart is True or False.
            Dim usercodeCheck = UserCodeCheckVisibility("UsePart")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Like UsePart, this is a Boolean that reads False when no model is present.
    ''' </summary>
    Public ReadOnly Property UseMemberNo As Boolean Implements ILKGroupViewModel.UseMemberNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            ' Passed through from the model with no conversion.
            Return LKGroupModel.UseMemberNo
        End Get
    End Property

    Public ReadOnly Property UseMemberNo_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("UseMemberNo", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property UseMemberNo_Visible As Boolean
        Get
            ' Visibility does not depend on the UseMemberNo value, so the checkbox shows under
            ' Notspecified even when it reads False.
            Dim usercodeCheck = UserCodeCheckVisibility("UseMemberNo")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Another Guid? field with the same three outcomes: the placeholder, the model's Guid, or
    ''' Nothing when the model's value has no Guid.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKGroupViewModel.ActivityRate
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' Like Genre, this returns a non-Nothing placeholder, so ActivityRate_Visible
                ' shows the field in design mode and before loading. The same holds for every
                ' nullable Guid field below.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.ActivityRate.HasValue = True Then
                    Return LKGroupModel.ActivityRate
                End If
            End If

            ' Example: with a model loaded and ActivityRate holding no Guid, this returns Nothing,
            ' and ActivityRate_Visible then hides the field under Notspecified.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("ActivityRate", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("ActivityRate")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value getter runs here, so in design mode the guard's placeholder
                    ' decides the answer and the field shows.
                    If ActivityRate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Genre. The value reaches a binding only when the model's VATCode holds a
    ''' Guid.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid? Implements ILKGroupViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.VATCode.HasValue = True Then
                    Return LKGroupModel.VATCode
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("VATCode", retValue) Then
                ' The default text is the key itself with no space, unlike most labels in the
                ' class, so with no language entry the label reads "VATCode".
                retValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("VATCode")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a loaded model with no VATCode makes the getter return Nothing, so
                    ' under Notspecified this returns False and the field is hidden.
                    If VATCode Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag that reads False with no model, like the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property GAEnabled As Boolean Implements ILKGroupViewModel.GAEnabled
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            Return LKGroupModel.GAEnabled
        End Get
    End Property

    Public ReadOnly Property GAEnabled_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("GAEnabled", retValue) Then
                ' The default text is the key unchanged, as with VATCode.
                retValue = XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property GAEnabled_Visible As Boolean
        Get
            ' GAEnabled_Visible ignores the value, so a False flag is still shown when no rule is
            ' given.
            Dim usercodeCheck = UserCodeCheckVisibility("GAEnabled")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' A Guid? field. Its visibility under Notspecified depends on whether the model holds a Guid.
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid? Implements ILKGroupViewModel.TeacherID
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.TeacherID.HasValue = True Then
                    Return LKGroupModel.TeacherID
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("TeacherID", retValue) Then
                ' The key has no space but the English default does, as with the other ID labels.
                retValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("TeacherID")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a group with no TeacherID stored returns Nothing here, so the field
                    ' is hidden unless user code says Show.
                    If TeacherID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Guid? field handled like Genre. The guard, the HasValue test and the Nothing return all
    ''' follow the same order.
    ''' </summary>
    Public ReadOnly Property Department As Guid? Implements ILKGroupViewModel.Department
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.Department.HasValue = True Then
                    Return LKGroupModel.Department
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Department_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Department", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Department", "Department")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Department_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("Department")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value is read again here, so every call to this flag also runs the
                    ' Department getter and its guard.
                    If Department Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same Guid? pattern. The model's LedgerCode is returned only when it holds a Guid.
    ''' </summary>
    Public ReadOnly Property LedgerCode As Guid? Implements ILKGroupViewModel.LedgerCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.LedgerCode.HasValue = True Then
                    Return LKGroupModel.LedgerCode
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("LedgerCode", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("LedgerCode")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hide and Show win before this test, so user code can show a field that holds
                    ' no Guid.
                    If LedgerCode Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Another Guid? field, read fresh from the model on each access.
    ''' </summary>
    Public ReadOnly Property ActivitySection As Guid? Implements ILKGroupViewModel.ActivitySection
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.ActivitySection.HasValue = True Then
                    Return LKGroupModel.ActivitySection
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("ActivitySection", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("ActivitySection")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a missing ActivitySection hides the field, while the
                    ' design-time placeholder keeps it visible.
                    If ActivitySection Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Guid? field with the same guard and fallback as the other nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property ActivityLevel As Guid? Implements ILKGroupViewModel.ActivityLevel
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.ActivityLevel.HasValue = True Then
                    Return LKGroupModel.ActivityLevel
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("ActivityLevel", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("ActivityLevel")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a loaded model with ActivityLevel empty gives Nothing, so this
                    ' returns False and the field is hidden.
                    If ActivityLevel Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte, so the model's value passes through in the range 0 to 255. The getter does not
    ''' compare it with AgeTo.
    ''' </summary>
    Public ReadOnly Property AgeFrom As Byte Implements ILKGroupViewModel.AgeFrom
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' AgeFrom is a Byte, so it holds 0 to 255. The placeholder is 1.
                Return 1
            End If

            ' Returned as stored. No conversion or range check is applied here.
            Return LKGroupModel.AgeFrom
        End Get
    End Property

    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("AgeFrom", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            ' AgeFrom_Visible does not read the age, so an AgeFrom of 0 still shows under
            ' Notspecified.
            Dim usercodeCheck = UserCodeCheckVisibility("AgeFrom")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Also a Byte, read directly from the model once one is loaded.
    ''' </summary>
    Public ReadOnly Property AgeTo As Byte Implements ILKGroupViewModel.AgeTo
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' AgeTo also has the placeholder 1, so with no model the shown range is 1 to 1.
                Return 1
            End If

            ' Passed through unchanged, with no relation to AgeFrom enforced here.
            Return LKGroupModel.AgeTo
        End Get
    End Property

    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("AgeTo", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' As with AgeFrom, the value plays no part in visibility.
            Dim usercodeCheck = UserCodeCheckVisibility("AgeTo")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' A string field whose placeholder is not empty, so FullDsc_Visible shows it before loading.
    ''' </summary>
    Public ReadOnly Property FullDsc As String Implements ILKGroupViewModel.FullDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(FullDsc Value)"
            End If

            Return LKGroupModel.FullDsc
        End Get
    End Property

    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("FullDsc", retValue) Then
                ' The default text "Full" drops the Dsc suffix, as GroupDsc's default does.
                retValue = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("FullDsc")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or "" description hides the field when user code gives no rule.
                    If FullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text returned as stored, with the usual placeholder when no model is loaded.
    ''' </summary>
    Public ReadOnly Property Audience As String Implements ILKGroupViewModel.Audience
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(Audience Value)"
            End If

            Return LKGroupModel.Audience
        End Get
    End Property

    Public ReadOnly Property Audience_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Audience", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("Audience")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a model whose Audience is "" makes this False under Notspecified,
                    ' so the field is hidden.
                    If Audience = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text field that follows the same guard and placeholder pattern as the other strings.
    ''' </summary>
    Public ReadOnly Property MinimumRequirements As String Implements ILKGroupViewModel.MinimumRequirements
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(MinimumRequirements Value)"
            End If

            Return LKGroupModel.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("MinimumRequirements", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("MinimumRequirements")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only exact emptiness hides the field. Text made only of spaces is not equal
                    ' to "" and still shows.
                    If MinimumRequirements = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returned as stored from the model, with no formatting applied.
    ''' </summary>
    Public ReadOnly Property Instructions As String Implements ILKGroupViewModel.Instructions
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(Instructions Value)"
            End If

            Return LKGroupModel.Instructions
        End Get
    End Property

    Public ReadOnly Property Instructions_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Instructions", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("Instructions")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a Nothing or empty Instructions value hides the field.
                    If Instructions = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Guid? field handled like the other nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline As Guid? Implements ILKGroupViewModel.ReportDiscipline
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.ReportDiscipline.HasValue = True Then
                    Return LKGroupModel.ReportDiscipline
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("ReportDiscipline", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("ReportDiscipline")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ReportDiscipline is read through its getter, so the design-time placeholder
                    ' keeps the field visible.
                    If ReportDiscipline Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tags is one string taken from the model. This class does not split or parse it.
    ''' </summary>
    Public ReadOnly Property Tags As String Implements ILKGroupViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(Tags Value)"
            End If

            Return LKGroupModel.Tags
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Tags", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("Tags")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Tags text is tested as a whole, so any non-empty value shows the field.
                    If Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer while OverCapacityOption is a Byte. The formatter only maps 0 and 1.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired As Integer Implements ILKGroupViewModel.EvidenceRequired
        Get
            ' The guard runs before the model is read, as in every value getter.
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' The placeholder is 0, which formats as "Not Required" and hides the field under
                ' Notspecified.
                Return 0
            End If

            ' Any Integer from the model passes through, including values the formatter does not
            ' map.
            Return LKGroupModel.EvidenceRequired
        End Get
    End Property

    ''' <summary>
    ''' User code can supply the whole text. retValue stays "" until it does.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_Formatted As String
        Get
            ' retValue is passed to UserGetFormattedValue. When that call returns True, its
            ' content is returned unchanged even if it is still "".
            Dim retValue As String = ""

            If Not UserGetFormattedValue("EvidenceRequired", retValue) Then
                ' Reached only when UserGetFormattedValue supplies no text. 0 and 1 map to fixed
                ' English texts that do not go through XperiosLanguage as the labels do, and any
                ' other value gives "".
                Select Case EvidenceRequired
                    ' Example: a stored 2 matches neither case, so the formatted text is "", yet
                    ' EvidenceRequired_Visible still shows the field because 2 is not 0.
                    Case 0
                        Return "Not Required"
                    Case 1
                        Return "With Application"
                End Select

                Return ""
            End If

            ' Reached only when UserGetFormattedValue returned True.
            Return retValue
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("EvidenceRequired", retValue) Then
                ' The label goes through XperiosLanguage, unlike the formatted option texts.
                retValue = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            ' The field-level key "EvidenceRequired" is separate from the option keys below, so
            ' hiding the field does not change the option flags.
            Dim usercodeCheck = UserCodeCheckVisibility("EvidenceRequired")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a value of 0 ("Not Required") hides the field, so a group
                    ' with no evidence rule shows nothing here.
                    If EvidenceRequired = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_No_Visible As Boolean
        Get
            ' Visibility of the single "Not Required" choice, looked up under its own key. Only a
            ' user-code Hide removes it.
            Dim usercodeCheck = UserCodeCheckVisibility("EvidenceRequired_No")
            ' This flag never reads EvidenceRequired, so the "Not Required" choice stays visible
            ' under Notspecified even when it is the current value.
            Select Case usercodeCheck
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

    Public ReadOnly Property EvidenceRequired_WithApplication_Visible As Boolean
        Get
            ' Visibility of the "With Application" choice. Like the other option flags, only a
            ' user-code Hide removes it.
            Dim usercodeCheck = UserCodeCheckVisibility("EvidenceRequired_WithApplication")
            ' Like the flag above, this does not read EvidenceRequired, so the choice is offered
            ' whatever the stored value is.
            Select Case usercodeCheck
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

    ''' <summary>
    ''' A text field returned as stored, with the usual placeholder.
    ''' </summary>
    Public ReadOnly Property EvidenceDsc As String Implements ILKGroupViewModel.EvidenceDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(EvidenceDsc Value)"
            End If

            Return LKGroupModel.EvidenceDsc
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("EvidenceDsc", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("EvidenceDsc")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or empty EvidenceDsc hides the field unless user code says Show.
                    If EvidenceDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean field, False with no model.
    ''' </summary>
    Public ReadOnly Property RequestExperience As Boolean Implements ILKGroupViewModel.RequestExperience
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            Return LKGroupModel.RequestExperience
        End Get
    End Property

    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("RequestExperience", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            ' The flag ignores the RequestExperience value, so both True and False show under
            ' Notspecified.
            Dim usercodeCheck = UserCodeCheckVisibility("RequestExperience")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Boolean field read directly from the model once one is loaded.
    ''' </summary>
    Public ReadOnly Property RequestReason As Boolean Implements ILKGroupViewModel.RequestReason
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            Return LKGroupModel.RequestReason
        End Get
    End Property

    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("RequestReason", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            ' As with the other Boolean fields, only user code can hide RequestReason.
            Dim usercodeCheck = UserCodeCheckVisibility("RequestReason")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Overrides the base Archive and returns False in design mode or with no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            ' Reached only with a model and design mode off, and returns the model's own flag.
            Return LKGroupModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Archive", retValue) Then
                ' Key and default text are both "Archive".
                retValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Archive_Visible does not read Archive, so the flag shows whether or not the group is
            ' archived.
            Dim usercodeCheck = UserCodeCheckVisibility("Archive")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Boolean field with the same False default as the others.
    ''' </summary>
    Public ReadOnly Property RequestShareContactInfo As Boolean Implements ILKGroupViewModel.RequestShareContactInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            Return LKGroupModel.RequestShareContactInfo
        End Get
    End Property

    Public ReadOnly Property RequestShareContactInfo_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("RequestShareContactInfo", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property RequestShareContactInfo_Visible As Boolean
        Get
            ' Only a Hide from user code removes this field.
            Dim usercodeCheck = UserCodeCheckVisibility("RequestShareContactInfo")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Another Boolean passed through from the model.
    ''' </summary>
    Public ReadOnly Property UsePartLevel As Boolean Implements ILKGroupViewModel.UsePartLevel
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return False
            End If

            Return LKGroupModel.UsePartLevel
        End Get
    End Property

    Public ReadOnly Property UsePartLevel_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("UsePartLevel", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property UsePartLevel_Visible As Boolean
        Get
            ' The UsePartLevel value has no effect on visibility.
            Dim usercodeCheck = UserCodeCheckVisibility("UsePartLevel")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Guid? field handled like the other nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKGroupViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If LKGroupModel IsNot Nothing Then
                If LKGroupModel.AdditionalInformationForm.HasValue = True Then
                    Return LKGroupModel.AdditionalInformationForm
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("AdditionalInformationForm", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("AdditionalInformationForm")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a loaded group with no form stored gives Nothing here, so the field
                    ' is hidden under Notspecified.
                    If AdditionalInformationForm Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' An Integer passed through from the model, with 1 as the placeholder.
    ''' </summary>
    Public ReadOnly Property Capacity As Integer Implements ILKGroupViewModel.Capacity
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' The placeholder is 1, not 0, so Capacity_Visible shows the field when no model
                ' is loaded.
                Return 1
            End If

            ' Any Integer passes through, including negatives. Under Notspecified only 0 hides the
            ' field, so -1 is still shown.
            Return LKGroupModel.Capacity
        End Get
    End Property

    Public ReadOnly Property Capacity_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("Capacity", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("Capacity")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Capacity of 0 hides the field under Notspecified. The placeholder 1 keeps
                    ' it visible in design mode and before loading.
                    If Capacity = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte, so the stored code is 0 to 255. Only 1, 2 and 3 have formatted text below.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption As Byte Implements ILKGroupViewModel.OverCapacityOption
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                ' The placeholder 1 is inside the mapped range, so at design time the formatted
                ' text reads "Dont Allow" rather than being empty.
                Return 1
            End If

            ' Returned as stored. The text mapping happens only in OverCapacityOption_Formatted.
            Return LKGroupModel.OverCapacityOption
        End Get
    End Property

    Public ReadOnly Property OverCapacityOption_Formatted As String
        Get
            ' retValue is passed to UserGetFormattedValue, and its content is returned as is when
            ' that call returns True.
            Dim retValue As String = ""

            ' The built-in mapping applies only when user code does not supply formatted text.
            If Not UserGetFormattedValue("OverCapacityOption", retValue) Then
                ' Values 1 to 3 map to fixed English texts, and 0 or anything above 3 gives "".
                Select Case OverCapacityOption
                    Case 1
                        Return "Dont Allow"
                    Case 2
                        Return "Allow"
                    Case 3
                        Return "Add to waiting list"
                End Select

                ' Example: a stored 0 matches none of the cases and gives "", while
                ' OverCapacityOption_Visible still shows the field because it ignores the value.
                Return ""
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property OverCapacityOption_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("OverCapacityOption", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property OverCapacityOption_Visible As Boolean
        Get
            ' Unlike EvidenceRequired_Visible, this flag does not read the value, so a code of 0
            ' still shows.
            Dim usercodeCheck = UserCodeCheckVisibility("OverCapacityOption")
            Select Case usercodeCheck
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

    Public ReadOnly Property OverCapacityOption_DontAllow_Visible As Boolean
        Get
            ' The key is the field name and the option name joined by an underscore. Renaming the
            ' option changes the key that user-code rules must use.
            Dim usercodeCheck = UserCodeCheckVisibility("OverCapacityOption_DontAllow")
            Select Case usercodeCheck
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

    Public ReadOnly Property OverCapacityOption_Allow_Visible As Boolean
        Get
            ' This key is separate from the field key, so user code can hide this one choice and
            ' keep the others.
            Dim usercodeCheck = UserCodeCheckVisibility("OverCapacityOption_Allow")
            Select Case usercodeCheck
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

    Public ReadOnly Property OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            ' The key uses the option name AddToWaitingList, not the displayed text "Add to
            ' waiting list".
            Dim usercodeCheck = UserCodeCheckVisibility("OverCapacityOption_AddToWaitingList")
            Select Case usercodeCheck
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

    ''' <summary>
    ''' Text read from the model, separate from the ServiceType Guid above.
    ''' </summary>
    Public ReadOnly Property ServiceTypeDsc As String Implements ILKGroupViewModel.ServiceTypeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(ServiceTypeDsc Value)"
            End If

            Return LKGroupModel.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("ServiceTypeDsc", retValue) Then
                ' The default text is the same as ServiceType_Label, but the key differs, so each
                ' label can be changed separately.
                retValue = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("ServiceTypeDsc")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Notspecified rule matches the other string fields: Nothing or "" hides
                    ' the field.
                    If ServiceTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A plain String, not a coded value, so it has no _Formatted property and is shown as stored.
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency As String Implements ILKGroupViewModel.InvoiceFrequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupModel Is Nothing Then
                Return "(InvoiceFrequency Value)"
            End If

            ' Returned as stored, with no mapping to other text.
            Return LKGroupModel.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property InvoiceFrequency_Label As String
        Get
            Dim retValue As String = ""

            If Not UserGetLabelDsc("InvoiceFrequency", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            Dim usercodeCheck = UserCodeCheckVisibility("InvoiceFrequency")
            Select Case usercodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty or Nothing InvoiceFrequency hides the field. The
                    ' placeholder text shows it at design time.
                    If InvoiceFrequency = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base display name, built each time it is read and never stored.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A custom display name takes precedence. When GetDisplayName returns "", or Nothing,
            ' which compares equal, the group description is used instead. That is "(GroupDsc
            ' Value)" in design mode or before loading.
            Dim retValue As String = GetDisplayName()

            ' Example: if GetDisplayName gives "" and the loaded model's GroupDsc is "Swim A", the
            ' display name is "Swim A".
            If retValue = "" Then
                retValue = GroupDsc
            End If

            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Loads the group only once. If any model is already present, the call returns a new empty
    ''' reply context straight away. The ID argument is not compared with that model, so passing a
    ''' different ID does not replace a group that is already loaded.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The early return happens before any proxy is created, so a second call after a
        ' successful load makes no server request.
        If LKGroupModel IsNot Nothing Then Return New Tortenix.Xperios.Core.ServerReplyContext()

        ' A new GroupProxy is created for each call. The model is set only after the awaited
        ' lookup returns.
        Dim serverReply = Await (New Tortenix.Xperios.DataProxy.GroupProxy()).GroupLookupItemAsync(ID)
        ' On failure LKGroupModel keeps its current value, which is Nothing on this path. The
        ' server reply is converted and returned, so the caller sees the failure.
        If serverReply.Success = False Then
            ' The proxy reply is converted to the return type, so the caller can read the failure
            ' while the model stays unset.
            Return serverReply.ToServerReplyContext
        Else
            ' Assigning through the property rather than LKBaseModel raises the LKGroupModel
            ' change notification.
            Me.LKGroupModel = serverReply.Model
        End If

        ' Success and the already-loaded case both return a newly created context, not the server
        ' reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext()
    End Function
End Class
