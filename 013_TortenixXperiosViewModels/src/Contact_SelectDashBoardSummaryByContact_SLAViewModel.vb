' Wraps one row of a contact's SLA dashboard summary for data binding. Each model field is exposed
' as a property, with label, visibility and tooltip companions that check user overrides before
' falling back to built-in defaults. Every field getter and setter goes through ItemModel, which
' is stored in the base class. Getters return a fixed value in design mode and the type's default
' when no model is attached, and setters do nothing without a model. The owning collection builds
' items attached and assigns ItemModel only after the constructor returns, so ItemModel is still
' unset while the constructor and InitialiseViewModel run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Imports System.ComponentModel
Imports System.Runtime

''' <summary>
''' Relies on ListItemBaseViewModel for the parent collection reference, the Attached flag and the
''' model reference (ItemModelBase), which the members below read and write through typed wrappers.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_SLAViewModel
    Inherits ListItemBaseViewModel


#Region " Constructors "


        ''' <summary>
        ''' With Attach True, the item adds itself to the parent's VmList at once. LoadListAsync
        ''' depends on this because it never calls Add itself. In design mode no parent is recorded
        ''' and nothing is added, but the item type description is still set and initialisation
        ''' still runs.
        ''' </summary>
        Public Sub New(ParentCollection As Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection,
                         Attach As Boolean)
            MyBase.New()
            If Not (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                ' Must come before the Add below, because ParentCollection reads this base field
                ' back.
                MyBase.ParentListCollection = ParentCollection
                MyBase.Attached = Attach
                If Attach = True Then
                    Me.ParentCollection.VmList.Add(Me)
                End If
            End If
            Me.ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_SLAs"
            ' Runs before any With initializer in the calling code, so ItemModel is not yet
            ' assigned at this point when LoadListAsync creates the item.
            InitialiseViewModel()

    End Sub


#End Region


#Region " Parent References "

    ''' <summary>
    ''' Typed view of the collection reference held by the base class. The constructor does not
    ''' assign it in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection
        Get
            Return MyBase.ParentListCollection
        End Get
    End Property

#End Region


#Region " Model "


        ''' <summary>
        ''' Every field property below reads and writes through this model. While it is Nothing,
        ''' getters return type defaults and setters are ignored.
        ''' </summary>
        Public Property ItemModel As Tortenix.Xperios.Models.Contact_SelectDashBoardSummaryByContact_SLAModel
            Get
                Return MyBase.ItemModelBase
            End Get
            Set(value As Tortenix.Xperios.Models.Contact_SelectDashBoardSummaryByContact_SLAModel)
                MyBase.ItemModelBase = value
            End Set
        End Property

    #End Region

    #Region " Properties "

    #Region " ▣ Properties - AcademicYear [AcademicYear]"

        <VSEditor("tblAcademicYear", "AcademicYear")>
        Public Property AcademicYear As System.Guid
        Get
            ' In design mode a fixed Guid is returned so a designer can render without data.
            ' Without a model, Nothing converts to the Guid default.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.AcademicYear
            End If
        End Get
        Set(value As System.Guid)
            ' The empty branch means that with no model the assignment is dropped and no change
            ' event is raised. Every setter in this class follows this shape.
            If ItemModel Is Nothing Then
            Else
                Dim temp = ItemModel.AcademicYear
                ' ChangePropertyValue is given the model field, the new value and the property
                ' name. PropertyChanged is raised only when it returns True.
                If Me.ChangePropertyValue(Of System.Guid)(ItemModel.AcademicYear, value, "AcademicYear") = True Then
                    RaisePropertyChanged("AcademicYear")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc takes precedence. Otherwise the language table is looked up by
    ''' the property name, with a spaced English default. The other label properties use this same
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Always_Hidden and Always_Visible decide the result directly. Context_Visible defers
            ' to ViewMode, and any other setting hides the field. Here every ViewMode branch
            ' returns True, so Context_Visible behaves the same as Always_Visible.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                case else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("AcademicYear")
            ' VB string equality treats Nothing as equal to "", so this turns a Nothing result
            ' from UserDefinedToolTip into an empty string. Otherwise the user tooltip is returned
            ' unchanged.
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
        End Get
    End Property

    #End Region


    #Region " ▣ Properties - AcademicYearNo [AcademicYearNo]"

        <VSEditor("tblAcademicYear", "AcademicYearNo")>
        Public Property AcademicYearNo As System.Int32
            Get
                If Bootstrapper.IsDesignMode = True Then
                    Return 1
                ElseIf ItemModel Is Nothing Then
                    ' Nothing converts to 0 for Int32, which AcademicYearNo_Visible treats as an
                    ' unset value.
                    Return Nothing
                Else
                    Return ItemModel.AcademicYearNo
                End If
            End Get
            Set(value As System.Int32)
            If ItemModel Is Nothing Then
                Else
                    Dim temp = ItemModel.AcademicYearNo
                    If Me.ChangePropertyValue(Of System.Int32)(ItemModel.AcademicYearNo, value, "AcademicYearNo") = True Then
                    RaisePropertyChanged("AcademicYearNo")
                    End If
                End If
            End Set
        End Property

    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike AcademicYear, this field can be hidden by its own value under Context_Visible.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                        Case ViewModeEnum.View
                        ' In View mode a year number of 0 hides the field. This includes the case
                        ' with no model, where the getter returns 0. Create and Update always show
                        ' it.
                        If AcademicYearNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                        Case Else
                            Return True
                    End Select
                case else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("AcademicYearNo")
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
        End Get
    End Property

    #End Region


        ''' <summary>
        ''' UserGetFormattedValue may supply the display text. Otherwise the date is written as
        ''' two-digit day, abbreviated month name and two-digit year joined by dashes, with the
        ''' month name taken from the current thread's UI culture. For example, with no model the
        ''' value is Date.MinValue, which gives 01-Jan-01 under an English culture.
        ''' </summary>
        Public ReadOnly Property AgreementDate_Formatted As String
            Get
                Dim DspStr As String = ""

                If UserGetFormattedValue("AgreementDate", DspStr) = False Then
                    DspStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementDate)
            End If
                Return DspStr
            End Get
        End Property

        #Region " ▣ Properties - AgreementDate [AgreementDate]"

        <VSEditor("tblSLA", "AgreementDate")>
        Public Property AgreementDate As System.DateTime
            Get
                If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
                ElseIf ItemModel Is Nothing Then
                    ' Nothing converts to Date.MinValue for DateTime, which is the value
                    ' AgreementDate_Visible checks for.
                    Return Nothing
                Else
                    Return ItemModel.AgreementDate
                End If
            End Get
            Set(value As System.DateTime)
                If ItemModel Is Nothing Then
                Else
                    Dim temp = ItemModel.AgreementDate
                    If Me.ChangePropertyValue(Of System.DateTime)(ItemModel.AgreementDate, value, "AgreementDate") = True Then
                        RaisePropertyChanged("AgreementDate")
                        ' AgreementDate_Formatted is derived from this value, so it must be
                        ' notified as well, or bound text would keep the old date.
                        RaisePropertyChanged("AgreementDate_Formatted")
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property AgreementDate_Label As String
            Get
                Dim LabelDsc As String = ""
                If Not UserGetLabelDsc("AgreementDate", LabelDsc) Then
                    LabelDsc = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
                End If
                Return LabelDsc
            End Get
        End Property

        Public ReadOnly Property AgreementDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AgreementDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                        Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                    Case ViewModeEnum.View
                        ' View mode hides an unset date, meaning Date.MinValue, which is also what
                        ' the getter returns when no model is attached.
                        If AgreementDate = Date.MinValue Then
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

        Public ReadOnly Property AgreementDate_ToolTip As String
            Get
                Dim UDToolTip = UserDefinedToolTip("AgreementDate")
                If UDToolTip = "" Then UDToolTip = ""
                Return UDToolTip
            End Get
        End Property

    #End Region


        #Region " ▣ Properties - ContactID [ContactID]"

        <VSEditor("", "ContactID")>
    Public Property ContactID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                Return Nothing
            Else
                ' A ContactID on the model without a value comes back as Nothing, which
                ' ContactID_Visible hides in View mode.
                If ItemModel.ContactID.HasValue Then
                    Return ItemModel.ContactID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Unlike the Guid fields, this setter accepts Nothing and passes it to
            ' ChangePropertyValue, so the ID can be cleared.
            If ItemModel Is Nothing Then
            Else
                Dim temp = ItemModel.ContactID
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.ContactID, value, "ContactID") = True Then
                RaisePropertyChanged("ContactID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                    Case ViewModeEnum.Create, ViewModeEnum.Update
                        Return True
                    Case ViewModeEnum.View
                        ' Is Nothing on a Nullable tests for a missing value, so in View mode both
                        ' an absent ID and an absent model hide the field.
                        If ContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                            Return True
                        End Select
                case else
                Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("ContactID")
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
        End Get
    End Property

    #End Region


        #Region " ▣ Properties - ContactName [ContactName]"

        <VSEditor("tblContact", "ContactName", MaxLength:=100)>
        Public Property ContactName As System.String
        Get
            If Bootstrapper.IsDesignMode = True Then
                    Return "(ContactName Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ContactName
                End If
            End Get
        Set(value As System.String)
            ' Assignments of Nothing are ignored, so the name cannot be set to Nothing through
            ' this property. An empty string is accepted and stored.
            If value Is Nothing Then
            ElseIf ItemModel Is Nothing Then
            Else
                Dim temp = ItemModel.ContactName
                If Me.ChangePropertyValue(Of System.String)(ItemModel.ContactName, value, "ContactName") = True Then
                    RaisePropertyChanged("ContactName")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                    Case ViewModeEnum.View
                        ' VB's = treats Nothing and "" as equal, so View mode hides the field both
                        ' for an empty name and when no model is attached.
                        If ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                            Return True
                        End Select
                case else
                Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("ContactName")
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
        End Get
    End Property

    #End Region


        #Region " ▣ Properties - ServiceTypeCategory [ServiceTypeCategory]"

        <VSEditor("tblServiceType", "ServiceTypeCategory")>
        Public Property ServiceTypeCategory As System.Byte
            Get
                If Bootstrapper.IsDesignMode = True Then
                    Return 1
                ElseIf ItemModel Is Nothing Then
                    ' With no model the Byte default 0 is returned. As a Byte, the value is
                    ' limited to the range 0 to 255.
                    Return Nothing
                Else
                    Return ItemModel.ServiceTypeCategory
                End If
            End Get
        Set(value As System.Byte)
            If ItemModel Is Nothing Then
                Else
                    Dim temp = ItemModel.ServiceTypeCategory
                    If Me.ChangePropertyValue(Of System.Byte)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") = True Then
                        RaisePropertyChanged("ServiceTypeCategory")
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property ServiceTypeCategory_Label As String
            Get
                Dim LabelDsc As String = ""
                If Not UserGetLabelDsc("ServiceTypeCategory", LabelDsc) Then
                    LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
                End If
                Return LabelDsc
            End Get
        End Property

        Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
            Get
                ' No ViewMode branch hides this field under Context_Visible, so a category of 0 is
                ' still shown in View mode.
                Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Create, ViewModeEnum.Update
                                Return True
                            Case ViewModeEnum.View
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property ServiceTypeCategory_ToolTip As String
            Get
                Dim UDToolTip = UserDefinedToolTip("ServiceTypeCategory")
                ' Unlike the other tooltips, an empty user tooltip falls back to the language
                ' string keyed ServiceTypeCategory_ToolTip, whose default text is empty.
                If UDToolTip = "" Then UDToolTip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "")
                Return UDToolTip
            End Get
        End Property

        #End Region


        #Region " ▣ Properties - ServiceTypeDsc [ServiceTypeDsc]"

        <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
        Public Property ServiceTypeDsc As System.String
        Get
            If Bootstrapper.IsDesignMode = True Then
                    Return "(ServiceTypeDsc Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ServiceTypeDsc
                End If
            End Get
        Set(value As System.String)
            ' Follows the same rules as ContactName: Nothing is ignored and an empty string is
            ' stored.
            If value Is Nothing Then
            ElseIf ItemModel Is Nothing Then
            Else
                Dim temp = ItemModel.ServiceTypeDsc
                If Me.ChangePropertyValue(Of System.String)(ItemModel.ServiceTypeDsc, value, "ServiceTypeDsc") = True Then
                    RaisePropertyChanged("ServiceTypeDsc")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceTypeDsc", LabelDsc) Then
                ' The default label text is Service Type rather than a spaced form of the property
                ' name.
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                    Case ViewModeEnum.View
                            ' In View mode the field is hidden both when the description is empty
                            ' and when no model is attached, since the getter then returns
                            ' Nothing.
                            If ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    Case Else
                            Return True
                        End Select
                case else
                Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("ServiceTypeDsc")
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
        End Get
    End Property

    #End Region


        #Region " ▣ Properties - SLA [SLA]"

        <VSEditor("tblSLA", "SLA")>
    Public Property SLA As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.SLA
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then
            Else
                Dim temp = ItemModel.SLA
                If Me.ChangePropertyValue(Of System.Guid)(ItemModel.SLA, value, "SLA") = True Then
                RaisePropertyChanged("SLA")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SLA_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SLA", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless the setting is Always_Hidden or unrecognised. An unset SLA is not
    ''' hidden in View mode, unlike AgreementDate.
    ''' </summary>
    Public ReadOnly Property SLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                case else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SLA_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("SLA")
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
    End Get
    End Property

    #End Region

        #Region " ▣ Properties - VenueContactID [VenueContactID]"

        ''' <summary>
        ''' Stored as a plain Guid, unlike the nullable ContactID. Assigning Nothing therefore
        ''' passes the Guid default rather than clearing the value.
        ''' </summary>
        <VSEditor("tblSLA", "VenueContactID")>
        Public Property VenueContactID As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.VenueContactID
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then
            Else
                Dim temp = ItemModel.VenueContactID
                If Me.ChangePropertyValue(Of System.Guid)(ItemModel.VenueContactID, value, "VenueContactID") = True Then
                    RaisePropertyChanged("VenueContactID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VenueContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VenueContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' As with SLA, the value never affects visibility. Only the user setting can hide this field.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context_Visible
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Update
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueContactID_ToolTip As String
        Get
            Dim UDToolTip = UserDefinedToolTip("VenueContactID")
            If UDToolTip = "" Then UDToolTip = ""
            Return UDToolTip
        End Get
    End Property

        #End Region

#End Region


    #Region " Properties [Code] "

    ''' <summary>
    ''' Forwarded from the owning collection so a row can reach the view models the collection was
    ''' built with. Returns Nothing when no parent collection is set, which the constructor leaves
    ''' unassigned in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
            Get
                If ParentCollection Is Nothing Then Return Nothing
                Return ParentCollection.ParentUpdateableViewModel
            End Get
        End Property

        ''' <summary>
        ''' Follows the same forwarding and Nothing rule as ParentUpdateableViewModel, but reads the
        ''' container reference passed to the collection's constructor.
        ''' </summary>
        Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
            Get
                If ParentCollection Is Nothing Then Return Nothing
                Return ParentCollection.ParentContainerViewModel
            End Get
        End Property

    #End Region


End Class
