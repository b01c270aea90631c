Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


#Region " Additional Code "


#Region " Common Pupil Fields from its LK View "

    ''' <summary>
    ''' Each pupil field here has a value property, an optional _Formatted text, a _Label and a
    ''' _Visible rule, all read-only. This rule decides whether Disability8 is shown, and the
    ''' per-field hook's answer picks the case.
    ''' </summary>
    ReadOnly Property [PupilID_Disability8_Visible] As Boolean
        Get
            ' The hook is keyed by the field name as a string, so renaming the property does not
            ' rename the key.
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' Outside NoDataSource mode the field shows whether or not it holds a value. In
                ' NoDataSource mode it shows only when a value is present.
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' HasValue is False for Nothing, so a missing value hides the field.
                        Return Me.PupilID_Disability8.HasValue
                    Else
                        Return True
                    End If
                ' Any enum value not listed above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region


#Region " Common Pupil LKPupilViewModel Fields "

    'PupilID_SchoolYearOffset 
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_SchoolYearOffset field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.SchoolYearOffset field.  This property's value 
    ''' comes from the LKPupilViewModel.SchoolYearOffset field.
    ''' </remarks>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    ReadOnly Property [PupilID_SchoolYearOffset] As Integer
        Get
            ' Design mode returns a fixed sample and never reads PupilID_PupilLK.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    ' An Integer cannot be Nothing, so 0 stands in when no pupil is loaded.
                    Return 0
                Else
                    ' Nothing is cached in this getter; each read goes back to PupilID_PupilLK.
                    Return Me.PupilID_PupilLK.SchoolYearOffset
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_SchoolYearOffset.
    ReadOnly Property [PupilID_SchoolYearOffset_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' A label from the hook wins. Only when it returns False is the text looked up by the
            ' field name without the PupilID_ prefix, with the literal text passed alongside.
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same rule shape as the other _Visible properties, except that zero counts as empty.
    ''' </summary>
    ReadOnly Property [PupilID_SchoolYearOffset_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' An offset of exactly 0 hides the field in NoDataSource mode, whether the
                        ' 0 came from the pupil or from the no-pupil default; the two cannot be
                        ' told apart here.
                        Return (Not (Me.PupilID_SchoolYearOffset = 0))
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_BeenInCare [0..1]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_BeenInCare field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.BeenInCare field.  This property's value 
    ''' comes from the LKPupilViewModel.BeenInCare field.
    ''' </remarks>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    ReadOnly Property [PupilID_BeenInCare] As String
        Get
            ' Design-time sample "N", which the formatter renders as "No".
            If Bootstrapper.isDesignMode Then
                Return "N"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    ' Returns Nothing, not "", so PupilID_BeenInCare_Formatted takes its Nothing
                    ' branch.
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.BeenInCare
                End If
            End If
        End Get
    End Property

    'Formatted value for PupilID_BeenInCare.
    ReadOnly Property [PupilID_BeenInCare_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            ' When the hook returns True, ReturnValue is returned as it stands after the call,
            ' even for a Nothing value. The code mapping below is then skipped.
            If Not UserGetFormattedValue("PupilID_BeenInCare", ReturnValue) Then
                If PupilID_BeenInCare Is Nothing Then
                    ReturnValue = ""
                Else
                    ' Maps the one-character code to display text. N, P and Y are the only codes
                    ' with text.
                    Select Case Me.PupilID_BeenInCare
                        Case "N" : ReturnValue = "No"
                        Case "P" : ReturnValue = "Prefer no to say"
                        Case "Y" : ReturnValue = "Yes"
                        ' Any other code, including "", yields an empty string rather than the raw
                        ' code. A new code needs its own Case to show anything unless the hook
                        ' formats it.
                        Case Else : ReturnValue = ""
                    End Select
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    'Label text for PupilID_BeenInCare.
    ReadOnly Property [PupilID_BeenInCare_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in NoDataSource mode only when a care code is stored.
    ''' </summary>
    ReadOnly Property [PupilID_BeenInCare_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' In Visual Basic, comparing Nothing with "" by = gives True, so both
                        ' Nothing and an empty string hide the field.
                        Return Not (Me.PupilID_BeenInCare = "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_TimeInCare [0..50]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_TimeInCare field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.TimeInCare field.  This property's value 
    ''' comes from the LKPupilViewModel.TimeInCare field.
    ''' </remarks>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    ReadOnly Property [PupilID_TimeInCare] As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TimeInCare Value)"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.TimeInCare
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_TimeInCare.
    ReadOnly Property [PupilID_TimeInCare_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_TimeInCare_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Nothing and "" both count as empty here, as with BeenInCare.
                        Return Not (Me.PupilID_TimeInCare = "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_YoungCarer 
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_YoungCarer field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.YoungCarer field.  This property's value 
    ''' comes from the LKPupilViewModel.YoungCarer field.
    ''' </remarks>
    <VSEditor("tblPupil", "YoungCarer")>
    ReadOnly Property [PupilID_YoungCarer] As Boolean
        Get
            ' False in design mode and with no pupil, so a False value does not tell a loaded
            ' pupil from a missing one.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return False
                Else
                    Return Me.PupilID_PupilLK.YoungCarer
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_YoungCarer.
    ReadOnly Property [PupilID_YoungCarer_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field has no empty state, so this rule differs from the text and date fields.
    ''' </summary>
    ReadOnly Property [PupilID_YoungCarer_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Both branches return True, so under InEditViewModeOnly the field always
                        ' shows, a False value included.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Contact1ID is a [Contact] reference.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Contact1ID field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Contact1ID field.  This property's value 
    ''' comes from the LKPupilViewModel.Contact1ID field.
    ''' </remarks>
    <VSEditor("tblPupil", "Contact1ID")>
    ReadOnly Property [PupilID_Contact1ID] As Guid?
        Get
            ' Design mode returns a parsed Guid, never Nothing, so the HasValue test in the
            ' visibility rule treats it as present.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    ' Nothing here means no pupil is loaded. The pupil's own Contact1ID may also
                    ' be Nothing, and callers see the two cases alike.
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.Contact1ID
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_Contact1ID.
    ReadOnly Property [PupilID_Contact1ID_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Contact1ID_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Shown in NoDataSource mode only when a first contact reference is set.
                        Return Me.PupilID_Contact1ID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Contact2ID is a [Contact] reference.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Contact2ID field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Contact2ID field.  This property's value 
    ''' comes from the LKPupilViewModel.Contact2ID field.
    ''' </remarks>
    <VSEditor("tblPupil", "Contact2ID")>
    ReadOnly Property [PupilID_Contact2ID] As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.Contact2ID
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_Contact2ID.
    ReadOnly Property [PupilID_Contact2ID_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Contact2ID_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Shown in NoDataSource mode only when a second contact reference is set.
                        Return Me.PupilID_Contact2ID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Contact1RelationshipType is a [LKRelationshipType] reference.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Contact1RelationshipType field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Contact1RelationshipType field.  This property's value 
    ''' comes from the LKPupilViewModel.Contact1RelationshipType field.
    ''' </remarks>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    ReadOnly Property [PupilID_Contact1RelationshipType] As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.Contact1RelationshipType
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_Contact1RelationshipType.
    ReadOnly Property [PupilID_Contact1RelationshipType_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Contact1RelationshipType_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Shown in NoDataSource mode only when the first contact's relationship
                        ' type is set.
                        Return Me.PupilID_Contact1RelationshipType.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Contact2RelationshipType is a [LKRelationshipType] reference.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Contact2RelationshipType field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Contact2RelationshipType field.  This property's value 
    ''' comes from the LKPupilViewModel.Contact2RelationshipType field.
    ''' </remarks>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    ReadOnly Property [PupilID_Contact2RelationshipType] As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.Contact2RelationshipType
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_Contact2RelationshipType.
    ReadOnly Property [PupilID_Contact2RelationshipType_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Contact2RelationshipType_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Shown in NoDataSource mode only when the second contact's relationship
                        ' type is set.
                        Return Me.PupilID_Contact2RelationshipType.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_EducationEstablishment [0..250]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_EducationEstablishment field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.EducationEstablishment field.  This property's value 
    ''' comes from the LKPupilViewModel.EducationEstablishment field.
    ''' </remarks>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    ReadOnly Property [PupilID_EducationEstablishment] As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EducationEstablishment Value)"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.EducationEstablishment
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_EducationEstablishment.
    ReadOnly Property [PupilID_EducationEstablishment_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_EducationEstablishment", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_EducationEstablishment_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Nothing and "" both hide the field in NoDataSource mode.
                        Return Not (Me.PupilID_EducationEstablishment = "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_ContactShareInfoQuestionDate is a [Date] field.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_ContactShareInfoQuestionDate field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.ContactShareInfoQuestionDate field.  This property's value 
    ''' comes from the LKPupilViewModel.ContactShareInfoQuestionDate field.
    ''' </remarks>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    ReadOnly Property [PupilID_ContactShareInfoQuestionDate] As Date?
        Get
            ' Design-time sample date; HasValue is therefore True in design mode.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.ContactShareInfoQuestionDate
                End If
            End If
        End Get
    End Property

    'Formatted value for PupilID_ContactShareInfoQuestionDate.
    ReadOnly Property [PupilID_ContactShareInfoQuestionDate_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", ReturnValue) Then
                ' The empty Then branch leaves ReturnValue at "", so a missing date formats as an
                ' empty string.
                If PupilID_ContactShareInfoQuestionDate Is Nothing Then
                Else
                    ' Uses dd-MMM-yy with the UI culture. Under an English culture 5 March 2014
                    ' gives "05-Mar-14". The month abbreviation follows CurrentUICulture, and only
                    ' two year digits remain, so 1914 and 2014 format alike.
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    'Label text for PupilID_ContactShareInfoQuestionDate.
    ReadOnly Property [PupilID_ContactShareInfoQuestionDate_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_ContactShareInfoQuestionDate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Hidden in NoDataSource mode when no question date is recorded.
                        Return Me.PupilID_ContactShareInfoQuestionDate.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Contact1ShareInfoAllowed 
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Contact1ShareInfoAllowed field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Contact1ShareInfoAllowed field.  This property's value 
    ''' comes from the LKPupilViewModel.Contact1ShareInfoAllowed field.
    ''' </remarks>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    ReadOnly Property [PupilID_Contact1ShareInfoAllowed] As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    ' With no pupil loaded this reads as not allowed.
                    Return False
                Else
                    Return Me.PupilID_PupilLK.Contact1ShareInfoAllowed
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_Contact1ShareInfoAllowed.
    ReadOnly Property [PupilID_Contact1ShareInfoAllowed_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Contact1ShareInfoAllowed_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Both branches return True, so under InEditViewModeOnly the field always
                        ' shows, as with YoungCarer.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Contact2ShareInfoAllowed 
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Contact2ShareInfoAllowed field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Contact2ShareInfoAllowed field.  This property's value 
    ''' comes from the LKPupilViewModel.Contact2ShareInfoAllowed field.
    ''' </remarks>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    ReadOnly Property [PupilID_Contact2ShareInfoAllowed] As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    ' With no pupil loaded this reads as not allowed.
                    Return False
                Else
                    Return Me.PupilID_PupilLK.Contact2ShareInfoAllowed
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_Contact2ShareInfoAllowed.
    ReadOnly Property [PupilID_Contact2ShareInfoAllowed_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Contact2ShareInfoAllowed_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Both branches return True, so a False value still shows under
                        ' InEditViewModeOnly.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_NationalityCode [0..3]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_NationalityCode field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.NationalityCode field.  This property's value 
    ''' comes from the LKPupilViewModel.NationalityCode field.
    ''' </remarks>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    ReadOnly Property [PupilID_NationalityCode] As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(NationalityCode Value)"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.NationalityCode
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_NationalityCode.
    ReadOnly Property [PupilID_NationalityCode_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_NationalityCode", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_NationalityCode_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' A code of Nothing or "" hides the field in NoDataSource mode.
                        Return Not (Me.PupilID_NationalityCode = "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_EthnicGroup is a [LKEthnicGroup] reference.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_EthnicGroup field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.EthnicGroup field.  This property's value 
    ''' comes from the LKPupilViewModel.EthnicGroup field.
    ''' </remarks>
    <VSEditor("tblPupil", "EthnicGroup")>
    ReadOnly Property [PupilID_EthnicGroup] As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.EthnicGroup
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_EthnicGroup.
    ReadOnly Property [PupilID_EthnicGroup_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_EthnicGroup", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_EthnicGroup_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Shown in NoDataSource mode only when an ethnic group reference is set.
                        Return Me.PupilID_EthnicGroup.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_DOB is a [Date] field.
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_DOB field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.DOB field.  This property's value 
    ''' comes from the LKPupilViewModel.DOB field.
    ''' </remarks>
    <VSEditor("tblPupil", "DOB")>
    ReadOnly Property [PupilID_DOB] As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.DOB
                End If
            End If
        End Get
    End Property

    'Formatted value for PupilID_DOB.
    ReadOnly Property [PupilID_DOB_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("PupilID_DOB", ReturnValue) Then
                If PupilID_DOB Is Nothing Then
                Else
                    ' Same dd-MMM-yy format as the question date; a birth date of 9 July 2011
                    ' gives "09-Jul-11" under an English culture.
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    'Label text for PupilID_DOB.
    ReadOnly Property [PupilID_DOB_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_DOB", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("DOB", "DOB")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_DOB_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Hidden in NoDataSource mode when no birth date is recorded.
                        Return Me.PupilID_DOB.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_Gender [0..1]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_Gender field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.Gender field.  This property's value 
    ''' comes from the LKPupilViewModel.Gender field.
    ''' </remarks>
    <VSEditor("tblPupil", "Gender", MaxLength:=1)>
    ReadOnly Property [PupilID_Gender] As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-time sample "F", rendered as "Female".
                Return "F"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.Gender
                End If
            End If
        End Get
    End Property

    'Formatted value for PupilID_Gender.
    ReadOnly Property [PupilID_Gender_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("PupilID_Gender", ReturnValue) Then
                ' A Nothing code gives "" before the mapping is tried.
                If PupilID_Gender Is Nothing Then
                    ReturnValue = ""
                Else
                    ' Maps F, M, R and T. Any other code, including "", gives an empty string
                    ' rather than the raw code.
                    Select Case Me.PupilID_Gender
                        Case "F" : ReturnValue = "Female"
                        Case "M" : ReturnValue = "Male"
                        Case "R" : ReturnValue = "Rather no say"
                        Case "T" : ReturnValue = "Trans Gender"
                        Case Else : ReturnValue = ""
                    End Select
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    'Label text for PupilID_Gender.
    ReadOnly Property [PupilID_Gender_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_Gender", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Gender", "Gender")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_Gender_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' Nothing and "" both hide the field, as with the other text fields.
                        Return Not (Me.PupilID_Gender = "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_FirstName [0..30]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_FirstName field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.FirstName field.  This property's value 
    ''' comes from the LKPupilViewModel.FirstName field.
    ''' </remarks>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    ReadOnly Property [PupilID_FirstName] As String
        Get
            ' FirstName and AddressLine1 carry tblContact in their VSEditor attribute instead of
            ' tblPupil, yet they are read from PupilID_PupilLK like the pupil columns.
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.FirstName
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_FirstName.
    ReadOnly Property [PupilID_FirstName_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_FirstName", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_FirstName_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' An empty or missing first name hides the field in NoDataSource mode.
                        Return Not (Me.PupilID_FirstName = "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'PupilID_AddressLine1 [0..50]
    '(Proxy)
    ''' <summary>
    ''' Return the value of the PupilID_AddressLine1 field.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This field is the 'proxy' for the LKPupilViewModel.AddressLine1 field.  This property's value 
    ''' comes from the LKPupilViewModel.AddressLine1 field.
    ''' </remarks>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    ReadOnly Property [PupilID_AddressLine1] As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                'If this view model has not yet been working on pupil data then
                'show the default value of the corresponding data proxy.
                If Me.PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.AddressLine1
                End If
            End If
        End Get
    End Property

    'Label text for PupilID_AddressLine1.
    ReadOnly Property [PupilID_AddressLine1_Label] As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property [PupilID_AddressLine1_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InEditViewModeOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NoDataSource Then
                        ' An empty or missing first address line hides the field in NoDataSource
                        ' mode.
                        Return Not (Me.PupilID_AddressLine1 = "")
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

End Class
