' Wraps one Resource_SelectBySchoolIDModel row as a bindable list item that belongs to a
' Resource_SelectBySchoolIDViewModelCollection. Each column becomes a property with companion
' _Label, _Visible and _ToolTip members, plus _IsChecked for the nullable columns and _Formatted
' for the date. Reads go straight to ItemModel, or return fixed placeholders when
' Bootstrapper.IsDesignMode is set. Every setter runs the same sequence: capture the old value,
' pass the new one to ChangePropertyValue, raise notifications only when that reports a change,
' then flag the model, the parent collection (if attached) and this item as modified, and finally
' call PropertyModified. Labels, tooltips and visibility each ask a user hook first and fall back
' to built-in text or rules. The constructor sets ParentCollection and Attached only outside
' design mode, so in design mode those stay at their inherited defaults.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' ItemModelBase, ParentListCollection, Attached, Modified, ViewMode, ItemTypeDsc and the User*
''' hooks all come from ListItemBaseViewModel. This class adds typed access to them and one group of
''' members per column.
''' </summary>
Public Class Resource_SelectBySchoolIDViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Every setter dereferences this whenever Attached is True, so an attached item needs a
    ''' non-null parent. The constructor guarantees that outside design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Resource_SelectBySchoolIDViewModelCollection
        Get
            ' CType returns Nothing when ParentListCollection is Nothing. It throws
            ' InvalidCastException if ParentListCollection holds a collection of any other type.
            Return CType(ParentListCollection, Resource_SelectBySchoolIDViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the inherited ItemModelBase. Assigning it swaps the whole backing row, but
    ''' this setter raises no property notifications, so bound column properties are not refreshed
    ''' by it.
    ''' </summary>
    Public Property ItemModel() As Resource_SelectBySchoolIDModel
        Get
            ' Same CType rule as ParentCollection: Nothing passes through, and an object of
            ' another model type throws.
            Return CType(ItemModelBase, Resource_SelectBySchoolIDModel)
        End Get
        Set(ByVal value As Resource_SelectBySchoolIDModel)
            ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            ' Design-mode check comes first so a designer surface gets sample text without
            ' touching ItemModel, which is normally unset there.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                ' Before a row is assigned ItemModel is Nothing, and the getter yields Nothing.
                ' ActivityDsc_Visible then treats that as empty, because VB's = compares a Nothing
                ' string equal to "".
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' The old value is read before ChangePropertyValue runs, so PropertyModified later
            ' receives the value the field held before this assignment.
            Dim oldValue As String = Nothing
            ' An incoming Nothing is dropped entirely: no value change, no notifications and no
            ' modified flags. To blank the field a caller must assign "" instead.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.ActivityDsc
                    ' The Boolean from ChangePropertyValue gates only the notifications. The
                    ' modified flags and PropertyModified below run even when it returns False.
                    Dim push = ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc")
                    If push Then
                        RaisePropertyChanged("ActivityDsc")
                        ' ActivityDsc_Visible reads this value (Visible_Checked in View mode), so
                        ' it is re-raised together with the value to keep a bound visibility
                        ' current.
                        RaisePropertyChanged("ActivityDsc_Visible")
                    End If

                    ' Flags are set in this order: row model, parent collection, this item, then
                    ' the PropertyModified callback with the captured old value.
                    ItemModel.MarkAsModified()
                    ' The collection flag is touched only for attached items. The constructor adds
                    ' an item to the parent's VmList exactly when it is attached.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("ActivityDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Calls the UserGetLabelDsc hook with the column name. When it returns False, the label comes
    ''' from XperiosLanguage under the key "ActivityDsc", with "Activity" as the second argument.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("ActivityDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            ' Maps the user hook's verdict to a Boolean. Visible_False hides, Visible_True shows,
            ' and Visible_Checked shows except in View mode with no text. Example: Visible_Checked
            ' with ViewMode = View and ActivityDsc Nothing gives Nothing = "", which is True, so
            ' the field is hidden.
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    ' Outside View mode a Visible_Checked field is always shown, even when empty,
                    ' so it can still be typed into.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any verdict other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            Dim tooltip As String
            ' A user-defined tooltip wins. If the hook returns "" or Nothing (both pass the = ""
            ' test in VB), the fixed text "Enter ActivityDsc" is used.
            tooltip = UserDefinedToolTip("ActivityDsc")
            If tooltip = "" Then
                tooltip = "Enter ActivityDsc"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "Archive")>
    Public Property Archive() As Boolean
        Get
            ' Design mode shows the checkbox unticked.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' With no row, Archive reads False, indistinguishable from a row whose Archive is
                ' False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Archive
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            ' Boolean values cannot be Nothing, so unlike the string setters there is no value
            ' guard; only a missing ItemModel skips the assignment.
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.Archive
                Dim push = ChangePropertyValue(ItemModel.Archive, value, "Archive")
                ' Only Archive is raised, and Archive_Visible does not read the value, so there is
                ' nothing else to refresh here.
                If push Then
                    RaisePropertyChanged("Archive")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)("Archive", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim label = ""
            ' Both the language key and the second argument are "Archive".
            If UserGetLabelDsc("Archive", label) = False Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property Archive_Visible() As Boolean
        Get
            ' Visible_Checked returns True here in every view mode, because the View-mode If has
            ' no body. Only the hook's verdict can hide Archive.
            Select Case UserCodeCheckVisibility("Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property Archive_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("Archive")
            ' Falls back to "Enter Archive" when the hook supplies nothing.
            If tooltip = "" Then
                tooltip = "Enter Archive"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder reads "(FirstName Value)", which PupilFirstName also
                ' returns, so the two look identical on a designer surface.
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing first name is ignored with no side effects. Assign "" to clear it.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.DebtorFirstName
                    ' The old value captured just above goes to PropertyModified whether or not
                    ' ChangePropertyValue reports a change.
                    Dim push = ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName")
                    If push Then
                        RaisePropertyChanged("DebtorFirstName")
                        ' DebtorFirstName_Visible depends on this value in View mode, so it is
                        ' notified alongside it.
                        RaisePropertyChanged("DebtorFirstName_Visible")
                    End If

                    ItemModel.MarkAsModified()
                    ' The collection is flagged only when attached, after the row itself is
                    ' marked.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("DebtorFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim label = ""
            ' Falls back to the language key "DebtorFirstName" with "Debtor First Name" as the
            ' second argument.
            If UserGetLabelDsc("DebtorFirstName", label) = False Then
                label = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            ' Same verdict rules as the other text columns. Under Visible_Checked in View mode, an
            ' empty or missing first name hides the field.
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If DebtorFirstName = "" Then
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

    ReadOnly Property DebtorFirstName_ToolTip() As String
        Get
            Dim tooltip As String
            ' The tooltip hook is asked for "FirstName", not "DebtorFirstName".
            ' PupilFirstName_ToolTip uses the same key, so one override changes both tooltips, and
            ' both fall back to "Enter FirstName".
            tooltip = UserDefinedToolTip("FirstName")
            If tooltip = "" Then
                tooltip = "Enter FirstName"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder "(LastName Value)" is also used by PupilLastName.
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorLastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing value leaves the last name and every modified flag untouched.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.DebtorLastName
                    Dim push = ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName")
                    If push Then
                        RaisePropertyChanged("DebtorLastName")
                        ' The visibility companion is raised because its View-mode rule reads
                        ' DebtorLastName.
                        RaisePropertyChanged("DebtorLastName_Visible")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("DebtorLastName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim label = ""
            ' Label key "DebtorLastName", with "Debtor Last Name" as the second argument.
            If UserGetLabelDsc("DebtorLastName", label) = False Then
                label = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            ' Visible_Checked in View mode hides an empty last name; Edit and other modes always
            ' show it.
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If DebtorLastName = "" Then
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

    ReadOnly Property DebtorLastName_ToolTip() As String
        Get
            Dim tooltip As String
            ' Keyed on "LastName", the same key PupilLastName_ToolTip uses, so the two share any
            ' user-defined tooltip and the "Enter LastName" fallback.
            tooltip = UserDefinedToolTip("LastName")
            If tooltip = "" Then
                tooltip = "Enter LastName"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public Property LocationSection() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LocationSection Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LocationSection
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' Nothing is filtered out here, as in every string setter in this class.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.LocationSection
                    Dim push = ChangePropertyValue(ItemModel.LocationSection, value, "LocationSection")
                    ' Only LocationSection is announced. LocationSection_Visible reads this value
                    ' in View mode but gets no notification from this setter.
                    If push Then
                        RaisePropertyChanged("LocationSection")
                    End If

                    ' Marking happens even when the value was unchanged, so re-assigning the same
                    ' text still flags the row and item as modified.
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("LocationSection", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LocationSection_Label() As String
        Get
            Dim label = ""
            ' Label key "LocationSection", with "Location Section" as the second argument.
            If UserGetLabelDsc("LocationSection", label) = False Then
                label = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property LocationSection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocationSection")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode with Visible_Checked, a section of "" or Nothing
                        ' returns False, while any non-empty text such as "B" returns True.
                        If LocationSection = "" Then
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

    ReadOnly Property LocationSection_ToolTip() As String
        Get
            Dim tooltip As String
            ' Falls back to "Enter LocationSection" when the user hook returns empty.
            tooltip = UserDefinedToolTip("LocationSection")
            If tooltip = "" Then
                tooltip = "Enter LocationSection"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public Property Make() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample text for Make.
                Return "(Make Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Make
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing make is ignored; no flags are set.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.Make
                    Dim push = ChangePropertyValue(ItemModel.Make, value, "Make")
                    ' Make_Visible depends on Make in View mode but is not raised here; only Make
                    ' itself is announced.
                    If push Then
                        RaisePropertyChanged("Make")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("Make", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Make_Label() As String
        Get
            Dim label = ""
            ' Key and second argument are both "Make".
            If UserGetLabelDsc("Make", label) = False Then
                label = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property Make_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Make is hidden in View mode under Visible_Checked when it is "" or
                        ' Nothing.
                        If Make = "" Then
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

    ReadOnly Property Make_ToolTip() As String
        Get
            Dim tooltip As String
            ' The tooltip is keyed on the column name, with "Enter Make" as the fallback.
            tooltip = UserDefinedToolTip("Make")
            If tooltip = "" Then
                tooltip = "Enter Make"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public Property Model() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample text for Model.
                Return "(Model Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Model
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing model value is dropped without side effects.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.Model
                    Dim push = ChangePropertyValue(ItemModel.Model, value, "Model")
                    ' Only Model is raised. Model_Visible, which reads the value, is not notified
                    ' by this setter.
                    If push Then
                        RaisePropertyChanged("Model")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("Model", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Model_Label() As String
        Get
            Dim label = ""
            ' Key and second argument are both "Model".
            If UserGetLabelDsc("Model", label) = False Then
                label = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property Model_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Visible_Checked, an empty Model hides the field.
                        If Model = "" Then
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

    ReadOnly Property Model_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("Model")
            If tooltip = "" Then
                tooltip = "Enter Model"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The shared "(FirstName Value)" placeholder, the same one DebtorFirstName shows.
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' Nothing is ignored; assign "" to clear the pupil's first name.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.PupilFirstName
                    Dim push = ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName")
                    If push Then
                        RaisePropertyChanged("PupilFirstName")
                        ' PupilFirstName_Visible reads this value, so it is raised with it.
                        RaisePropertyChanged("PupilFirstName_Visible")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("PupilFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim label = ""
            ' Label key "PupilFirstName", with "Pupil First Name" as the second argument.
            If UserGetLabelDsc("PupilFirstName", label) = False Then
                label = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty pupil first name hides the field in View mode under
                        ' Visible_Checked.
                        If PupilFirstName = "" Then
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

    ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim tooltip As String
            ' Keyed on "FirstName" and so shared with DebtorFirstName_ToolTip.
            tooltip = UserDefinedToolTip("FirstName")
            If tooltip = "" Then
                tooltip = "Enter FirstName"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The shared "(LastName Value)" placeholder.
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilLastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing value changes nothing and sets no flags.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.PupilLastName
                    Dim push = ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName")
                    If push Then
                        RaisePropertyChanged("PupilLastName")
                        ' Raised because PupilLastName_Visible depends on this value.
                        RaisePropertyChanged("PupilLastName_Visible")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("PupilLastName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim label = ""
            ' Label key "PupilLastName", with "Pupil Last Name" as the second argument.
            If UserGetLabelDsc("PupilLastName", label) = False Then
                label = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode under Visible_Checked when the pupil last name is ""
                        ' or Nothing.
                        If PupilLastName = "" Then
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

    ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim tooltip As String
            ' Keyed on "LastName" and so shared with DebtorLastName_ToolTip.
            tooltip = UserDefinedToolTip("LastName")
            If tooltip = "" Then
                tooltip = "Enter LastName"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample text for RefID.
                Return "(RefID Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RefID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing RefID is ignored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.RefID
                    Dim push = ChangePropertyValue(ItemModel.RefID, value, "RefID")
                    ' RefID_Visible reads this value but only RefID is raised here.
                    If push Then
                        RaisePropertyChanged("RefID")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("RefID", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RefID_Label() As String
        Get
            Dim label = ""
            ' Label key "RefID", with "Ref ID" as the second argument.
            If UserGetLabelDsc("RefID", label) = False Then
                label = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property RefID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Visible_Checked, an empty RefID hides the field.
                        If RefID = "" Then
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

    ReadOnly Property RefID_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("RefID")
            If tooltip = "" Then
                tooltip = "Enter RefID"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample text for ResourceDsc.
                Return "(ResourceDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing description is dropped with no side effects.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.ResourceDsc
                    Dim push = ChangePropertyValue(ItemModel.ResourceDsc, value, "ResourceDsc")
                    ' Only ResourceDsc is announced, although ResourceDsc_Visible reads it.
                    If push Then
                        RaisePropertyChanged("ResourceDsc")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("ResourceDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceDsc_Label() As String
        Get
            Dim label = ""
            ' Label key "ResourceDsc", with "Resource" as the second argument.
            If UserGetLabelDsc("ResourceDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ResourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty descriptions are hidden in View mode under Visible_Checked.
                        If ResourceDsc = "" Then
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

    ReadOnly Property ResourceDsc_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("ResourceDsc")
            If tooltip = "" Then
                tooltip = "Enter ResourceDsc"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroup")>
    Public Property ResourceGroup() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed constant instead of reading a model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceGroup
                Else
                    ' Returning Nothing from a Guid property yields Guid's default value, not a
                    ' null, so callers cannot tell "no row" from a row holding that default.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            Dim oldValue As Guid
            ' Guid is a value type, so there is no Nothing guard on value; only a missing
            ' ItemModel skips the update.
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.ResourceGroup
                Dim push = ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup")
                ' ResourceGroup_Visible does not read the value, so only ResourceGroup is raised.
                If push Then
                    RaisePropertyChanged("ResourceGroup")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("ResourceGroup", label) = False Then
                ' Label key "ResourceGroup", with "Resource Group" as the second argument, the
                ' same text ResourceGroupDsc_Label passes.
                label = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            ' Under Visible_Checked the result is True in every view mode, since the View-mode If
            ' is empty.
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ResourceGroup_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("ResourceGroup")
            If tooltip = "" Then
                tooltip = "Enter ResourceGroup"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceGroupDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            If value IsNot Nothing Then
                ' A Nothing value is ignored, as in the other string setters.
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.ResourceGroupDsc
                    Dim push = ChangePropertyValue(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc")
                    ' ResourceGroupDsc_Visible reads this value but is not raised here.
                    If push Then
                        RaisePropertyChanged("ResourceGroupDsc")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("ResourceGroupDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim label = ""
            ' Key "ResourceGroupDsc", yet the second argument "Resource Group" matches
            ' ResourceGroup_Label's.
            If UserGetLabelDsc("ResourceGroupDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty group description hides the field in View mode under
                        ' Visible_Checked.
                        If ResourceGroupDsc = "" Then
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

    ReadOnly Property ResourceGroupDsc_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("ResourceGroupDsc")
            If tooltip = "" Then
                tooltip = "Enter ResourceGroupDsc"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceID")>
    Public Property ResourceID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceID
                Else
                    ' As with ResourceGroup, Nothing becomes the default Guid rather than a null.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            Dim oldValue As Guid
            ' No value guard: any Guid, including the default, is written when a row exists.
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.ResourceID
                Dim push = ChangePropertyValue(ItemModel.ResourceID, value, "ResourceID")
                If push Then
                    RaisePropertyChanged("ResourceID")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("ResourceID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceID_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("ResourceID", label) = False Then
                label = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ResourceID_Visible() As Boolean
        Get
            ' Visible_Checked always returns True for ResourceID, whatever the view mode.
            Select Case UserCodeCheckVisibility("ResourceID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ResourceID_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("ResourceID")
            If tooltip = "" Then
                tooltip = "Enter ResourceID"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceStatus")>
    Public Property ResourceStatus() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the literal 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceStatus
                Else
                    ' Nothing in an Integer property yields 0, so a missing row reads as status 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            Dim oldValue As Integer
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.ResourceStatus
                Dim push = ChangePropertyValue(ItemModel.ResourceStatus, value, "ResourceStatus")
                ' Only ResourceStatus is raised, although ResourceStatus_Visible reads the value.
                If push Then
                    RaisePropertyChanged("ResourceStatus")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old Integer value is passed as captured. When ItemModel was Nothing this
                ' block never runs, so no report is made.
                PropertyModified(Of Integer)("ResourceStatus", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceStatus_Label() As String
        Get
            Dim label = ""
            ' Label key "ResourceStatus", with "Resource Status" as the second argument.
            If UserGetLabelDsc("ResourceStatus", label) = False Then
                label = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ResourceStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. Example: Visible_Checked in View mode with status
                        ' 0 (or no row, which also reads 0) returns False; status 1 returns True.
                        If ResourceStatus = 0 Then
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

    ReadOnly Property ResourceStatus_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("ResourceStatus")
            If tooltip = "" Then
                tooltip = "Enter ResourceStatus"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample text for ResourceTypeDsc.
                Return "(ResourceTypeDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceTypeDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim oldValue As String = Nothing
            ' A Nothing type description is ignored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    oldValue = ItemModel.ResourceTypeDsc
                    Dim push = ChangePropertyValue(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc")
                    If push Then
                        RaisePropertyChanged("ResourceTypeDsc")
                        ' ResourceTypeDsc_Visible reads this value, so it is raised with it.
                        RaisePropertyChanged("ResourceTypeDsc_Visible")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("ResourceTypeDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("ResourceTypeDsc", label) = False Then
                ' Label key "ResourceTypeDsc", with "Resource Type" as the second argument.
                label = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return label
        End Get
    End Property

    ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty type description hides the field in View mode under
                        ' Visible_Checked.
                        If ResourceTypeDsc = "" Then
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

    ReadOnly Property ResourceTypeDsc_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("ResourceTypeDsc")
            If tooltip = "" Then
                tooltip = "Enter ResourceTypeDsc"
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "TuitionApplicant")>
    Public Property TuitionApplicant() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the model's nullable as-is when it has a value, and Nothing
                    ' otherwise, so the result is Nothing whenever no applicant is set.
                    If ItemModel.TuitionApplicant.HasValue Then
                        Return ItemModel.TuitionApplicant
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            Dim oldValue As Guid?
            ' Value may be Nothing, and that clears the applicant. Nullable setters have no
            ' Nothing filter, unlike the string setters.
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.TuitionApplicant
                Dim push = ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant")
                If push Then
                    RaisePropertyChanged("TuitionApplicant")
                    ' TuitionApplicant_Visible depends on HasValue, so it is raised with the
                    ' value.
                    RaisePropertyChanged("TuitionApplicant_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the previous nullable, which may itself be Nothing.
                PropertyModified(Of Guid?)("TuitionApplicant", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim label = ""
            ' Label key "TuitionApplicant", with "Tuition Applicant" as the second argument.
            If UserGetLabelDsc("TuitionApplicant", label) = False Then
                label = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable: ticked means an applicant is set. The getter is recomputed
    ''' from HasValue on every read.
    ''' </summary>
    Property TuitionApplicant_IsChecked() As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The prior ticked state is taken before any assignment, so PropertyModified gets the
            ' state as it was.
            Dim oldValue As Boolean = TuitionApplicant.HasValue
            ' Unticking goes through the TuitionApplicant setter, so clearing marks the row, item
            ' and (if attached) collection as modified there.
            If value = False Then
                TuitionApplicant = Nothing
            Else
                ' Ticking keeps the chosen applicant and fills in none; an empty box stays empty.
                If Not TuitionApplicant.HasValue Then TuitionApplicant = Nothing
            End If
            ' Both branches call the main setter (ticking an empty box assigns Nothing again), so
            ' the row is flagged even when nothing changed. These notifications and the Boolean
            ' PropertyModified also fire every time.
            RaisePropertyChanged("TuitionApplicant_IsChecked")
            RaisePropertyChanged("TuitionApplicant_Visible")
            PropertyModified(Of Boolean)("TuitionApplicant_IsChecked", oldValue, True)
        End Set
    End Property

    ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under Visible_Checked, no applicant hides the field;
                        ' otherwise it shows.
                        If TuitionApplicant.HasValue = False Then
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

    ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("TuitionApplicant")
            If tooltip = "" Then
                tooltip = "Enter TuitionApplicant"
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The user hook may supply the formatted text. Otherwise a set date is rendered as two-digit
    ''' day, abbreviated month name and two-digit year, and a missing date gives "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicantAssignedDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("TuitionApplicantAssignedDate", value) = False Then
                If TuitionApplicantAssignedDate.HasValue = True Then
                    ' Formatting uses the current thread's UI culture, so the month abbreviation
                    ' follows the UI language. The nullable is boxed to its underlying Date here,
                    ' because HasValue was checked first.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicantAssignedDate)
                End If
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblResource", "TuitionApplicantAssignedDate")>
    Public Property TuitionApplicantAssignedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed sample date, so the formatted text and checkbox also
                ' show a value.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.TuitionApplicantAssignedDate.HasValue Then
                        Return ItemModel.TuitionApplicantAssignedDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            ' As with TuitionApplicant, Nothing clears the date; only a missing row skips the
            ' update.
            Dim oldValue As Date?
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.TuitionApplicantAssignedDate
                Dim push = ChangePropertyValue(ItemModel.TuitionApplicantAssignedDate, value, "TuitionApplicantAssignedDate")
                If push Then
                    RaisePropertyChanged("TuitionApplicantAssignedDate")
                    ' _Formatted is derived from this date, so it must be raised with the value or
                    ' a bound display keeps the old text.
                    RaisePropertyChanged("TuitionApplicantAssignedDate_Formatted")
                    RaisePropertyChanged("TuitionApplicantAssignedDate_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old nullable date goes to PropertyModified even when the value was
                ' unchanged.
                PropertyModified(Of Date?)("TuitionApplicantAssignedDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicantAssignedDate_Label() As String
        Get
            Dim label = ""
            ' Label key "TuitionApplicantAssignedDate", with "Tuition Applicant Assigned Date" as
            ' the second argument.
            If UserGetLabelDsc("TuitionApplicantAssignedDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("TuitionApplicantAssignedDate", "Tuition Applicant Assigned Date")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Ticked means a date is present. Toggling writes through the main
    ''' TuitionApplicantAssignedDate setter, so its notifications and modified flags apply.
    ''' </summary>
    Property TuitionApplicantAssignedDate_IsChecked() As Boolean
        Get
            Return TuitionApplicantAssignedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old ticked state is captured first and passed to PropertyModified below.
            Dim oldValue As Boolean = TuitionApplicantAssignedDate.HasValue
            If value = False Then
                TuitionApplicantAssignedDate = Nothing
            Else
                ' Ticking writes today's date with the time removed by .Date, replacing any date
                ' already present. This differs from TuitionApplicant_IsChecked, which never
                ' writes a value when ticked.
                TuitionApplicantAssignedDate = Date.Now.Date
            End If
            ' These are raised on every toggle. TuitionApplicantAssignedDate_Visible may already
            ' have been raised by the main setter when the date changed.
            RaisePropertyChanged("TuitionApplicantAssignedDate_IsChecked")
            RaisePropertyChanged("TuitionApplicantAssignedDate_Visible")
            PropertyModified(Of Boolean)("TuitionApplicantAssignedDate_IsChecked", oldValue, True)
        End Set
    End Property

    ReadOnly Property TuitionApplicantAssignedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicantAssignedDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible_Checked
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing date hides the field in View mode under Visible_Checked.
                        If TuitionApplicantAssignedDate.HasValue = False Then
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

    ReadOnly Property TuitionApplicantAssignedDate_ToolTip() As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip("TuitionApplicantAssignedDate")
            If tooltip = "" Then
                tooltip = "Enter TuitionApplicantAssignedDate"
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the owning collection. It is Nothing when no collection was set, as happens
    ''' when the constructor runs in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same delegation for the container view model, with the same Nothing result when there is no
    ''' parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Public Sub New(ByVal ParentCollection As Resource_SelectBySchoolIDViewModelCollection, ByVal Attach As Boolean)
        ' In design mode neither the parent nor Attached is assigned and the item is not listed,
        ' so ParentCollection stays Nothing.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching adds this item to the parent's VmList. That is what lets the setters
            ' safely flag ParentCollection when Attached is True.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so it is
        ' already in place for both calls.
        ItemTypeDsc = "Resource_SelectBySchoolIDs"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a fresh instance on every read: a new empty collection, an attached item and a blank
    ''' model. Outside design mode that new item is also added to the new collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property Resource_SelectBySchoolIDViewModel_DesignMode() As Resource_SelectBySchoolIDViewModel
        Get
            Dim vm = New Resource_SelectBySchoolIDViewModel(New Resource_SelectBySchoolIDViewModelCollection(), True)
            Dim item = New Resource_SelectBySchoolIDModel()
            ' Writes ItemModelBase directly, which is what the ItemModel setter does, so the typed
            ' getter returns this blank row.
            vm.ItemModelBase = item
            Return vm
        End Get
    End Property

End Class
