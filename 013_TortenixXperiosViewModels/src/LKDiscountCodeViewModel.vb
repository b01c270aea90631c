Imports Tortenix.Xperios.Core

''' <summary>
''' Wraps one LKDiscountCodeModel for lookup screens. Every value property returns a fixed
''' design value in design mode or when no model is set, so bindings never dereference Nothing.
''' Labels, formatted values and visibility each ask a user hook first.
''' </summary>
Public Class LKDiscountCodeViewModel
    Inherits LKBaseViewModel
    Implements ILKDiscountCodeViewModel

    ''' <summary>
    ''' The model is kept in the base class's LKBaseModel, and the getter casts it back. If that
    ''' field holds any other model type, this getter throws InvalidCastException; Nothing
    ''' passes through as Nothing.
    ''' </summary>
    Public Property LKDiscountCodeModel As Global.Tortenix.Xperios.Models.LKDiscountCodeModel Implements ILKDiscountCodeViewModel.LKDiscountCodeModel
        Get
            Return CType(LKBaseModel, Global.Tortenix.Xperios.Models.LKDiscountCodeModel)
        End Get
        Set(value As Global.Tortenix.Xperios.Models.LKDiscountCodeModel)
            LKBaseModel = value
            ' Only this property's name is announced. The value properties below hold no copy
            ' and read the model on each get, and they raise no notifications of their own.
            Me.RaisePropertyChanged("LKDiscountCodeModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode and an unset model both return a fixed parsed Guid instead of
            ' reading from Nothing.
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                 Return LKDiscountCodeModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim sDsc as String = ""
            ' A label from the user hook wins. Otherwise the language string for the key is
            ' used, with the English text passed as the fallback.
            If UserGetLabelDsc("DiscountCodeID",sDsc) Then
                Return sDsc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            ' This rule is shared by every _Visible property. Hide gives False, Show gives
            ' True, and any enum value not listed gives False; only Notspecified varies
            ' between fields. Here it is always True, so the ID field shows by default.
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCode As String Implements ILKDiscountCodeViewModel.DiscountCode
        Get
            ' The bracketed design text is also what screens show at run time before a model
            ' is loaded.
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return "(DiscountCode Value)"
            Else
                 Return LKDiscountCodeModel.DiscountCode
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCode_Label As String
        Get
            Dim sDsc as String = ""
            If UserGetLabelDsc("DiscountCode",sDsc) Then
                Return sDsc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The VB = operator treats Nothing and "" as equal, so a missing code
                    ' hides the field just as an empty one does.
                    If Me.DiscountCode = "" Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeDsc As String Implements ILKDiscountCodeViewModel.DiscountCodeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return "(DiscountCodeDsc Value)"
            Else
                 Return LKDiscountCodeModel.DiscountCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim sDsc as String = ""
            If UserGetLabelDsc("DiscountCodeDsc",sDsc) Then
                Return sDsc
            Else
                ' This default text is the same as DiscountCode_Label's. Both fields show
                ' "Discount Code" unless the label hook or the language table gives
                ' DiscountCodeDsc its own text.
                Return XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with DiscountCode, both Nothing and "" hide the description under
                    ' Notspecified.
                    If Me.DiscountCodeDsc = "" Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeType As String Implements ILKDiscountCodeViewModel.DiscountCodeType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                    ' Design mode returns "P", so the designer renders the Percentage wording
                    ' and the type field is visible.
                    Return "P"
            Else
                 Return LKDiscountCodeModel.DiscountCodeType
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the formatted value for the property DiscountCodeType
    '/// </summary>
    '/// <returns>The formatted value as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property DiscountCodeType_Formatted As String
        Get
            Dim sValue as String = ""
            ' A value from the user formatting hook takes precedence over the built-in mapping
            ' below.
            If UserGetFormattedValue("DiscountCodeType", sValue) Then
                Return sValue
            End If
            
            If DiscountCodeType Is Nothing Then
                Return ""
            Else
                ' "P" and "V" are the only mapped codes. Any other code, including "", formats
                ' as "" rather than raising. The words returned are fixed English text and are
                ' not passed through XperiosLanguage the way the labels are.
                Select Case DiscountCodeType
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property DiscountCodeType
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("DiscountCodeType",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property DiscountCodeType
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing type hides the field under Notspecified. Any
                    ' non-empty code shows it, even one the formatter maps to "".
                    If Me.DiscountCodeType = "" Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeType_Percentage_Visible As Boolean
        Get
            ' Keyed separately from "DiscountCodeType". Under Notspecified, both the
            ' Percentage and the Value flags are True whatever type the record has.
            Select Case UserCodeCheckVisibility("DiscountCodeType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue As Single Implements ILKDiscountCodeViewModel.DiscountCodeValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                    ' Design mode returns 1, so DiscountCodeValue_Visible is True in the
                    ' designer.
                    Return 1
            Else
                 Return LKDiscountCodeModel.DiscountCodeValue
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the formatted value for the property DiscountCodeValue
    '/// </summary>
    '/// <returns>The formatted value as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            Dim sValue as String = ""
            If UserGetFormattedValue("DiscountCodeValue", sValue) Then
                Return sValue
            End If
            
            ' Formatting uses the current culture and adds no unit. A value of 12.5 shows as
            ' "12.5" or "12,5" depending on culture, with no percent sign or currency for
            ' either type.
            Return String.Format("{0}", DiscountCodeValue)
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property DiscountCodeValue
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("DiscountCodeValue",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property DiscountCodeValue
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden only at exactly 0 under Notspecified. A Single such as 0.001
                    ' still shows, and so does a negative value.
                    If Me.DiscountCodeValue = 0 Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoOfUses As Integer Implements ILKDiscountCodeViewModel.NoOfUses
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                    ' Design mode returns 1, so the allowed-uses count is visible in the
                    ' designer.
                    Return 1
            Else
                 Return LKDiscountCodeModel.NoOfUses
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property NoOfUses
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property NoOfUses_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("NoOfUses",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property NoOfUses
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, a code allowed zero uses hides this count. Negative
                    ' counts still show.
                    If Me.NoOfUses = 0 Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoUsed As Integer Implements ILKDiscountCodeViewModel.NoUsed
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                    ' Design mode returns 1, matching NoOfUses, so both counts appear in the
                    ' designer.
                    Return 1
            Else
                 Return LKDiscountCodeModel.NoUsed
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property NoUsed
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property NoUsed_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("NoUsed",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("NoUsed", "No Used") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property NoUsed
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, a code that has not been used yet hides its used
                    ' count.
                    If Me.NoUsed = 0 Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email As String Implements ILKDiscountCodeViewModel.Email
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return "(Email Value)"
            Else
                 Return LKDiscountCodeModel.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim sDsc as String = ""
            If UserGetLabelDsc("Email",sDsc) Then
                Return sDsc
            Else
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the email under Notspecified, because VB
                    ' compares them as equal.
                    If Me.Email = "" Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 ' This branch also runs at run time whenever no model is set, so the property
                 ' then holds a value instead of Nothing. ServiceType_Visible treats that as
                 ' present and shows the field under Notspecified. ActivitySection,
                 ' ActivityLevel, Audition, ExamSession and EventID behave the same way.
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDiscountCodeModel IsNot Nothing
                    If LKDiscountCodeModel.ServiceType.HasValue Then
                        Return LKDiscountCodeModel.ServiceType
                    End If
                End If
                ' Reached only when a model is set but its ServiceType has no value. Returning
                ' Nothing from a Nullable(Of Guid) property gives an empty nullable, which
                ' hides the field under Notspecified.
                Return Nothing
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property ServiceType
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("ServiceType",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property ServiceType
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This checks only whether a value is present, not the Guid itself. Any
                    ' value counts as shown, including the one from the no-model branch above.
                    If Not ServiceType.HasValue Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rules as ServiceType: without a model the value is present, and an empty model
    ''' field gives Nothing.
    ''' </summary>
    Public ReadOnly Property ActivitySection As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ActivitySection
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDiscountCodeModel IsNot Nothing
                    If LKDiscountCodeModel.ActivitySection.HasValue Then
                        Return LKDiscountCodeModel.ActivitySection
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property ActivitySection
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("ActivitySection",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property ActivitySection
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ActivitySection.HasValue Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rules as ServiceType: without a model the value is present, and an empty model
    ''' field gives Nothing.
    ''' </summary>
    Public ReadOnly Property ActivityLevel As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ActivityLevel
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDiscountCodeModel IsNot Nothing
                    If LKDiscountCodeModel.ActivityLevel.HasValue Then
                        Return LKDiscountCodeModel.ActivityLevel
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property ActivityLevel
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("ActivityLevel",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property ActivityLevel
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ActivityLevel.HasValue Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rules as ServiceType: without a model the value is present, and an empty model
    ''' field gives Nothing.
    ''' </summary>
    Public ReadOnly Property Audition As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.Audition
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDiscountCodeModel IsNot Nothing
                    If LKDiscountCodeModel.Audition.HasValue Then
                        Return LKDiscountCodeModel.Audition
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property Audition
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property Audition_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("Audition",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("Audition", "Audition") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property Audition
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Audition.HasValue Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rules as ServiceType: without a model the value is present, and an empty model
    ''' field gives Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSession As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ExamSession
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDiscountCodeModel IsNot Nothing
                    If LKDiscountCodeModel.ExamSession.HasValue Then
                        Return LKDiscountCodeModel.ExamSession
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property ExamSession
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("ExamSession",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property ExamSession
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ExamSession.HasValue Then return false else return true
                Case Else
                    Return False
            End Select
          End Get
    End Property  
    ''' <summary>
    ''' Same rules as ServiceType: without a model the value is present, and an empty model
    ''' field gives Nothing.
    ''' </summary>
    Public ReadOnly Property EventID As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.EventID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDiscountCodeModel IsNot Nothing
                    If LKDiscountCodeModel.EventID.HasValue Then
                        Return LKDiscountCodeModel.EventID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets the ui label for the property EventID
    '/// </summary>
    '/// <returns>The label as a String</returns>
    '/// <value>This property is a String type</value>
    Public ReadOnly Property EventID_Label As String
        Get
            Dim sDesc as String = ""
            If UserGetLabelDsc("EventID",sDesc) Then
                Return sDesc
            Else
                Return XperiosLanguage.GetLanguageString("EventID", "Event ID") 
            End If
        End Get
    End Property

    '/// <summary>
    '/// Gets whether or not the View should show the Property EventID
    '/// </summary>
    '/// <remarks>
    '/// This is used by the Tortenix View Engine to determine the visibility of the Property
    '/// </remarks>
    '/// <returns>The visibility of the View as a boolean value</returns>
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not EventID.HasValue Then return false else return true
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' With no model set, the record counts as not archived.
            If Bootstrapper.IsDesignMode OrElse LKDiscountCodeModel Is Nothing Then
                 Return False
            Else
                 Return LKDiscountCodeModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim sDsc as String = ""
            If UserGetLabelDsc("Archive",sDsc) Then
                Return sDsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The archive flag shows under Notspecified whether it is True or False,
                    ' since a Boolean has no empty state to hide on.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    '/// <summary>
    '/// Gets the display name of the view model
    '/// </summary>
    '/// <value>This property is String type</value>
    '/// <returns>This property returns a String type value which ideally should be user-friendly name for the view</returns>
    '/// <remarks>
    '/// This property is meant to be used to display name in different cases like,
    '/// in showing the title of the view.
    '/// </remarks>
    Public Overrides ReadOnly Property DisplayName As String
        Get                
            ' An empty name from GetDisplayName falls back to the code, and so does Nothing
            ' under VB string comparison. With no model set, that fallback is "(DiscountCode
            ' Value)".
            Dim sTempName as String = GetDisplayName()
            If sTempName = "" Then
                Return Me.DiscountCode
            Else
                Return sTempName 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fetches only when no model is held. An already loaded model is kept as it is, even when
    ''' ID names a different record. Inside this method, ID is the parameter and shadows the ID
    ''' property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        If (Me.LKDiscountCodeModel Is Nothing) Then
            Dim oResult As ServerLKModelReplyContext(Of Global.Tortenix.Xperios.Models.LKDiscountCodeModel) = Await New DataProxy.DiscountCodeProxy().DiscountCodeLookupItemAsync(ID)
            ' On failure the model stays Nothing, so the next call asks the server again. The
            ' failure is handed back converted to a plain ServerReplyContext.
            If Not oResult.Success Then
                Return oResult.ToServerReplyContext
            End If
            ' Assigning through the property stores the model in LKBaseModel and raises the
            ' change notification for LKDiscountCodeModel.
            Me.LKDiscountCodeModel = oResult.Model
        End If
        ' Returned both when a model was already held and after a successful fetch. The reply
        ' does not say which of the two happened.
        Return New ServerReplyContext
    End Function


End Class
