' Binds one row of a prospectus item list to a view. Each field property reads and writes a value
' on the typed item model, and its _Label, _Visible and _ToolTip companions supply the caption,
' visibility and hint for that field. Every setter follows the same sequence: capture the old
' value, pass the write to ChangePropertyValue, raise PropertyChanged when that returns True, then
' mark the model, the parent collection (when attached) and this view model as modified, and
' report through PropertyModified. In design mode the getters return fixed placeholders, and the
' constructor skips the collection link and the toolbar setup. Parent record-card and container
' view models are reached only through ParentCollection.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class Prospectus_SelectItemsByCentreViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Owning collection. The constructor sets it only outside design mode, so it stays Nothing in
    ''' the designer. Setters dereference it whenever Attached is True, so an attached instance
    ''' needs a non-null collection.
    ''' </summary>
    Public Property ParentCollection As Prospectus_SelectItemsByCentreViewModelCollection

    ''' <summary>
    ''' Typed access to ItemModelBase; Overloads hides the base member of the same name. Every field
    ''' property below reads and writes through this property, so assigning a new model changes what
    ''' all of them return at once.
    ''' </summary>
    Public Overloads Property ItemModel As Prospectus_SelectItemsByCentreModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As Prospectus_SelectItemsByCentreModel)
            ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblProspectus", "Prospectus")>
    Public Property Prospectus As Guid
        Get
            ' Design mode returns a fixed placeholder Guid, so bound controls have a value to show
            ' without a model.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Guid is a value type, so with no model the Nothing here becomes the default Guid
            ' value, not a null reference.
            If ItemModel IsNot Nothing Then Return ItemModel.Prospectus Else Return Nothing
        End Get
        Set
            ' oo holds the value from before the write, so PropertyModified at the end gets the
            ' earlier value. The setter reads ItemModel without a null check, so a model must be
            ' assigned before any field is written.
            Dim oo = ItemModel.Prospectus

            ' PropertyChanged is raised only when ChangePropertyValue returns True. The flags
            ' below are set regardless, so writing the current value again still marks the model,
            ' the collection and this view model as modified.
            If ChangePropertyValue(ItemModel.Prospectus, Value, "Prospectus") Then RaisePropertyChanged("Prospectus")
            ItemModel.MarkAsModified()
            ' Only an attached view model marks its collection. One built with Attach False
            ' changes its own flags and leaves ParentCollection.Modified as it was.
            If Attached Then ParentCollection.Modified = True

            Modified = True
            ' Runs last, after every modification flag is set, and passes the field name, the
            ' earlier value and True.
            PropertyModified("Prospectus", oo, True)
        End Set
    End Property

    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim mcText As String = ""

            ' When UserGetLabelDsc returns True, the user-supplied label it places in mcText takes
            ' precedence over the language lookup.
            If UserGetLabelDsc("Prospectus", mcText) Then Return mcText

            ' Otherwise the caption comes from Language.GetLanguageString for the field key. Each
            ' field passes its own spaced English text with the key.
            Return Language.GetLanguageString("Prospectus", "Prospectus")
        End Get
    End Property

    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            ' The user code's visibility choice decides first: Invisible hides and Visible shows.
            ' Any value outside the three listed cases also hides the field.
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' For this Guid field both paths under Auto return True, so Auto shows the
                    ' field in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Prospectus")

            ' An empty user tooltip falls back to a fixed English hint. Visual Basic's = treats
            ' Nothing as equal to "", so a missing tooltip falls back as well.
            If dsc = "" Then Return "Enter Prospectus" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then Return ItemModel.ProspectusItem Else Return Nothing
        End Get
        Set
            Dim oo = ItemModel.ProspectusItem

            If ChangePropertyValue(ItemModel.ProspectusItem, Value, "ProspectusItem") Then RaisePropertyChanged("ProspectusItem")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("ProspectusItem", oo, True)
        End Set
    End Property

    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("ProspectusItem", mcText) Then Return mcText

            Return Language.GetLanguageString("ProspectusItem", "Prospectus Item")
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("ProspectusItem")

            If dsc = "" Then Return "Enter ProspectusItem" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItem", "StartDateOption")>
    Public Property StartDateOption As Byte
        Get
            ' Design mode shows the fixed value 1 for this Byte field.
            If Bootstrapper.isDesignMode Then Return 1

            ' With no model, Nothing becomes 0 for Byte, so a reader cannot tell an unset model
            ' from a stored 0.
            If ItemModel IsNot Nothing Then Return ItemModel.StartDateOption Else Return Nothing
        End Get
        Set
            Dim oo = ItemModel.StartDateOption

            If ChangePropertyValue(ItemModel.StartDateOption, Value, "StartDateOption") Then RaisePropertyChanged("StartDateOption")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("StartDateOption", oo, True)
        End Set
    End Property

    Public ReadOnly Property StartDateOption_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("StartDateOption", mcText) Then Return mcText

            Return Language.GetLanguageString("StartDateOption", "Start Date Option")
        End Get
    End Property

    Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("StartDateOption")

            If dsc = "" Then Return "Enter StartDateOption" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public Property HireAvailable As Boolean
        Get
            ' Nothing for a Boolean is False, so both design mode and a missing model show this
            ' flag as False.
            If Bootstrapper.isDesignMode Then Return Nothing

            If ItemModel IsNot Nothing Then Return ItemModel.HireAvailable Else Return Nothing
        End Get
        Set
            Dim oo = ItemModel.HireAvailable

            If ChangePropertyValue(ItemModel.HireAvailable, Value, "HireAvailable") Then RaisePropertyChanged("HireAvailable")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("HireAvailable", oo, True)
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("HireAvailable", mcText) Then Return mcText

            Return Language.GetLanguageString("HireAvailable", "Hire Available")
        End Get
    End Property

    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("HireAvailable")

            If dsc = "" Then Return "Enter HireAvailable" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public Property RequestCurrentLevel As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing

            If ItemModel IsNot Nothing Then Return ItemModel.RequestCurrentLevel Else Return Nothing
        End Get
        Set
            Dim oo = ItemModel.RequestCurrentLevel

            If ChangePropertyValue(ItemModel.RequestCurrentLevel, Value, "RequestCurrentLevel") Then RaisePropertyChanged("RequestCurrentLevel")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("RequestCurrentLevel", oo, True)
        End Set
    End Property

    Public ReadOnly Property RequestCurrentLevel_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("RequestCurrentLevel", mcText) Then Return mcText

            Return Language.GetLanguageString("RequestCurrentLevel", "Request Current Level")
        End Get
    End Property

    Public ReadOnly Property RequestCurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestCurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestCurrentLevel_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("RequestCurrentLevel")

            If dsc = "" Then Return "Enter RequestCurrentLevel" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=100)>
    Public Property Title As String
        Get
            ' Design mode returns a bracketed placeholder that names the field.
            If Bootstrapper.isDesignMode Then Return "(Title Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.Title Else Return Nothing
        End Get
        Set
            ' A Nothing write is ignored entirely: the stored value, PropertyChanged and every
            ' modification flag stay as they were. An empty string is not Nothing and goes through
            ' the full sequence.
            If Value Is Nothing Then Return

            Dim oo = ItemModel.Title

            If ChangePropertyValue(ItemModel.Title, Value, "Title") Then RaisePropertyChanged("Title")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("Title", oo, True)
        End Set
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("Title", mcText) Then Return mcText

            Return Language.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' Unlike the Guid, Byte and Boolean fields, Auto hides this field in Edit mode
                    ' when it is empty, and Nothing counts as empty under =. For example, Edit
                    ' with Title "" gives False, Edit with "Intro" gives True, and any other view
                    ' mode gives True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Title = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Title")

            If dsc = "" Then Return "Enter Title" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DescriptionDetail Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.DescriptionDetail Else Return Nothing
        End Get
        Set
            ' Same guard as Title: any caller writing Nothing leaves the stored text and all
            ' modification flags unchanged.
            If Value Is Nothing Then Return

            Dim oo = ItemModel.DescriptionDetail

            If ChangePropertyValue(ItemModel.DescriptionDetail, Value, "DescriptionDetail") Then RaisePropertyChanged("DescriptionDetail")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("DescriptionDetail", oo, True)
        End Set
    End Property

    Public ReadOnly Property DescriptionDetail_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("DescriptionDetail", mcText) Then Return mcText

            Return Language.GetLanguageString("DescriptionDetail", "Description Detail")
        End Get
    End Property

    Public ReadOnly Property DescriptionDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Reads the DescriptionDetail property itself. In design mode that returns
                        ' the non-empty placeholder, so the field stays visible in the designer.
                        If DescriptionDetail = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("DescriptionDetail")

            If dsc = "" Then Return "Enter DescriptionDetail" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusItemLanguage", "PriceDetail", MaxLength:=1000)>
    Public Property PriceDetail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PriceDetail Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.PriceDetail Else Return Nothing
        End Get
        Set
            If Value Is Nothing Then Return

            Dim oo = ItemModel.PriceDetail

            If ChangePropertyValue(ItemModel.PriceDetail, Value, "PriceDetail") Then RaisePropertyChanged("PriceDetail")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("PriceDetail", oo, True)
        End Set
    End Property

    Public ReadOnly Property PriceDetail_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("PriceDetail", mcText) Then Return mcText

            Return Language.GetLanguageString("PriceDetail", "Price Detail")
        End Get
    End Property

    Public ReadOnly Property PriceDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PriceDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' When ItemModel is Nothing the getter returns Nothing, which compares
                        ' equal to "", so under Auto in Edit mode the field is hidden.
                        If PriceDetail = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PriceDetail_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("PriceDetail")

            If dsc = "" Then Return "Enter PriceDetail" Else Return dsc
        End Get
    End Property

    <VSEditor("tblProspectusVenue", "VenueID")>
    Public Property VenueID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then Return ItemModel.VenueID Else Return Nothing
        End Get
        Set
            Dim oo = ItemModel.VenueID

            If ChangePropertyValue(ItemModel.VenueID, Value, "VenueID") Then RaisePropertyChanged("VenueID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("VenueID", oo, True)
        End Set
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("VenueID", mcText) Then Return mcText

            Return Language.GetLanguageString("VenueID", "Venue ID")
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' VenueID is a Guid, so Auto has no emptiness check and shows the field
                    ' whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("VenueID")

            If dsc = "" Then Return "Enter VenueID" Else Return dsc
        End Get
    End Property

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.ContactName Else Return Nothing
        End Get
        Set
            ' Null writes are dropped here as for the other text fields, so clearing the contact
            ' name needs an empty string, not Nothing.
            If Value Is Nothing Then Return

            Dim oo = ItemModel.ContactName

            If ChangePropertyValue(ItemModel.ContactName, Value, "ContactName") Then RaisePropertyChanged("ContactName")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("ContactName", oo, True)
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("ContactName", mcText) Then Return mcText

            Return Language.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Under Auto in Edit mode, a contact with no name is hidden. A missing
                        ' model gives Nothing, which is also treated as empty.
                        If ContactName = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("ContactName")

            If dsc = "" Then Return "Enter ContactName" Else Return dsc
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public Property Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.Town Else Return Nothing
        End Get
        Set
            If Value Is Nothing Then Return

            Dim oo = ItemModel.Town

            If ChangePropertyValue(ItemModel.Town, Value, "Town") Then RaisePropertyChanged("Town")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True
            PropertyModified("Town", oo, True)
        End Set
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim mcText As String = ""

            If UserGetLabelDsc("Town", mcText) Then Return mcText

            Return Language.GetLanguageString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The same emptiness rule applies to Town. Outside Edit mode Auto always
                        ' shows it, even when empty.
                        If Town = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Town_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Town")

            If dsc = "" Then Return "Enter Town" Else Return dsc
        End Get
    End Property


    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive value from UserGetFormWidth is used; zero or a negative value falls back
            ' to 800. The hook is called twice, so both calls must return the same value. For
            ' example, 1024 gives 1024 and 0 gives 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule with a default of 300: 450 gives 450, and -1 or 0 gives 300.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' ParentCollection is Nothing in design mode, so this guard returns Nothing there
            ' instead of failing on the member access.
            If ParentCollection Is Nothing Then Return Nothing

            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Core.ViewModels.IContainerViewModel
        Get
            ' Guarded for the same reason as ParentRecordCardViewModel. Both simply forward
            ' whatever the collection holds.
            If ParentCollection Is Nothing Then Return Nothing

            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


    ''' <summary>
    ''' Outside design mode the instance links to its collection, and when Attach is True it adds
    ''' itself to ParentCollection.vmList. In design mode the collection argument is discarded and
    ''' Attached is not set here. Initialisation runs in both modes.
    ''' </summary>
    Public Sub New(ParentCollection As Prospectus_SelectItemsByCentreViewModelCollection, Attach As Boolean)
        If Bootstrapper.isDesignMode = False Then
            Me.ParentCollection = ParentCollection

            Attached = Attach
            ' The instance joins vmList during construction, before any ItemModel is assigned.
            ' Code walking vmList can therefore meet an item whose model is still Nothing, which
            ' the getters tolerate and the setters do not.
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If

        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "Prospectus_SelectItemsByCentres"
        ' The menu toolbar is defined only outside design mode, matching the constructor's skip of
        ' the collection link.
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property Prospectus_SelectItemsByCentreViewModel_DesignMode As Prospectus_SelectItemsByCentreViewModel
        Get
            ' Each read builds a new view model with a new collection and an empty model. In
            ' design mode the constructor discards that collection. Outside design mode the
            ' instance would be added to the new collection's vmList.
            Dim vm As New Prospectus_SelectItemsByCentreViewModel(New Prospectus_SelectItemsByCentreViewModelCollection, True)
            Dim m As New Prospectus_SelectItemsByCentreModel
            ' The model is assigned right after construction, which the setters require before any
            ' field is written.
            vm.ItemModel = m
            Return vm
        End Get
    End Property

End Class
