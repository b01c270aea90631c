' A list-row view model that wraps one Application_SelectPupilsByDebtorModel and exposes its
' Archive, FirstName, LastName and PupilID fields to the UI, each with label, visibility and
' tooltip companions. Getters read straight from ItemModel, and in design mode they return
' placeholder values instead. Every setter writes through ChangePropertyValue and then marks the
' model as modified. It also raises the parent collection's Modified flag while attached, sets its
' own Modified flag, and reports the old value through PropertyModified. The constructor links the
' item to its collection and, when asked, appends it to the collection's VmList, so
' ParentCollection must be set before anything that depends on Attached is used.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataInterface
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Application_SelectPupilsByDebtorViewModel
    Inherits ListItemBaseViewModel

#Region " PROPERTIES "

    ''' <summary>
    ''' Returns a reference to the item's parent
    ''' </summary>
    Public ReadOnly Property ParentCollection As Application_SelectPupilsByDebtorViewModelCollection
        Get
            ' ParentListCollection is the base-class slot set by the constructor, and it stays
            ' Nothing for items built in design mode.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    '''     Returns the underlying item model
    ''' </summary>
    ''' <returns></returns>
    Public Property ItemModel As Tortenix.Xperios.Models.Application_SelectPupilsByDebtorModel
        Get
            ' ItemModelBase holds the model; ItemModel only presents it as the concrete
            ' Application_SelectPupilsByDebtorModel type, so assigning either one replaces the
            ' same data.
            Return Me.ItemModelBase
        End Get
        Set
            Me.ItemModelBase = Value
        End Set
    End Property


    ''' <summary>
    '''     Returns/sets the item's Archive property
    ''' </summary>
    ''' <value>The value (if any) to set</value>
    ''' <returns>The property's value</returns>
    <VSEditor("tblContact", "Archive")>
    Public Property Archive As Boolean
        Get
            ' Design mode is checked first so the designer never touches a model, and a missing
            ' model reads as False rather than failing.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue writes the new one,
                ' because PropertyModified below needs the value as it was.
                Dim OldValue As Boolean = ItemModel.Archive
                ' Only a change reported by ChangePropertyValue raises a notification, but the
                ' modified bookkeeping that follows runs on every assignment, even one that sets
                ' the same value.
                If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection's Modified flag is only touched while attached; a detached
                ' item records the change on itself and its model alone.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the name, the pre-change value and True, so handlers
                ' can compare old against current.
                PropertyModified("Archive", OldValue, True)
            End If
        End Set
    End Property

#Region "Archive Support Procedures and Services "

    ''' <summary>
    '''     Returns the language sensitive Archive label
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc by reference; when it returns False the language
            ' table is asked instead, with "Archive" as the default text.
            If Not UserGetLabelDsc("Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    '''     Returns whether the Archive property is to be displayed
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Auto is treated like Visible here: a Boolean has no empty state to hide, so only an
            ' explicit Hidden, or an unlisted result, hides the field.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''     Returns the Archive tooltip
    ''' </summary>
    ''' <returns>tooltip</returns>
    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Archive")
            ' In Visual Basic, comparing with "" is also true for Nothing, so both a missing and
            ' an empty user tooltip fall back to the fixed text.
            If ToolTip = "" Then
                ToolTip = "Enter Archive"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    '''     Returns/sets the item's FirstName property
    ''' </summary>
    ''' <value>The value (if any) to set</value>
    ''' <returns>The property's value</returns>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, so the name can be cleared only by setting an
            ' empty string, never by setting Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("FirstName", OldValue, True)
            End If
        End Set
    End Property

#Region "FirstName Support Procedures and Services "

    ''' <summary>
    '''     Returns the language sensitive FirstName label
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    '''     Returns whether the FirstName property is to be displayed
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' With Auto, the field hides only in View mode and only when it is empty; edit
                    ' modes always show it so the value can be entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because = "" also matches Nothing, a row with FirstName Nothing and
                        ' ViewMode View returns False here, while "Ann" in View mode returns True.
                        If FirstName = "" Then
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
    '''     Returns the FirstName tooltip
    ''' </summary>
    ''' <returns>tooltip</returns>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then
                ToolTip = "Enter FirstName"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    '''     Returns/sets the item's LastName property
    ''' </summary>
    ''' <value>The value (if any) to set</value>
    ''' <returns>The property's value</returns>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same rule as FirstName: a Nothing value leaves LastName and every modified flag
            ' untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("LastName", OldValue, True)
            End If
        End Set
    End Property

#Region "LastName Support Procedures and Services "

    ''' <summary>
    '''     Returns the language sensitive LastName label
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    '''     Returns whether the LastName property is to be displayed
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Mirrors FirstName_Visible, so an empty or Nothing LastName is hidden
                        ' only in View mode.
                        If LastName = "" Then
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
    '''     Returns the LastName tooltip
    ''' </summary>
    ''' <returns>tooltip</returns>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then
                ToolTip = "Enter LastName"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    '''     Returns/sets the item's PupilID property
    ''' </summary>
    ''' <value>The value (if any) to set</value>
    ''' <returns>The property's value</returns>
    <VSEditor("", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The nullable value passes through unchanged, and a model without a pupil reads
                ' as Nothing.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here, which is how PupilID_IsChecked
            ' clears the selection.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' PupilID_Visible depends on PupilID.HasValue in View mode, so it is
                    ' re-announced together with the value.
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PupilID", OldValue, True)
            End If
        End Set
    End Property

#Region "PupilID Support Procedures and Services "

    ''' <summary>
    '''     Returns the language sensitive PupilID label
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Exposes the presence of a PupilID as a checkbox state, with no stored flag of its own.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            ' The checked state is derived each time from whether PupilID currently has a value.
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            Dim CurrentValue As Guid? = PupilID
            OldValue = CurrentValue.HasValue
            ' Only unchecking acts: False clears PupilID through its setter, while True leaves it
            ' as it is. Checking an empty row therefore still reads back False until a PupilID is
            ' assigned.
            If Not value Then
                PupilID = Nothing
            End If
            ' Notifications are raised on every assignment, whether or not PupilID changed, so
            ' bound checkboxes re-read the derived value.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    '''     Returns whether the PupilID property is to be displayed
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Auto, a row without a PupilID is hidden; for example,
                        ' clearing the checkbox in View mode turns this from True to False.
                        If Not PupilID.HasValue Then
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
    '''     Returns the PupilID tooltip
    ''' </summary>
    ''' <returns>tooltip</returns>
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilID")
            If ToolTip = "" Then
                ToolTip = "Enter PupilID"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    '''     Returns a reference to the updateable parent
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A detached or design-mode item has no collection, so Nothing is returned rather than
            ' following the chain.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    '''     Returns a reference to the container parent
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same guard as above: the container comes from the collection, not from the item
            ' itself.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "NEW AND CLONE "

    ''' <summary>
    '''     Constructor specifying the parent
    ''' </summary>
    ''' <param name="ParentCollection">Reference to the collection object</param>
    ''' <param name="Attach"></param>
    Public Sub New(ParentCollection As Application_SelectPupilsByDebtorViewModelCollection, Attach As Boolean)

        ' In design mode no parent is linked and nothing is attached, so ParentCollection stays
        ' Nothing and Attached keeps its default.
        If Bootstrapper.IsDesignMode Then
        Else
            ' This must run before the VmList.Add below, since ParentCollection reads
            ' ParentListCollection.
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' Attaching appends the item to the collection's list as a side effect of
                ' construction, so callers must not add it a second time.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' These run in both design and normal mode, after the parent is linked, so initialisation
        ' can see the collection when one exists.
        ItemTypeDsc = "Application_SelectPupilsByDebtors"
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    '''     Returns a new instance of Application_SelectPupilsByDebtorViewModel used in design mode
    ''' </summary>
    Public Shared ReadOnly Property Application_SelectPupilsByDebtorViewModel_DesignMode As _
                                    Application_SelectPupilsByDebtorViewModel
        Get
            ' Passing a fresh collection with Attach True adds the item to that collection's list
            ' only outside design mode; in design mode the constructor ignores both arguments.
            Dim NewModel As New Application_SelectPupilsByDebtorViewModel(
                                                    New Application_SelectPupilsByDebtorViewModelCollection, True)

            Dim newData As New Tortenix.Xperios.Models.Application_SelectPupilsByDebtorModel

            ' This procedure could be used to fill the new instance with data so the fields are not blank
            NewModel.ItemModelBase = newData

            ' The returned instance holds an empty model, so outside design mode its getters
            ' return the model's default values.
            Return NewModel
        End Get
    End Property

#End Region

End Class
