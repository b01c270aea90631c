' Presents one SLA_SelectUnsignedByContactModel record as a list item view model with eight bound
' fields, each backed by a property of the same name on ItemModel. Reads return a fixed sample in
' design mode, the model value when ItemModel is set, and the type's default value otherwise.
' Writes go through ChangePropertyValue and raise change notifications when it reports a change.
' They then mark the model, the item and, when Attached, the parent collection as modified, and
' tell PropertyModified the old value. Each field has Label, Visible and ToolTip companions that
' ask user hooks first and fall back to built-in text or rules, and the constructor's choices
' decide whether ParentCollection and the parent view model properties resolve.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.BaseViewModel
Imports Tortenix.Xperios.Models

Public Class SLA_SelectUnsignedByContactViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Reference to Parent Collection where all of the SLA_SelectUnsignedByContactViewModels are stored
    ''' </summary>
    Public ReadOnly Property ParentCollection As SLA_SelectUnsignedByContactViewModelCollection
        Get
            ' CType yields Nothing when ParentListCollection is unset, as happens when the
            ' constructor runs in design mode. It throws InvalidCastException if
            ' ParentListCollection holds a different collection type.
            Return CType(Me.ParentListCollection, SLA_SelectUnsignedByContactViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Returns the ItemModel as an SLA_SelectUnsignedByContactModel type
    ''' </summary>
    Public Property ItemModel As SLA_SelectUnsignedByContactModel
        Get
            ' Both accessors share ItemModelBase, so assigning ItemModelBase directly, as the
            ' design-mode property does, has the same effect as setting this property. The cast
            ' throws InvalidCastException if ItemModelBase holds a different model type.
            Return CType(Me.ItemModelBase, SLA_SelectUnsignedByContactModel)
        End Get
        Set(value As SLA_SelectUnsignedByContactModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Administration Properties"


    '--------------------------------------------------------------
    ' Code Generator - Buildin Admin properties - Start
    '--------------------------------------------------------------

#Region "AcademicYear"

    ''' <summary>
    ''' AcademicYear; Id; field is a Academic Year : GUID Field
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get
            ' Every field getter below follows this three-way read: design mode gets a fixed
            ' placeholder, a loaded model gets its stored value, and a missing model gets the
            ' type's default.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            Else
                ' Guid is a value type, so Return Nothing here yields the default Guid rather than
                ' a null reference.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            ' Writes are dropped silently when no model is loaded; no flag is set and
            ' PropertyModified is not called in that case.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value as
                ' it stood before this assignment.
                Dim OrigValue As Guid = ItemModel.AcademicYear
                ' Only a change that ChangePropertyValue reports as True raises PropertyChanged.
                ' The modification flags and the PropertyModified call below run whether or not
                ' the value actually differed.
                If ChangePropertyValue(ItemModel.AcademicYear, Value, "AcademicYear") = True Then
                    RaisePropertyChanged("AcademicYear")
                End If
                ItemModel.MarkAsModified()
                ' A detached item still sets its own Modified flag but leaves the parent
                ' collection's Modified untouched.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AcademicYear", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc gets the first say. A False result means no user label was supplied,
            ' and the caption then comes from XperiosLanguage, keyed by the property name and
            ' given a readable caption.
            If UserGetLabelDsc("AcademicYear", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Hidden and Visible override everything, and UseDefault consults ViewMode, which for
            ' this field shows it in every mode. Any result not matched by these three cases falls
            ' through to the final Return False.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' UserDefinedToolTip wins when it returns text. An empty or Nothing result, which VB
            ' string equality treats alike, falls back to a generic "Enter" prompt.
            Dim ToolTipDsc As String = UserDefinedToolTip("AcademicYear")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter AcademicYear"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "AcademicYearNo"

    ''' <summary>
    ''' AcademicYearNo; AcademicYearNo; field is a Academic Year No : Integer Field
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo() As Integer
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearNo
            Else
                ' Nothing becomes 0 for an Integer, which AcademicYearNo_Visible treats as an
                ' empty value in ViewMode 0.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Integer = ItemModel.AcademicYearNo
                If ChangePropertyValue(ItemModel.AcademicYearNo, Value, "AcademicYearNo") = True Then
                    RaisePropertyChanged("AcademicYearNo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AcademicYearNo", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearNo", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        ' In ViewMode 0 the field hides when its value is 0, and that includes a
                        ' missing ItemModel because the getter returns 0 then. For example, a row
                        ' with AcademicYearNo 3 shows the field, while a row with 0 hides it.
                        Case 0 '  frmLookup
                            If AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("AcademicYearNo")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter AcademicYearNo"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "AgreementDate"

    ''' <summary>
    ''' A user formatter runs first and signals success by returning True.
    ''' </summary>
    Public ReadOnly Property AgreementDate_Formatted As String
        Get
            Dim FormattedText As String = ""
            If UserGetFormattedValue("AgreementDate", FormattedText) = False Then
                ' Uses the pattern dd-MMM-yy in the current thread's UI culture, giving a
                ' two-digit day, the culture's abbreviated month name and a two-digit year joined
                ' by hyphens. A missing model yields the default Date, which is formatted like any
                ' other.
                FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementDate)
            End If
            Return FormattedText
        End Get
    End Property

    ''' <summary>
    ''' AgreementDate; AgreementDate; field is a Agreement Date : Date Field
    ''' </summary>
    <VSEditor("tblSLA", "AgreementDate")>
    Public Property AgreementDate() As Date
        Get
            If IsDesignMode Then
                ' The string literal is turned into a Date by VB's implicit string-to-date
                ' conversion on return.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AgreementDate
            Else
                ' Nothing yields the default Date, which AgreementDate_Visible compares against in
                ' ViewMode 0.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Date)
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Date = ItemModel.AgreementDate
                ' AgreementDate_Formatted is derived from this value, so its notification is
                ' raised together with AgreementDate's. No other field in this class has a derived
                ' companion to refresh.
                If ChangePropertyValue(ItemModel.AgreementDate, Value, "AgreementDate") = True Then
                    RaisePropertyChanged("AgreementDate")
                    RaisePropertyChanged("AgreementDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AgreementDate", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgreementDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AgreementDate", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case 0 '  frmLookup
                            ' Comparing with Nothing tests for the default Date, so an unset date,
                            ' or a row without a model, hides the field in ViewMode 0.
                            If AgreementDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AgreementDate_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("AgreementDate")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter AgreementDate"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "ContactID"

    ''' <summary>
    ''' ContactID; Id; Contact field is a Contact ID : GUID Field
    ''' </summary>
    <VSEditor("tblSLA", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Guid = ItemModel.ContactID
                If ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") = True Then
                    RaisePropertyChanged("ContactID")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactID", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ContactID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ContactID")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter ContactID"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "ContactName"

    ''' <summary>
    ''' ContactName; Name; Contact field is a Contact Name : Text Field
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            If IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                ' Returns Nothing when there is no model. ContactName_Visible's comparison with ""
                ' treats that the same as a blank name.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored entirely, so this setter cannot clear the name to
            ' Nothing. An empty string still goes through the full update path.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OrigValue As String = ItemModel.ContactName
                    If ChangePropertyValue(ItemModel.ContactName, Value, "ContactName") = True Then
                        RaisePropertyChanged("ContactName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ContactName", OrigValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ContactName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode ' In a list box if name blank dont show
                        Case 0 '  frmLookup
                            ' VB string equality treats Nothing as equal to "", so both a blank
                            ' name and a missing one hide the field in ViewMode 0.
                            If ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ContactName")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter ContactName"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "ServiceTypeCategory"

    ''' <summary>
    ''' ServiceTypeCategory; Category; field is a Category : Byte Field
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Byte
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            Else
                ' Nothing becomes 0 for a Byte.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Byte = ItemModel.ServiceTypeCategory
                If ChangePropertyValue(ItemModel.ServiceTypeCategory, Value, "ServiceTypeCategory") = True Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ServiceTypeCategory", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ServiceTypeCategory")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter ServiceTypeCategory"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "ServiceTypeDsc"

    ''' <summary>
    ''' ServiceTypeDsc; Description; field is a Service Type : Text Field
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public Property ServiceTypeDsc() As String
        Get
            If IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' As with ContactName, Nothing is ignored here while "" is stored and flagged like any
            ' other value.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OrigValue As String = ItemModel.ServiceTypeDsc
                    If ChangePropertyValue(ItemModel.ServiceTypeDsc, Value, "ServiceTypeDsc") = True Then
                        RaisePropertyChanged("ServiceTypeDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ServiceTypeDsc", OrigValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceTypeDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case 0 '  frmLookup
                            ' Same ViewMode 0 rule as ContactName: a blank or Nothing description
                            ' hides the field.
                            If ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ServiceTypeDsc")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter ServiceTypeDsc"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

#Region "SLA"

    ''' <summary>
    ''' SLA; Id; field is a SLA : GUID Field
    ''' </summary>
    <VSEditor("tblSLA", "SLA")>
    Public Property SLA() As Guid
        Get
            If IsDesignMode Then
                ' Design mode returns a parsed placeholder id, like the other Guid fields.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLA
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Guid = ItemModel.SLA
                If ChangePropertyValue(ItemModel.SLA, Value, "SLA") = True Then
                    RaisePropertyChanged("SLA")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("SLA", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLA_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SLA", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SLA_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("SLA")
            If ToolTipDsc = "" Then
                ToolTipDsc = "Enter SLA"
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region

    '--------------------------------------------------------------
    ' Code Generator - Buildin Admin properties - End
    '--------------------------------------------------------------

#Region "Standard Admin Properties"

    ''' <summary>
    ''' Delegates to the parent collection, and returns Nothing rather than failing when the item
    ''' has no collection link, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Applies the same guard as ParentUpdateableViewModel, this time for the container view model
    ''' held by the collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Attach decides whether the item joins the collection's VmList and whether its later edits
    ''' flag the collection as modified. In design mode, neither the collection link nor Attached is
    ''' assigned.
    ''' </summary>
    Public Sub New(ParentCollection As SLA_SelectUnsignedByContactViewModelCollection, Attach As Boolean)
        MyBase.New()
        If IsDesignMode = False Then
            ' The collection link is kept even when Attach is False, so ParentCollection and the
            ' parent view model properties still resolve for detached items.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                ' The item is added before InitialiseViewModel and DefineMenuToolBar run, so the
                ' collection already holds it while it is being initialised.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set before the base initialisation and menu building below, so both run with the
        ' description already in place.
        Me.ItemTypeDsc = "SLA_SelectUnsignedByContacts"
        Me.InitialiseViewModel()
        DefineMenuToolBar() ' Build menus
    End Sub

#End Region

#Region "Design Property"

    Public Shared ReadOnly Property SLA_SelectUnsignedByContactViewModel_DesignMode As SLA_SelectUnsignedByContactViewModel

        Get

            ' Each read builds a new view model, a new empty collection and a new blank model, and
            ' nothing is cached between reads. When IsDesignMode is False, Attach being True also
            ' adds the item to that throwaway collection's VmList.
            Dim DesignMode As New SLA_SelectUnsignedByContactViewModel(New SLA_SelectUnsignedByContactViewModelCollection, True)
            Dim DesignModel As New SLA_SelectUnsignedByContactModel

            ' The model is assigned only after construction, so InitialiseViewModel and
            ' DefineMenuToolBar ran while ItemModel was still Nothing.
            DesignMode.ItemModelBase = DesignModel

            Return DesignMode

        End Get

    End Property

#End Region

End Class
