' Wraps one ServiceType_SelectWithdrawalRequestTasksModel row as a list item. Each field gets a
' bindable value property plus label, visibility and tooltip companions. Every setter follows the
' same steps: write through to the model with ChangePropertyValue, raise change notifications only
' if that call reports a change, flag the model, the item and (when attached) the owning
' collection as modified, then report the old value through PropertyModified. Visibility first
' asks UserCodeCheckVisibility and, under UseDefault, hides empty values in normal view mode. In
' design mode getters return placeholders, and the constructor skips linking to the collection.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels


''' <summary>
''' Item view model for one row of the owning
''' ServiceType_SelectWithdrawalRequestTasksViewModelCollection; all field state lives in the
''' wrapped model, not in this class.
''' </summary>
Public Class ServiceType_SelectWithdrawalRequestTasksViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"


#Region "ParentCollection"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast throws if the base holds a different
    ''' collection type. The constructor never assigns the base in design mode, so callers there
    ''' must allow for that.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ServiceType_SelectWithdrawalRequestTasksViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ServiceType_SelectWithdrawalRequestTasksViewModelCollection)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Typed access to ItemModelBase; assigning here replaces the row that every field getter and
    ''' setter below reads and writes.
    ''' </summary>
    Public Property ItemModel() As ServiceType_SelectWithdrawalRequestTasksModel
        Get
            Return DirectCast(ItemModelBase, ServiceType_SelectWithdrawalRequestTasksModel)
        End Get

        Set(value As ServiceType_SelectWithdrawalRequestTasksModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Propperties"


    <VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            ' Lets a designer render a sample string without any model or database.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If

            ' The null-conditional yields Nothing when no model is set, rather than throwing.
            Return ItemModel?.ActivityDsc
        End Get
        Set(value As String)

            ' A Nothing value is ignored, so this field can be emptied only by assigning "" and
            ' never set to Nothing. With no model the whole setter does nothing.
            If Not (value Is Nothing) AndAlso Not (ItemModel Is Nothing) Then

                ' Captured before ChangePropertyValue overwrites the model field, because
                ' PropertyModified needs the previous value.
                Dim OldValue = ItemModel.ActivityDsc

                ' Binding targets are notified only on a real change, but the modified flags below
                ' are set even when the same value is written again.
                If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    RaisePropertyChanged("ActivityDsc")
                End If

                ' Marks the model, this item and, if attached, the collection as modified, so a
                ' later save sees the change at each level.
                ItemModel.MarkAsModified()
                ' A detached item was never added to VmList, so it does not mark the collection as
                ' modified.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' Runs last, after the model already holds the new value, so a handler sees the
                ' new value and gets the old one passed in.
                PropertyModified("ActivityDsc", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc may fill outString through its ByRef argument. Only when it returns False is
    ''' the language-table text used, and "Activity" is its fallback.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("ActivityDsc", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' The user hook wins. Under UseDefault, normal view mode hides an empty description, while any
    ''' other view mode always shows it.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_Normal Then
                        ' VB string equality treats Nothing as equal to "", so a missing model
                        ' (Nothing) also hides the field here.
                        If (Me.ActivityDsc = "") Then Return False

                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value other than the three handled
            ' cases.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes priority; an empty result falls back to the fixed English
    ''' prompt.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("ActivityDsc")
            If outStr = "" Then outStr = "Enter ActivityDsc"
            Return outStr
        End Get
    End Property
#End Region

#Region "FirstName"


    ''' <summary>
    ''' Follows the same write-through pattern as ActivityDsc, with a declared MaxLength of 30.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Return ItemModel?.FirstName
        End Get
        Set(value As String)

            ' As with ActivityDsc, Nothing is rejected, so FirstName can be cleared only to "".
            If Not (value Is Nothing) AndAlso Not (ItemModel Is Nothing) Then

                Dim OldValue = ItemModel.FirstName

                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("FirstName", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("FirstName", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_Normal Then
                        ' In normal view mode, a blank or missing first name hides the field
                        ' unless the user hook forces it visible.
                        If (Me.FirstName = "") Then Return False

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("FirstName")
            If outStr = "" Then outStr = "Enter FirstName"
            Return outStr
        End Get
    End Property
#End Region

#Region "LastName"


    ''' <summary>
    ''' Same write-through pattern, with a declared MaxLength of 30.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Return ItemModel?.LastName
        End Get
        Set(value As String)

            ' Nothing is rejected here as well, so LastName can be cleared only to "".
            If Not (value Is Nothing) AndAlso Not (ItemModel Is Nothing) Then

                Dim OldValue = ItemModel.LastName

                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("LastName", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("LastName", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_Normal Then
                        ' A blank or missing last name hides the field in normal view mode.
                        If (Me.LastName = "") Then Return False

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("LastName")
            If outStr = "" Then outStr = "Enter LastName"
            Return outStr
        End Get
    End Property
#End Region

#Region "LeaveRequestDate"
    ''' <summary>
    ''' UserGetFormattedValue can supply the whole display text. Otherwise the date is shown as day,
    ''' abbreviated month name and two-digit year in the current UI culture, and an empty string is
    ''' returned when no date is set.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim ReturnString = ""
            If Me.UserGetFormattedValue("LeaveRequestDate", ReturnString) = False Then
                If (Me.LeaveRequestDate.HasValue) Then
                    ' Boxing a Date? that has a value boxes the underlying Date, so the dd-MMM-yy
                    ' specifier applies to it directly.
                    ReturnString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate)
                End If
            End If
            Return ReturnString
        End Get
    End Property


    <VSEditor("", "LeaveRequestDate")>
    Public Property LeaveRequestDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample date so the formatted and visible companions have something
                ' to show.
                Return CDate("01-Jan-2000")
            End If

            ' A missing model and a model with no date both give Nothing.
            If Not (ItemModel Is Nothing) Then
                If (ItemModel.LeaveRequestDate.HasValue) Then
                    Return ItemModel.LeaveRequestDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)

            ' Unlike the string setters, this setter does not reject Nothing, so the date can be
            ' cleared.
            If Not (ItemModel Is Nothing) Then

                Dim OldValue = ItemModel.LeaveRequestDate

                ' Formatted and Visible are derived from the date, so they are re-notified
                ' together with it.
                If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                    RaisePropertyChanged("LeaveRequestDate")
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("LeaveRequestDate", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("LeaveRequestDate", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style view of whether a date exists. Unchecking clears the date. Checking sets
    ''' today's date at midnight, and does so even when a date was already present.
    ''' </summary>
    Public Property LeaveRequestDate_IsChecked() As Boolean
        Get
            Return (Me.LeaveRequestDate.HasValue)
        End Get
        Set
            ' The old value recorded here is the previous checked state, not the previous date.
            Dim OldValue = Me.LeaveRequestDate.HasValue
            If Value = False Then
                ' Goes through the LeaveRequestDate setter, so the model and collection modified
                ' flags and the date's own notifications are all handled there.
                Me.LeaveRequestDate = Nothing
            Else
                Me.LeaveRequestDate = Date.Now.Date
            End If
            RaisePropertyChanged("LeaveRequestDate_IsChecked")
            RaisePropertyChanged("LeaveRequestDate_Visible")

            ' Reported separately from the date change that the inner setter already reported
            ' through PropertyModified.
            PropertyModified("LeaveRequestDate_IsChecked", OldValue)
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_Normal Then
                        ' In normal view mode the date is hidden when unset, for example just
                        ' after the box is unchecked.
                        If Not (Me.LeaveRequestDate.HasValue) Then Return False

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("LeaveRequestDate")
            If outStr = "" Then outStr = "Enter LeaveRequestDate"
            Return outStr
        End Get
    End Property
#End Region

#Region "LeaveRequestInfo"


    ''' <summary>
    ''' Same write-through pattern, with a declared MaxLength of 1000.
    ''' </summary>
    <VSEditor("", "LeaveRequestInfo", MaxLength:=1000)>
    Public Property LeaveRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If

            Return ItemModel?.LeaveRequestInfo
        End Get
        Set(value As String)

            ' Nothing is rejected, so this text can be cleared only to "".
            If Not (value Is Nothing) AndAlso Not (ItemModel Is Nothing) Then

                Dim OldValue = ItemModel.LeaveRequestInfo

                If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                    RaisePropertyChanged("LeaveRequestInfo")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("LeaveRequestInfo", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveRequestInfo_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("LeaveRequestInfo", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_Normal Then
                        ' Blank or missing info text hides the field in normal view mode.
                        If (Me.LeaveRequestInfo = "") Then Return False

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("LeaveRequestInfo")
            If outStr = "" Then outStr = "Enter LeaveRequestInfo"
            Return outStr
        End Get
    End Property
#End Region

#Region "ServiceType"


    <VSEditor("", "ServiceType")>
    Public Property ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no model this returns Guid.Empty rather than throwing.
            Return If(ItemModel Is Nothing, Guid.Empty, ItemModel.ServiceType)
        End Get
        Set(value As Guid)

            ' Guid is a value type, so only the model is checked for Nothing.
            If Not (ItemModel Is Nothing) Then

                Dim OldValue = ItemModel.ServiceType

                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ServiceType", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("ServiceType", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault this field is shown in every
                    ' view mode whatever its value; only the user hook can hide it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode_Normal
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("ServiceType")
            If outStr = "" Then outStr = "Enter ServiceType"
            Return outStr
        End Get
    End Property
#End Region

#Region "ServiceTypeCategory"


    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-zero design value, so the default rule below keeps the field visible in the
                ' designer.
                Return 1
            End If

            ' A missing model reads as 0, which the visibility rule treats as "not set".
            Return If(ItemModel Is Nothing, 0, ItemModel.ServiceTypeCategory)
        End Get
        Set(value As Integer)

            If Not (ItemModel Is Nothing) Then

                Dim OldValue = ItemModel.ServiceTypeCategory

                If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ServiceTypeCategory", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim outString = ""
            If Me.UserGetLabelDsc("ServiceTypeCategory", outString) = False Then
                outString = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_Normal Then
                        ' Zero counts as empty: in normal view mode a category of 0 hides the
                        ' field.
                        If (Me.ServiceTypeCategory = 0) Then Return False

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim outStr = UserDefinedToolTip("ServiceTypeCategory")
            If outStr = "" Then outStr = "Enter ServiceTypeCategory"
            Return outStr
        End Get
    End Property
#End Region


#End Region

#Region "Parents"
    ''' <summary>
    ''' Pass-through to the owning collection; Nothing when no collection is linked, as in design
    ''' mode.
    ''' </summary>
    ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            Return ParentCollection?.ParentUpdateableViewModel
        End Get

    End Property

    ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The collection link and Attached flag are set before InitialiseViewModel and
    ''' DefineMenuToolBar run, and ItemTypeDsc is also set before them. In design mode the
    ''' collection argument is ignored.
    ''' </summary>
    Public Sub New(ParentCollection As ServiceType_SelectWithdrawalRequestTasksViewModelCollection,
                   Attach As Boolean)
        'Setup the Collection
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection

            'Attach to the ParentCollection.VmList
            Attached = Attach
            ' The parameter shadows the ParentCollection property, so Me is needed to reach the
            ' cast property. Adding to VmList is what makes the collection list this item.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "ServiceType_SelectWithdrawalRequestTaskss"

        'Setup the ItemViewModel
        InitialiseViewModel()

        'Define the Menu and ToolBars
        DefineMenuToolBar()

    End Sub

#Region "Class Specific Code. Not overwitten if class re-generated"

    ''' <summary>
    ''' Builds a sample item for designers from an empty collection and an empty model. Under design
    ''' mode the constructor skips the collection link, so only the model is wired.
    ''' </summary>
    Public Shared ReadOnly Property ServiceType_SelectWithdrawalRequestTasksViewModel_DesignMode() As ServiceType_SelectWithdrawalRequestTasksViewModel
        Get
            Dim ReturnVM = New ServiceType_SelectWithdrawalRequestTasksViewModel(New ServiceType_SelectWithdrawalRequestTasksViewModelCollection, True)
            Dim Model = New ServiceType_SelectWithdrawalRequestTasksModel
            ' Sets the model through the base so that, outside design mode, the getters read this
            ' empty row instead of Nothing.
            ReturnVM.ItemModelBase = Model
            Return ReturnVM

        End Get
    End Property


#End Region


End Class
