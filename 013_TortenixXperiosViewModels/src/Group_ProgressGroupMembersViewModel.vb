' Wraps one group-member model record as a bindable list item, exposing each model field through a
' property that reads and writes ItemModel, plus companion _Label, _Visible and _ToolTip
' properties whose results base-class user hooks can override. The setters share one path: leave
' when there is no model, keep the old value, pass the new value to ChangePropertyValue, mark the
' model, this item and (when attached) the parent collection as modified, then report the edit
' through PropertyModified. Under the default visibility rule, fields are hidden only when they
' are empty and the view is in Edit_Search mode. The item reaches its parent collection through
' the base class's ParentListCollection. Outside design mode the constructor sets that collection
' and, when attaching, adds the item to the collection's VmList before initialising the item and
' building its toolbar.
Imports Tortenix.Core
Imports Tortenix.Core.Expressions
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.ViewModelConstructor
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Group_ProgressGroupMembersViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region "|   Parent Accessors   |"

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. The constructor assigns that collection
    ''' only outside design mode, so an instance built in design mode has no parent set from this
    ''' class.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Group_ProgressGroupMembersViewModelCollection

        Get
            ' Each setter reads this when Attached is True to flag the collection as modified, so
            ' an attached item needs its parent assigned before any field is edited.
            Return MyBase.ParentListCollection
        End Get

    End Property

#End Region

#Region "|   Properties   |"

#Region "|   BusinessName   |"

    ''' <summary>
    ''' Typed accessor over the base class's ItemModelBase. Every field property below reads and
    ''' writes through it: getters return an empty result when it is Nothing, and setters leave
    ''' without doing anything.
    ''' </summary>
    Public Property ItemModel As Tortenix.Xperios.Models.Group_ProgressGroupMembersModel
        Get
            ' Returns the base value as the model type, so the get and set sides both work on the
            ' same stored object.
            Return MyBase.ItemModelBase
        End Get
        Set(value As Tortenix.Xperios.Models.Group_ProgressGroupMembersModel)
            ' Stores the model in the base class. The design-mode factory at the end of the class
            ' assigns ItemModelBase directly instead of going through this setter.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute records a table name, a column name and a 128-character MaxLength. Nothing in
    ''' this class reads them or trims the value on set.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName As String
        Get
            ' The design-mode check runs before the model check, so a designer surface always
            ' shows this fixed placeholder text instead of model data.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(BusinessName Value)"
            End If

            ' Without a model the getter returns Nothing. BusinessName_Visible compares that
            ' result with "", and VB string comparison treats Nothing as equal to "", so such an
            ' item counts as blank in search mode.
            If ItemModel IsNot Nothing Then
                Return ItemModel.BusinessName
            End If

            Return Nothing

        End Get
        Set(value As String)
            ' A Nothing value is ignored rather than stored, so this setter can never clear the
            ' field to Nothing. Assigning an empty string does reach the model.
            If (value Is Nothing) Then
                Exit Property
            End If

            ' With no model loaded there is nothing to change, so no flag is set and no
            ' PropertyModified entry is written.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' The old value is read before ChangePropertyValue runs, so PropertyModified below
            ' receives the value the model held before the edit.
            Dim origValue As String = ItemModel.BusinessName

            ' PropertyChanged is raised only when ChangePropertyValue returns True, but the
            ' dirty-flag steps below run either way. Example: if the model holds "North Street"
            ' and the same text is assigned again with a False result, no PropertyChanged is
            ' raised, yet MarkAsModified still runs and Modified becomes True.
            If ChangePropertyValue(ItemModel.BusinessName, value, "BusinessName") Then RaisePropertyChanged("BusinessName")

            ' Dirty state is set at three levels: first on the model, then on the parent
            ' collection (only when this item is attached to it), then on this view model.
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' Runs last, after the model already holds the new value. It passes the field name,
            ' the value from before the edit and True to the base class.
            PropertyModified("BusinessName", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' UserGetLabelDsc is tried first. When it returns True, the text it left in sLabelDsc is
    ''' returned as it is; when it returns False, XperiosLanguage is asked for key "BusinessName",
    ''' with the English wording passed as the second argument.
    ''' </summary>
    Public ReadOnly Property BusinessName_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("BusinessName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages. The user hook can force the field hidden or shown; only
    ''' a UseDefault result falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property BusinessName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    ' In Edit_Search mode a blank field is hidden, so only filled fields appear
                    ' there. Every other view mode shows the field.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: in Edit_Search mode a BusinessName of "" or Nothing gives
                        ' False, and a BusinessName of "abc" gives True.
                        If Me.BusinessName = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

            End Select

            ' Reached only when the hook returns a value that none of the three cases above
            ' matches.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-empty tooltip from UserDefinedToolTip is used as it is. An empty one is replaced with
    ''' fixed English text, which, unlike the label fallback, is not looked up through
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property BusinessName_ToolTip As String

        Get

            Dim sToolTip As String = Me.UserDefinedToolTip("BusinessName")

            If sToolTip = "" Then
                sToolTip = "Enter BusinessName"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   BusinessTelNo   |"

    ''' <summary>
    ''' Same read/write pattern as BusinessName, with a 30-character MaxLength recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("", "BusinessTelNo", MaxLength:=30)>
    Public Property BusinessTelNo As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(BusinessTelNo Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.BusinessTelNo
            End If

            Return Nothing

        End Get
        Set(value As String)
            ' A Nothing value is dropped before the model is touched, so clearing the phone number
            ' takes an empty string.
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.BusinessTelNo

            ' Only the BusinessTelNo change notification is raised here, and only when
            ' ChangePropertyValue returns True.
            If ChangePropertyValue(ItemModel.BusinessTelNo, value, "BusinessTelNo") Then RaisePropertyChanged("BusinessTelNo")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("BusinessTelNo", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label text is looked up under key "BusinessTelNo", with "Business Tel No" as the English
    ''' wording.
    ''' </summary>
    Public ReadOnly Property BusinessTelNo_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("BusinessTelNo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property BusinessTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    ' Same search-mode rule as the other text fields. Example: Edit_Search with ""
                    ' gives False, and Add mode with "" still gives True.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        If Me.BusinessTelNo = "" Then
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

    Public ReadOnly Property BusinessTelNo_ToolTip As String

        Get

            ' The tooltip is looked up under the property's own name, and the fixed text "Enter
            ' BusinessTelNo" is used when no user tooltip exists.
            Dim sToolTip As String = Me.UserDefinedToolTip("BusinessTelNo")

            If sToolTip = "" Then
                sToolTip = "Enter BusinessTelNo"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   Debtor   |"

    ''' <summary>
    ''' Nullable Guid link stored on the group-member record. Its setter has no guard against
    ''' Nothing, so assigning Nothing empties the link.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The stored Guid is returned only when the model holds a value. An empty model value
            ' and a missing model both come back as Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            ' Unlike the string setters, this one has no check on value, so Nothing passes through
            ' to ChangePropertyValue. Debtor_IsChecked relies on that when it assigns Nothing.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' The old nullable value is kept before the change so PropertyModified receives the
            ' link as it was before the edit.
            Dim origValue As Guid? = ItemModel.Debtor

            ' A changed Guid also raises Debtor_Visible, because that property's search-mode rule
            ' tests Debtor.HasValue and bound controls need to evaluate it again.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Debtor", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label lookup for the link. The key and the English wording are both "Debtor".
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String

        Get

            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("Debtor", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return sLabelDsc

        End Get

    End Property

    ''' <summary>
    ''' Checkbox-style view of whether Debtor holds a value. The getter is Debtor.HasValue, so it
    ''' follows the link directly with no state of its own.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean

        Get
            Return Debtor.HasValue

        End Get

        Set(value As Boolean)

            ' The old checked state is read before the assignment below. That assignment goes
            ' through the Debtor setter, so it also marks the model, this item and an attached
            ' parent collection as modified.
            Dim origValue As Boolean = Debtor.HasValue

            If value = False Then
                Debtor = Nothing
            Else
                Debtor = Nothing
            End If

            ' Both notifications are raised on every call, even when Debtor was already empty and
            ' the Debtor setter raised nothing.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")

            ' Writes its own entry under the _IsChecked name with the old Boolean, in addition to
            ' the Debtor entry the setter has already written.
            PropertyModified("Debtor_IsChecked", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Uses the same hook-then-mode structure as the text fields, but its search-mode test is
    ''' HasValue rather than a comparison with "".
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with no Debtor gives False, and Edit_Search with
                        ' any Guid set gives True. Outside Edit_Search the result is True either
                        ' way.
                        If Me.Debtor.HasValue = False Then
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

    Public ReadOnly Property Debtor_ToolTip As String

        Get

            ' Looked up under "Debtor"; "Enter Debtor" is used when no user tooltip text comes
            ' back.
            Dim sToolTip As String = Me.UserDefinedToolTip("Debtor")

            If sToolTip = "" Then
                sToolTip = "Enter Debtor"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   DebtorEmail   |"

    ''' <summary>
    ''' Text field with a 100-character MaxLength recorded on the attribute. The design-mode
    ''' placeholder and the tooltip key below use the shorter name Email.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public Property DebtorEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returns the model's DebtorEmail as stored. No formatting or trimming happens on
                ' read.
                Return ItemModel.DebtorEmail
            End If

            Return Nothing

        End Get
        Set(value As String)
            ' A Nothing value is dropped, as in the other string setters, so the address can only
            ' be cleared by assigning "".
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.DebtorEmail

            ' The notification and the PropertyModified entry below both use the full name
            ' "DebtorEmail", which bindings must use to see the change.
            If ChangePropertyValue(ItemModel.DebtorEmail, value, "DebtorEmail") Then RaisePropertyChanged("DebtorEmail")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("DebtorEmail", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "DebtorEmail", with "Debtor Email" as the English wording.
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("DebtorEmail", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' In Edit_Search mode an item with no email, whether "" or Nothing, hides
                        ' this field.
                        If Me.DebtorEmail = "" Then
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

    Public ReadOnly Property DebtorEmail_ToolTip As String

        Get

            ' The tooltip is looked up under "Email" rather than "DebtorEmail", so a user tooltip
            ' defined under "Email" appears here, and the fixed fallback reads "Enter Email".
            Dim sToolTip As String = Me.UserDefinedToolTip("Email")

            If sToolTip = "" Then
                sToolTip = "Enter Email"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   DebtorFirstName   |"

    ''' <summary>
    ''' Text field with a 30-character MaxLength on the attribute. It is backed by
    ''' ItemModel.DebtorFirstName, a separate model field from FirstName further down.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            End If

            Return Nothing

        End Get
        Set(value As String)
            ' As in every string setter, a Nothing value leaves the model unchanged and writes no
            ' PropertyModified entry.
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.DebtorFirstName

            ' Notification name and model field both use the Debtor prefix, while the design-mode
            ' placeholder and tooltip key drop it.
            If ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then RaisePropertyChanged("DebtorFirstName")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("DebtorFirstName", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "DebtorFirstName", with "Debtor First Name" as the English wording.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("DebtorFirstName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        If Me.DebtorFirstName = "" Then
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

    Public ReadOnly Property DebtorFirstName_ToolTip As String

        Get

            ' The tooltip key "FirstName" is the same one FirstName_ToolTip uses, so a user
            ' tooltip under that key appears on both DebtorFirstName and FirstName.
            Dim sToolTip As String = Me.UserDefinedToolTip("FirstName")

            If sToolTip = "" Then
                sToolTip = "Enter FirstName"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   DebtorLastName   |"

    ''' <summary>
    ''' Text field with a 30-character MaxLength on the attribute, backed by
    ''' ItemModel.DebtorLastName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            End If

            Return Nothing

        End Get
        Set(value As String)
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' The old surname is kept so the PropertyModified call at the end of the setter can
            ' report both the before and after state.
            Dim origValue As String = ItemModel.DebtorLastName

            If ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName") Then RaisePropertyChanged("DebtorLastName")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("DebtorLastName", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "DebtorLastName", with "Debtor Last Name" as the English wording.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("DebtorLastName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with surname "" hides the field, and a surname of
                        ' "abc" shows it.
                        If Me.DebtorLastName = "" Then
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

    Public ReadOnly Property DebtorLastName_ToolTip As String

        Get

            ' The tooltip is looked up under "LastName", not the property's full name. The fixed
            ' fallback is "Enter LastName".
            Dim sToolTip As String = Me.UserDefinedToolTip("LastName")

            If sToolTip = "" Then
                sToolTip = "Enter LastName"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   DebtorTitle   |"

    ''' <summary>
    ''' The shortest text field in the class: the attribute records a MaxLength of 10.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorTitle
            End If

            Return Nothing

        End Get
        Set(value As String)
            ' A Nothing value returns early, before the model check, so no modified flag is
            ' touched.
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.DebtorTitle

            If ChangePropertyValue(ItemModel.DebtorTitle, value, "DebtorTitle") Then RaisePropertyChanged("DebtorTitle")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("DebtorTitle", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "DebtorTitle", with "Debtor Title" as the English wording.
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("DebtorTitle", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        If Me.DebtorTitle = "" Then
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

    Public ReadOnly Property DebtorTitle_ToolTip As String

        Get

            ' The tooltip is looked up under "Title"; the fixed fallback is "Enter Title".
            Dim sToolTip As String = Me.UserDefinedToolTip("Title")

            If sToolTip = "" Then
                sToolTip = "Enter Title"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   FirstName   |"

    ''' <summary>
    ''' Text field with a 30-character MaxLength, backed by ItemModel.FirstName. This field is
    ''' distinct from DebtorFirstName even though the two share a tooltip key.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            End If

            Return Nothing

        End Get
        Set(value As String)
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.FirstName

            ' Raises only "FirstName" on a change. DebtorFirstName is not notified, because it
            ' reads a different model field.
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("FirstName", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "FirstName", with "First Name" as the English wording.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("FirstName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with FirstName "" gives False, and Edit mode with
                        ' FirstName "" gives True.
                        If Me.FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String

        Get

            Dim sToolTip As String = Me.UserDefinedToolTip("FirstName")

            If sToolTip = "" Then
                sToolTip = "Enter FirstName"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   FromEmail   |"

    ''' <summary>
    ''' Text field with a 128-character MaxLength on the attribute. It uses the same setter pattern
    ''' as the other text fields.
    ''' </summary>
    <VSEditor("", "FromEmail", MaxLength:=128)>
    Public Property FromEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.FromEmail
            End If

            Return Nothing

        End Get
        Set(value As String)
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.FromEmail

            ' The notification is raised only when ChangePropertyValue returns True. The flags and
            ' the PropertyModified entry below do not depend on that result.
            If ChangePropertyValue(ItemModel.FromEmail, value, "FromEmail") Then RaisePropertyChanged("FromEmail")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("FromEmail", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "FromEmail", with "From Email" as the English wording.
    ''' </summary>
    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("FromEmail", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        If Me.FromEmail = "" Then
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

    Public ReadOnly Property FromEmail_ToolTip As String

        Get

            ' The tooltip is looked up under "FromEmail"; "Enter FromEmail" is used when the
            ' lookup returns an empty string.
            Dim sToolTip As String = Me.UserDefinedToolTip("FromEmail")

            If sToolTip = "" Then
                sToolTip = "Enter FromEmail"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   GroupDsc   |"

    ''' <summary>
    ''' Text field with a 100-character MaxLength on the attribute, backed by ItemModel.GroupDsc.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public Property GroupDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupDsc
            End If

            Return Nothing

        End Get
        Set(value As String)
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.GroupDsc

            ' The value is written through ChangePropertyValue like every other field here. No
            ' other property is notified when the description changes.
            If ChangePropertyValue(ItemModel.GroupDsc, value, "GroupDsc") Then RaisePropertyChanged("GroupDsc")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("GroupDsc", origValue, True)

        End Set

    End Property

    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("GroupDsc", sLabelDsc) = False Then
                ' The English wording passed for this label is "Group" rather than a spaced form
                ' of the key.
                sLabelDsc = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with no group description hides the field, and any
                        ' text shows it.
                        If Me.GroupDsc = "" Then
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

    Public ReadOnly Property GroupDsc_ToolTip As String

        Get

            Dim sToolTip As String = Me.UserDefinedToolTip("GroupDsc")

            If sToolTip = "" Then
                sToolTip = "Enter GroupDsc"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   GroupMemberID   |"

    ''' <summary>
    ''' Non-nullable Guid key of the group-member record. Its getter falls back to Nothing, which VB
    ''' converts to the Guid type's default value instead of a null.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupMemberID")>
    Public Property GroupMemberID As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupMemberID
            End If

            Return Nothing

        End Get
        Set(value As Guid)

            ' There is no check on value here, because a non-nullable Guid parameter cannot be
            ' Nothing. Only a missing model stops the write.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As Guid = ItemModel.GroupMemberID

            ' Changing the record key goes through the same dirty-flag path as any other field.
            ' Nothing here rejects a change to an existing member's key.
            If ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then RaisePropertyChanged("GroupMemberID")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("GroupMemberID", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "GroupMemberID", with "Group Member ID" as the English wording.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Label As String

        Get

            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("GroupMemberID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If

            Return sLabelDsc

        End Get

    End Property

    ''' <summary>
    ''' Unlike the other non-Boolean fields, this one has no emptiness test in Edit_Search mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    ' The inner Select lists Edit_Search, Add and Edit, but every branch and the
                    ' statement after it return True, so under UseDefault the field is visible in
                    ' every view mode.
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit_Search
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                    End Select

                    Return True

            End Select

            Return False

        End Get

    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String

        Get

            ' The tooltip is looked up under "GroupMemberID"; "Enter GroupMemberID" is the fixed
            ' fallback.
            Dim sToolTip As String = Me.UserDefinedToolTip("GroupMemberID")

            If sToolTip = "" Then
                sToolTip = "Enter GroupMemberID"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   ProgressPupilsDiscountsReApply   |"

    ''' <summary>
    ''' Boolean flag exposed under this name but stored in the model's
    ''' ProgressActivitiesDiscountsReApply field.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public Property ProgressPupilsDiscountsReApply As Boolean
        Get
            ' In design mode the flag reads False, matching the value returned when no model is
            ' loaded.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                ' Reads the model field with a different name. The view-model name and the model
                ' field name are not the same here.
                Return ItemModel.ProgressActivitiesDiscountsReApply
            End If

            Return False

        End Get
        Set(value As Boolean)

            ' A Boolean cannot be Nothing, so the only early exit is a missing model.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As Boolean = ItemModel.ProgressActivitiesDiscountsReApply

            ' The notification and the PropertyModified entry use the view-model name, while the
            ' value itself is written to ProgressActivitiesDiscountsReApply on the model.
            If ChangePropertyValue(ItemModel.ProgressActivitiesDiscountsReApply, value, "ProgressPupilsDiscountsReApply") Then RaisePropertyChanged("ProgressPupilsDiscountsReApply")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("ProgressPupilsDiscountsReApply", origValue, True)

        End Set

    End Property

    Public ReadOnly Property ProgressPupilsDiscountsReApply_Label As String

        Get

            Dim sLabelDsc As String = ""

            ' Label key "ProgressPupilsDiscountsReApply", with "Progress Pupils Discounts Re
            ' Apply" as the English wording.
            If UserGetLabelDsc("ProgressPupilsDiscountsReApply", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If

            Return sLabelDsc

        End Get

    End Property

    Public ReadOnly Property ProgressPupilsDiscountsReApply_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    ' As with GroupMemberID, every view mode returns True under UseDefault, so a
                    ' False flag is never hidden in search mode.
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit_Search
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                    End Select

                    Return True

            End Select

            Return False

        End Get

    End Property

    Public ReadOnly Property ProgressPupilsDiscountsReApply_ToolTip As String

        Get

            ' The tooltip is looked up under the property's own name; "Enter
            ' ProgressPupilsDiscountsReApply" is the fixed fallback.
            Dim sToolTip As String = Me.UserDefinedToolTip("ProgressPupilsDiscountsReApply")

            If sToolTip = "" Then
                sToolTip = "Enter ProgressPupilsDiscountsReApply"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   PupilID   |"

    ''' <summary>
    ''' Nullable Guid link to a pupil. Empty values read back as Nothing, and the setter accepts
    ''' Nothing so the link can be cleared.
    ''' </summary>
    <VSEditor("tblGroupMember", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' The stored value is returned only when HasValue is True. Every other path,
                ' including a missing model, ends at Return Nothing below.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As Guid? = ItemModel.PupilID

            ' A change also raises PupilID_Visible, because the search-mode visibility of this
            ' field depends on whether a pupil is linked.
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
                RaisePropertyChanged("PupilID_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("PupilID", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "PupilID", with "Pupil ID" as the English wording.
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String

        Get

            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("PupilID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return sLabelDsc

        End Get

    End Property

    ''' <summary>
    ''' Checkbox-style view of whether a pupil is linked. Reading it has no side effects.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean

        Get
            Return PupilID.HasValue

        End Get

        Set(value As Boolean)

            ' The old checked state is kept first, because the assignment below goes through the
            ' PupilID setter, which changes the model and raises its own notifications.
            Dim origValue As Boolean = PupilID.HasValue

            If value = False Then
                PupilID = Nothing
            Else
                PupilID = Nothing
            End If

            ' Raised on every call, regardless of whether the PupilID setter found a change.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")

            PropertyModified("PupilID_IsChecked", origValue, True)

        End Set

    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with no linked pupil gives False, and any linked
                        ' pupil gives True.
                        If Me.PupilID.HasValue = False Then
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

    Public ReadOnly Property PupilID_ToolTip As String

        Get

            ' The tooltip is looked up under "PupilID"; "Enter PupilID" is used when the lookup
            ' returns an empty string.
            Dim sToolTip As String = Me.UserDefinedToolTip("PupilID")

            If sToolTip = "" Then
                sToolTip = "Enter PupilID"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   PupilSchoolYear   |"

    ''' <summary>
    ''' Nullable integer field on the model. Unlike the Guid fields, its design-mode placeholder is
    ''' the number 1.
    ''' </summary>
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear As Integer?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                ' The value is returned only when the model holds a year, so a year of 0 comes
                ' back as 0 and an empty year comes back as Nothing.
                If ItemModel.PupilSchoolYear.HasValue Then
                    Return ItemModel.PupilSchoolYear
                End If
            End If

            Return Nothing
        End Get
        Set(value As Integer?)

            ' Nothing passes through to ChangePropertyValue, which is how
            ' PupilSchoolYear_IsChecked clears the year.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As Integer? = ItemModel.PupilSchoolYear

            ' A changed year also raises PupilSchoolYear_Visible, whose search-mode test depends
            ' on the year.
            If ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                RaisePropertyChanged("PupilSchoolYear")
                RaisePropertyChanged("PupilSchoolYear_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("PupilSchoolYear", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Label key "PupilSchoolYear", with "Pupil School Year" as the English wording.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_Label As String

        Get

            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("PupilSchoolYear", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If

            Return sLabelDsc

        End Get

    End Property

    ''' <summary>
    ''' True when a year is set, including a year of 0, while PupilSchoolYear_Visible treats 0 as
    ''' blank.
    ''' </summary>
    Public Property PupilSchoolYear_IsChecked As Boolean

        Get
            Return PupilSchoolYear.HasValue

        End Get

        Set(value As Boolean)

            ' The old state is kept before any change. Unchecking clears the year through the
            ' PupilSchoolYear setter, and checking leaves any current year as it is.
            Dim origValue As Boolean = PupilSchoolYear.HasValue

            If value = False Then
                PupilSchoolYear = Nothing
            End If

            ' Both notifications are raised even when checking the box left the year unchanged.
            RaisePropertyChanged("PupilSchoolYear_IsChecked")
            RaisePropertyChanged("PupilSchoolYear_Visible")

            PropertyModified("PupilSchoolYear_IsChecked", origValue, True)

        End Set

    End Property

    ''' <summary>
    ''' Same hook-then-mode structure as the other _Visible properties, but the search-mode test is
    ''' numeric. Example: Edit_Search with year 7 gives True, and Add mode with no year still gives
    ''' True.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' An empty school year reads as 0 here, so both an empty year and a
                        ' stored year of 0 hide the field in search mode.
                        If Me.PupilSchoolYear.GetValueOrDefault() = 0 Then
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

            ' The tooltip is looked up under "PupilSchoolYear"; "Enter PupilSchoolYear" is the
            ' fixed fallback.
            Dim sToolTip As String = Me.UserDefinedToolTip("PupilSchoolYear")

            If sToolTip = "" Then
                sToolTip = "Enter PupilSchoolYear"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   Remission   |"

    ''' <summary>
    ''' Nullable Guid link stored on the group-member record. It follows the same read and write
    ''' rules as Debtor and Subsidy.
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public Property Remission As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As Guid? = ItemModel.Remission

            ' A change also raises Remission_Visible, because that property's search-mode rule
            ' depends on Remission.HasValue.
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                RaisePropertyChanged("Remission")
                RaisePropertyChanged("Remission_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Remission", origValue, True)

        End Set

    End Property

    Public ReadOnly Property Remission_Label As String

        Get

            Dim sLabelDsc As String = ""

            ' Label key and English wording are both "Remission".
            If UserGetLabelDsc("Remission", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return sLabelDsc

        End Get

    End Property

    ''' <summary>
    ''' Checkbox-style view of whether Remission holds a value, read directly from
    ''' Remission.HasValue.
    ''' </summary>
    Public Property Remission_IsChecked As Boolean

        Get
            Return Remission.HasValue

        End Get

        Set(value As Boolean)

            ' The old checked state is kept before the assignment below, which runs the full
            ' Remission setter, including its dirty flags and PropertyModified entry.
            Dim origValue As Boolean = Remission.HasValue

            If value = False Then
                Remission = Nothing
            Else
                Remission = Nothing
            End If

            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")

            ' Writes a second, separate PropertyModified entry under Remission_IsChecked with the
            ' old Boolean.
            PropertyModified("Remission_IsChecked", origValue, True)

        End Set

    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with no remission linked hides the field, and a
                        ' linked Guid shows it.
                        If Me.Remission.HasValue = False Then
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

    Public ReadOnly Property Remission_ToolTip As String

        Get

            ' The tooltip is looked up under "Remission"; "Enter Remission" is the fixed fallback.
            Dim sToolTip As String = Me.UserDefinedToolTip("Remission")

            If sToolTip = "" Then
                sToolTip = "Enter Remission"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   ReplyEmail   |"

    ''' <summary>
    ''' Text field with a 128-character MaxLength on the attribute. It uses the same setter pattern
    ''' as FromEmail.
    ''' </summary>
    <VSEditor("", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ReplyEmail
            End If

            Return Nothing

        End Get
        Set(value As String)
            ' A Nothing value is ignored, so clearing the reply address takes an empty string.
            If (value Is Nothing) Then
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As String = ItemModel.ReplyEmail

            ' Only "ReplyEmail" is raised on a change. The other email properties read different
            ' model fields and are not notified.
            If ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail") Then RaisePropertyChanged("ReplyEmail")

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("ReplyEmail", origValue, True)

        End Set

    End Property

    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("ReplyEmail", sLabelDsc) = False Then
                ' Label key "ReplyEmail", with "Reply Email" as the English wording.
                sLabelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with no reply address gives False, and any text
                        ' gives True.
                        If Me.ReplyEmail = "" Then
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

    Public ReadOnly Property ReplyEmail_ToolTip As String

        Get

            Dim sToolTip As String = Me.UserDefinedToolTip("ReplyEmail")

            If sToolTip = "" Then
                sToolTip = "Enter ReplyEmail"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   Subsidy   |"

    ''' <summary>
    ''' Nullable Guid link stored on the group-member record. Its IsChecked companion below works
    ''' the same way as Debtor's and Remission's.
    ''' </summary>
    <VSEditor("tblGroupMember", "Subsidy")>
    Public Property Subsidy As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.Subsidy.HasValue Then
                    Return ItemModel.Subsidy
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim origValue As Guid? = ItemModel.Subsidy

            ' A change also raises Subsidy_Visible, so bound controls evaluate its HasValue-based
            ' search-mode rule again.
            If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
                RaisePropertyChanged("Subsidy")
                RaisePropertyChanged("Subsidy_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Subsidy", origValue, True)

        End Set

    End Property

    Public ReadOnly Property Subsidy_Label As String

        Get

            Dim sLabelDsc As String = ""

            ' Label key and English wording are both "Subsidy".
            If UserGetLabelDsc("Subsidy", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return sLabelDsc

        End Get

    End Property

    Public Property Subsidy_IsChecked As Boolean

        Get
            Return Subsidy.HasValue

        End Get

        Set(value As Boolean)

            ' The old checked state is read before the assignment below runs the Subsidy setter.
            Dim origValue As Boolean = Subsidy.HasValue

            If value = False Then
                Subsidy = Nothing
            Else
                Subsidy = Nothing
            End If

            ' Raised on every call, not only when the Subsidy setter found a change.
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")

            PropertyModified("Subsidy_IsChecked", origValue, True)

        End Set

    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit_Search Then

                        ' Example: Edit_Search with no subsidy linked gives False, and any Guid
                        ' gives True.
                        If Me.Subsidy.HasValue = False Then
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

    Public ReadOnly Property Subsidy_ToolTip As String

        Get

            ' The tooltip is looked up under "Subsidy"; "Enter Subsidy" is used when the lookup
            ' returns an empty string.
            Dim sToolTip As String = Me.UserDefinedToolTip("Subsidy")

            If sToolTip = "" Then
                sToolTip = "Enter Subsidy"
            End If

            Return sToolTip

        End Get

    End Property

#End Region

#Region "|   Parent Accessors   |"

    ''' <summary>
    ''' Passes the parent collection's ParentUpdateableViewModel through unchanged. With no parent
    ''' collection it returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' The parent is read once into a local variable, so the Nothing check and the use
            ' below work on the same reference.
            Dim ParentCollection_ As Group_ProgressGroupMembersViewModelCollection = Me.ParentCollection
            If ParentCollection_ Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection_.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same null-checked pass-through as ParentUpdateableViewModel, but for the collection's
    ''' ParentContainerViewModel.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            Dim ParentCollection_ As Group_ProgressGroupMembersViewModelCollection = Me.ParentCollection
            If ParentCollection_ Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection_.ParentContainerViewModel
        End Get
    End Property

#End Region

#End Region

#Region "|   Constructor   |"

    ''' <summary>
    ''' Attach controls whether the item joins the collection's VmList and whether its setters later
    ''' flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As Group_ProgressGroupMembersViewModelCollection, Attach As Boolean)

        ' In design mode the parent and the Attached flag are not set, and nothing is added to any
        ' list. Only the initialisation steps after this block run.
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then

            MyBase.ParentListCollection = ParentCollection

            ' Stored before the list is touched. Every setter reads this flag to decide whether to
            ' set ParentCollection.Modified.
            MyBase.Attached = Attach

            'we do not have a SelectedItem yet but we also do want changes to the collections to update selected values (are we selected, then we are the selected item)
            If Attach Then
                ' Runs after ParentListCollection is assigned, because ParentCollection reads it.
                ' If Attach is True and the collection is Nothing, this line throws.
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If

        ' The description is set before InitialiseViewModel and DefineMenuToolBar run, in both
        ' design and run-time modes.
        ItemTypeDsc = "Group_ProgressGroupMemberss"

        ' Runs before the toolbar is defined, after the parent link and the Attached flag are in
        ' place (outside design mode).
        InitialiseViewModel()

        'set up the menu buttons
        DefineMenuToolBar()

    End Sub

#End Region

#Region "|   Design Mode   |"

    ''' <summary>
    ''' Factory for a designer instance. It builds the item against a fresh empty collection and
    ''' gives it an empty model, so getters that pass the design-mode check read model fields
    ''' instead of returning Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Group_ProgressGroupMembersViewModel_DesignMode As Group_ProgressGroupMembersViewModel
        Get
            ' Passes True for Attach, but while IsDesignMode is True the constructor skips both
            ' the parent assignment and the VmList addition.
            Dim vm As New Group_ProgressGroupMembersViewModel(New Group_ProgressGroupMembersViewModelCollection(), True)
            Dim model As New Tortenix.Xperios.Models.Group_ProgressGroupMembersModel()
            ' Sets the base ItemModelBase directly. This runs no setter logic and sets no modified
            ' flags.
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

#End Region

End Class
