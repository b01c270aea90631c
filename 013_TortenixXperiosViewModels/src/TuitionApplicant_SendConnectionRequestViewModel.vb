' Presents one send-connection-request record as a list-item view model, with each field of the
' item model exposed as a value property plus matching label, visibility and tooltip properties
' for the UI. Getters return placeholder text in design mode and Nothing when no item model is
' set. Setters push the value into the model through ChangePropertyValue, raise a change
' notification if that call reports a change, then flag the model, this item and (when attached)
' the parent collection as modified before reporting the old value through PropertyModified.
' Outside design mode the constructor links the item to its collection and, when Attach is True,
' adds it to that collection's VmList. Parent updateable and container view models are reached
' only through that collection.
#Region "Imports statements"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

#End Region


''' <summary>
''' Holds no state of its own; every value lives in the model stored in ItemModelBase, and the
''' parent link lives in ParentListCollection, both kept by the base class.
''' </summary>
Public Class TuitionApplicant_SendConnectionRequestViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. CType passes Nothing through, so this
    ''' is Nothing for an item built in design mode, where the constructor never sets the
    ''' collection; a collection of any other type would throw InvalidCastException here.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_SendConnectionRequestViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, TuitionApplicant_SendConnectionRequestViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase, so the getter throws InvalidCastException if the base
    ''' holds a model of another type. Assigning this does not raise change notifications or mark
    ''' anything modified, unlike the field setters below.
    ''' </summary>
    Public Property ItemModel As TuitionApplicant_SendConnectionRequestModel
        Get
            Return CType(Me.ItemModelBase, TuitionApplicant_SendConnectionRequestModel)
        End Get
        Set(value As TuitionApplicant_SendConnectionRequestModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region " Model Property accessors "

    ''' <summary>
    ''' Pattern shared by every string field below: read straight from ItemModel, write through
    ''' ChangePropertyValue and then record the edit. Its label, visibility and tooltip companions
    ''' use the same "ActivityPlanDsc" key, which is how the user override hooks and the language
    ''' lookup find entries for this field.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' Design-time rendering shows the literal placeholder whether or not a model is
            ' attached, so layouts can be previewed without data.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ActivityPlanDsc Value)"
            Else
                ' With no model attached the field reads as Nothing; because VB treats Nothing =
                ' "" as True, the visibility check below treats this the same as an empty value.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ActivityPlanDsc
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely: the model is left as it was, no event is raised
            ' and nothing is flagged modified. To clear the field, assign "" instead.
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    ' Captured before ChangePropertyValue runs, so PropertyModified below receives
                    ' the value as it was before this assignment rather than the new one.
                    Dim OldValue As String = ItemModel.ActivityPlanDsc
                    ' The notification is raised only when ChangePropertyValue returns True, but
                    ' the steps after this If run in either case.
                    If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                        MyBase.RaisePropertyChanged("ActivityPlanDsc")
                    End If
                    ' Runs even when the value was unchanged. Example: assigning "Plan A" when the
                    ' field already holds "Plan A" raises no PropertyChanged event, yet the model,
                    ' this item and an attached parent collection are still flagged modified.
                    Me.ItemModel.MarkAsModified()
                    ' Only an attached item raises its collection's Modified flag; a detached
                    ' item, such as one created with Attach False, leaves the collection
                    ' unchanged.
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' Called last, after the model, item and collection flags are set, so anything
                    ' it triggers sees the updated state; it receives the old value captured
                    ' above.
                    Me.PropertyModified(Of String)("ActivityPlanDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim strTemp As String = ""
            ' The user override hook is asked first; only when it returns False is the label
            ' fetched from GetLanguageString, keyed by the field name with "Activity Plan" as its
            ' second argument.
            If (Me.UserGetLabelDsc("ActivityPlanDsc", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' The user hook's result decides first: AlwaysHide and AlwaysShow are final,
            ' UseDefault falls through to the built-in rule, and any other value hides the field.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Under the default rule an empty field is hidden only while browsing.
                        ' Example: in Browse mode with ActivityPlanDsc Nothing or "", the field is
                        ' hidden; with "Plan A", it is shown.
                        If ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Every view mode other than Browse shows the field, even when empty, so it
                    ' stays available for entry.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' An empty or Nothing result from UserDefinedToolTip (VB's = treats both alike) falls
            ' back to the fixed "Enter ActivityPlanDsc" text.
            Dim strTemp As String = UserDefinedToolTip("ActivityPlanDsc")
            If strTemp = "" Then strTemp = "Enter ActivityPlanDsc"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read/write steps as ActivityPlanDsc, with its own "BusinessName" key for
    ''' the override hooks and the language lookup.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(BusinessName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.BusinessName
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.BusinessName
                    ' Example: changing BusinessName from "Acme" to "Acme Ltd" raises
                    ' PropertyChanged for "BusinessName" and reports "Acme" to PropertyModified as
                    ' the old value.
                    If Me.ChangePropertyValue(Me.ItemModel.BusinessName, value, "BusinessName") Then
                        MyBase.RaisePropertyChanged("BusinessName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("BusinessName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BusinessName_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("BusinessName", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property BusinessName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Because of VB string comparison, a model value of Nothing counts as
                        ' equal to "", so a missing business name is hidden in Browse mode just
                        ' like an empty one.
                        If BusinessName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessName_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("BusinessName")
            If strTemp = "" Then strTemp = "Enter BusinessName"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same pattern again; the first attribute argument is empty here, whereas most fields above
    ''' name a table.
    ''' </summary>
    <VSEditor("", "BusinessTelNo", MaxLength:=30)>
    Public Property BusinessTelNo As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(BusinessTelNo Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.BusinessTelNo
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.BusinessTelNo
                    If Me.ChangePropertyValue(Me.ItemModel.BusinessTelNo, value, "BusinessTelNo") Then
                        MyBase.RaisePropertyChanged("BusinessTelNo")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("BusinessTelNo", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BusinessTelNo_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("BusinessTelNo", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property BusinessTelNo_Visible As Boolean
        Get
            ' Example: with UseDefault, ViewMode Browse and BusinessTelNo "", this returns False;
            ' the same empty value in any other view mode returns True.
            Select Case UserCodeCheckVisibility("BusinessTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If BusinessTelNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessTelNo_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("BusinessTelNo")
            ' Fallback text is built from the raw property name, not from the label, so it reads
            ' "Enter BusinessTelNo" whatever BusinessTelNo_Label returns.
            If strTemp = "" Then strTemp = "Enter BusinessTelNo"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same read/write pattern; setting Nothing is ignored, like every string setter in this class.
    ''' </summary>
    <VSEditor("", "FromEmail", MaxLength:=128)>
    Public Property FromEmail As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(FromEmail Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.FromEmail
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.FromEmail
                    If Me.ChangePropertyValue(Me.ItemModel.FromEmail, value, "FromEmail") Then
                        MyBase.RaisePropertyChanged("FromEmail")
                    End If
                    Me.ItemModel.MarkAsModified()
                    ' ParentCollection is used only when Attached is True, which keeps a detached
                    ' item from writing its Modified flag into a collection it is not a member of.
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("FromEmail", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("FromEmail", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If FromEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("FromEmail")
            If strTemp = "" Then strTemp = "Enter FromEmail"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same pattern; this is the only field here declared with a MaxLength of 200.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ParentGuardianEmail", MaxLength:=200)>
    Public Property ParentGuardianEmail As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ParentGuardianEmail Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ParentGuardianEmail
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.ParentGuardianEmail
                    If Me.ChangePropertyValue(Me.ItemModel.ParentGuardianEmail, value, "ParentGuardianEmail") Then
                        MyBase.RaisePropertyChanged("ParentGuardianEmail")
                    End If
                    Me.ItemModel.MarkAsModified()
                    ' Example: for an item built with Attach False, changing ParentGuardianEmail
                    ' sets this item's Modified and marks the model modified, but the collection's
                    ' Modified flag is left as it was.
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("ParentGuardianEmail", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ParentGuardianEmail_Label As String
        Get
            Dim strTemp As String = ""
            ' If the hook supplies no label, the key "ParentGuardianEmail" and the text "Parent
            ' Guardian Email" go to GetLanguageString.
            If (Me.UserGetLabelDsc("ParentGuardianEmail", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ParentGuardianEmail", "Parent Guardian Email")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property ParentGuardianEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentGuardianEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If ParentGuardianEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ParentGuardianEmail_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("ParentGuardianEmail")
            If strTemp = "" Then strTemp = "Enter ParentGuardianEmail"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same pattern; edits flow through ChangePropertyValue and PropertyModified with the key
    ''' "PupilFirstName".
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(PupilFirstName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.PupilFirstName
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.PupilFirstName
                    If Me.ChangePropertyValue(Me.ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        MyBase.RaisePropertyChanged("PupilFirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("PupilFirstName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim strTemp As String = ""
            ' Example: when UserGetLabelDsc returns False for "PupilFirstName", the label comes
            ' from GetLanguageString("PupilFirstName", "Pupil First Name").
            If (Me.UserGetLabelDsc("PupilFirstName", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If PupilFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("PupilFirstName")
            If strTemp = "" Then strTemp = "Enter PupilFirstName"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as PupilFirstName, keyed "PupilLastName".
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(PupilLastName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.PupilLastName
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.PupilLastName
                    If Me.ChangePropertyValue(Me.ItemModel.PupilLastName, value, "PupilLastName") Then
                        MyBase.RaisePropertyChanged("PupilLastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("PupilLastName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("PupilLastName", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A last name that is Nothing or "" is hidden only in Browse mode under
                        ' UseDefault; AlwaysShow from the hook overrides this rule.
                        If PupilLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("PupilLastName")
            If strTemp = "" Then strTemp = "Enter PupilLastName"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same pattern; like BusinessTelNo and FromEmail, its first attribute argument is empty.
    ''' </summary>
    <VSEditor("", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ReplyEmail Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ReplyEmail
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.ReplyEmail
                    If Me.ChangePropertyValue(Me.ItemModel.ReplyEmail, value, "ReplyEmail") Then
                        MyBase.RaisePropertyChanged("ReplyEmail")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("ReplyEmail", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("ReplyEmail", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("ReplyEmail")
            ' Example: if UserDefinedToolTip("ReplyEmail") returns "", the tooltip becomes "Enter
            ' ReplyEmail"; any non-empty override is returned unchanged.
            If strTemp = "" Then strTemp = "Enter ReplyEmail"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Same pattern, keyed "SchoolName" in the hooks, change notification and PropertyModified.
    ''' </summary>
    <VSEditor("tblContact", "SchoolName", MaxLength:=100)>
    Public Property SchoolName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ContactName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.SchoolName
            End If
        End Get
        Set(ByVal value As String)
            If (value IsNot Nothing) Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.SchoolName
                    If Me.ChangePropertyValue(Me.ItemModel.SchoolName, value, "SchoolName") Then
                        MyBase.RaisePropertyChanged("SchoolName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("SchoolName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolName_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("SchoolName", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If SchoolName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolName_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("SchoolName")
            If strTemp = "" Then strTemp = "Enter SchoolName"
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Guid counterpart of the string fields. Guid is a value type, so the setter has no Nothing
    ''' guard and every assignment, including Guid.Empty, reaches the model.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As System.Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returning Nothing from a Guid property yields Guid.Empty, so a missing model
                ' reads as the empty Guid rather than as a null reference.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.TuitionApplicant
            End If
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.TuitionApplicant
                If Me.ChangePropertyValue(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    MyBase.RaisePropertyChanged("TuitionApplicant")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The generic argument is System.Guid here, so PropertyModified receives the old
                ' Guid value, not a string.
                Me.PropertyModified(Of System.Guid)("TuitionApplicant", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim strTemp As String = ""
            If (Me.UserGetLabelDsc("TuitionApplicant", strTemp) = False) Then
                strTemp = Xperios.ViewModels.XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strTemp
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault both branches return True, so the Guid field is shown in
                    ' every view mode; only the hook's AlwaysHide or an unlisted result hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim strTemp As String = UserDefinedToolTip("TuitionApplicant")
            ' Same fallback rule as the string fields: an empty or Nothing override gives "Enter
            ' TuitionApplicant".
            If strTemp = "" Then strTemp = "Enter TuitionApplicant"
            Return strTemp
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Passes through to the collection's ParentUpdateableViewModel, or Nothing when the item has
    ''' no collection, as with an instance built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same lookup for the container view model; Nothing when no parent collection is set.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

#Region " Constructor "

    ''' <summary>
    ''' Parameters: the owning collection, and Attach, which controls whether the item joins that
    ''' collection's VmList and whether its edits propagate the collection's Modified flag.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As TuitionApplicant_SendConnectionRequestViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        ' In design mode the item is left without a parent collection and is neither attached nor
        ' added to any list.
        If (Bootstrapper.IsDesignMode = False) Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attach True adds the item to VmList here; with Attach False the caller must add it
            ' if it should be listed.
            If (Attach = True) Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Assigned before InitialiseViewModel and DefineMenuToolBar are called, so any use of
        ' ItemTypeDsc inside those calls sees this value.
        Me.ItemTypeDsc = "TuitionApplicant_SendConnectionRequests"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

#End Region

#Region " Design Mode "

    ''' <summary>
    ''' Sample instance for design-time data binding, built with a fresh collection and an empty
    ''' model.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SendConnectionRequestViewModel_DesignMode As TuitionApplicant_SendConnectionRequestViewModel
        Get
            ' Attach is True, but when this runs in design mode the constructor skips attaching,
            ' so the throwaway collection receives nothing; outside design mode the new item is
            ' added to that collection's VmList.
            Dim Vm As New TuitionApplicant_SendConnectionRequestViewModel(New TuitionApplicant_SendConnectionRequestViewModelCollection(), True)
            Dim Model As New TuitionApplicant_SendConnectionRequestModel
            ' Assigned through ItemModelBase directly, so no change notification is raised and
            ' nothing is marked modified; in design mode the getters show placeholders regardless
            ' of this model.
            Vm.ItemModelBase = Model
            Return Vm
        End Get
    End Property

#End Region

End Class
