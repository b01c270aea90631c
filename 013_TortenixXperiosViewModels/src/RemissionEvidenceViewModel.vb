' Binds one remission evidence record to the UI. Each field property reads from the attached
' RemissionEvidenceModel when there is one, otherwise from LKRemissionEvidenceViewModel, and
' returns a fixed value when Bootstrapper.IsDesignMode is on. Setters write only to the item
' model, raise notifications when ChangePropertyValue reports a change, then flag the model, this
' view model and (when Attached) the parent RemissionEvidenceViewModelCollection as modified
' before passing the old value to PropertyModified. Every field has _Label, _Visible and _ToolTip
' companions that ask user hooks first and fall back to XperiosLanguage strings or view-mode
' rules. GroupMemberID and HireID also have _IsChecked switches whose clearing runs through the
' normal setter.
#Region "Imports"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
#End Region

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Declarations"
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_HireID_HireLK As LKHireViewModel
    Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
    Private m_URI As String
#End Region

#Region "List Handling"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast returns Nothing when there is no
    ''' parent and throws InvalidCastException if the parent is any other collection type. The
    ''' setters only touch it when Attached is True, so a detached item never dereferences it.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As RemissionEvidenceViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, RemissionEvidenceViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. The getter throws InvalidCastException if the base holds a
    ''' model of another type. Every setter below checks this for Nothing first, so assignments made
    ''' while it is unset are silently dropped.
    ''' </summary>
    Public Overloads Property ItemModel As RemissionEvidenceModel
        Get
            Return DirectCast(Me.ItemModelBase, RemissionEvidenceModel)
        End Get
        Set
            Me.ItemModelBase = Value
        End Set
    End Property

#End Region

#Region "Property Definitions"

#Region "Property - ActivityID"
    ''' <summary>
    ''' The getter pattern shared by all fields starts here. Design mode wins first, then the item
    ''' model, then the lookup view model's GetValue by column name, and finally Nothing, which for
    ''' a Guid yields the type's default value.
    ''' </summary>
    <VSEditor("tblRemissionEvidence", "ActivityID")>
    Public Property ActivityID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityID
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of Guid)("ActivityID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Edits are applied only to an item model. A view model backed only by the lookup
            ' object ignores writes, and no modification flags are raised.
            If Me.ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue overwrites the model
                ' field, because PropertyModified needs the before-image afterwards.
                Dim uOldValue As Guid = Me.ItemModel.ActivityID
                ' RaisePropertyChanged fires only when ChangePropertyValue returns True. The
                ' marking steps below run even when it returns False, so assigning the same value
                ' still flags the record and its collection as modified.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ActivityID, value, "ActivityID") Then
                    Me.RaisePropertyChanged("ActivityID")
                End If
                Me.ItemModel.MarkAsModified()
                ' Attached gates the parent access so that an item not yet placed in a collection
                ' does not dereference a missing ParentCollection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ActivityID", uOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills sDsc by reference and returns True when a user-defined label exists.
    ''' Otherwise XperiosLanguage is looked up with the property name as the key and the English
    ''' text as the default.
    ''' </summary>
    Public ReadOnly Property ActivityID_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("ActivityID", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property ActivityID_Visible As Boolean
        Get
            ' Visibility rule used by every _Visible property. Hide gives False and Show gives
            ' True. Notspecified applies the per-field Details-mode check, and any other enum
            ' value gives False.
            Select Case Me.UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For ActivityID the Details-mode branch has no condition, so Notspecified
                    ' returns True in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityID_ToolTip As String
        Get
            ' The tooltip hook is tried first. A VB string comparison treats Nothing as equal to
            ' "", so a hook returning either one falls back to the language key
            ' "ActivityID_ToolTip".
            Dim sDsc As String = Me.UserDefinedToolTip("ActivityID")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - DateEvidenceProvided"
    ''' <summary>
    ''' Display text for the date. A user formatter, if it reports success, replaces the built-in
    ''' format entirely.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            Dim sTemp As String = ""
            If Me.UserGetFormattedValue("DateEvidenceProvided", sTemp) Then Return sTemp
            ' Formats with the current thread's UI culture as two-digit day, abbreviated month
            ' name and two-digit year. The month abbreviation therefore changes with the UI
            ' language.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateEvidenceProvided)
        End Get
    End Property

    <VSEditor("tblRemissionEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is implicitly converted to Date on return, so the design-time
                ' value depends on that conversion succeeding under the active culture.
                Return "01-Jan-2000"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DateEvidenceProvided
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of Date)("DateEvidenceProvided")
            End If
            ' Nothing for a Date is the type's default value, which is also what the Details-mode
            ' visibility check below treats as "no date".
            Return Nothing
        End Get
        Set(value As Date)
            If Me.ItemModel IsNot Nothing Then
                Dim uOldValue As Date = Me.ItemModel.DateEvidenceProvided
                ' When the date changes, both the raw and _Formatted notifications fire, so bound
                ' text built from DateEvidenceProvided_Formatted refreshes too.
                If Me.ChangePropertyValue(Of Date)(Me.ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") Then
                    Me.RaisePropertyChanged("DateEvidenceProvided")
                    Me.RaisePropertyChanged("DateEvidenceProvided_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DateEvidenceProvided", uOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("DateEvidenceProvided", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' Date = Nothing compares against the default Date, so in Details mode an
                        ' unset evidence date hides the field.
                        If Me.DateEvidenceProvided = Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("DateEvidenceProvided")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("DateEvidenceProvided_ToolTip", "Enter Date Evidence Provided")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - FileExtension"
    ''' <summary>
    ''' The VSEditor attribute declares a MaxLength of 10 for the column. The setter itself does not
    ''' check length.
    ''' </summary>
    <VSEditor("tblRemissionEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FileExtension Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FileExtension
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of String)("FileExtension")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored outright: the model keeps its old text and no
            ' modification is recorded. Use "" to clear the value.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim uOldValue As String = Me.ItemModel.FileExtension
                    ' Only FileExtension is notified on change. No dependent property such as
                    ' FileExtension_Visible is raised here, even though visibility depends on the
                    ' value.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.FileExtension, value, "FileExtension") Then Me.RaisePropertyChanged("FileExtension")
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("FileExtension", uOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FileExtension_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("FileExtension", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' In Details mode, both Nothing and "" hide the field, because VB's =
                        ' operator treats them as equal for strings.
                        If Me.FileExtension = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FileExtension_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("FileExtension")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("FileExtension_ToolTip", "Enter File Extension")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - GroupMemberID"
    <VSEditor("tblRemissionEvidence", "GroupMemberID")>
    Public Property GroupMemberID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                ' Once an item model is present, its null GroupMemberID is returned as Nothing
                ' directly. The lookup view model is consulted only when there is no item model at
                ' all.
                If Me.ItemModel.GroupMemberID IsNot Nothing Then
                    Return Me.ItemModel.GroupMemberID
                Else
                    Return Nothing
                End If
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of Guid?)("GroupMemberID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here and clears the association in
            ' the model.
            If Me.ItemModel IsNot Nothing Then
                Dim uOldValue As Guid? = Me.ItemModel.GroupMemberID
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.GroupMemberID, value, "GroupMemberID") Then
                    ' A change refreshes the value, its visibility (which depends on the value
                    ' being present in Details mode) and the GroupMemberID_GroupMemberIDLK
                    ' binding.
                    Me.RaisePropertyChanged("GroupMemberID")
                    Me.RaisePropertyChanged("GroupMemberID_Visible")
                    Me.RaisePropertyChanged("GroupMemberID_GroupMemberIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("GroupMemberID", uOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("GroupMemberID", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return sDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state derived purely from whether GroupMemberID has a value. It stores no flag of
    ''' its own.
    ''' </summary>
    Public Property GroupMemberID_IsChecked As Boolean
        Get
            Return Me.GroupMemberID IsNot Nothing
        End Get
        Set(Value As Boolean)
            Dim uOldValue As Boolean = Me.GroupMemberID IsNot Nothing
            ' Unchecking clears the ID through the GroupMemberID setter, so the full modification
            ' path runs. Checking changes nothing until a value is assigned, so IsChecked keeps
            ' reading False until then.
            If Value = False Then
                Me.GroupMemberID = Nothing
            End If
            Me.RaisePropertyChanged("GroupMemberID_IsChecked")
            Me.RaisePropertyChanged("GroupMemberID_Visible")
            ' The recorded old value is the checked state before the change. For example,
            ' unchecking while an ID is set reports True, even though the ID itself was already
            ' logged by the inner setter.
            Me.PropertyModified("GroupMemberID_IsChecked", uOldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' In Details mode a missing group member hides the field. Clearing it
                        ' through GroupMemberID_IsChecked therefore hides it immediately, which is
                        ' why both setters raise GroupMemberID_Visible.
                        If Me.GroupMemberID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("GroupMemberID")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - HireID"
    <VSEditor("tblRemissionEvidence", "HireID")>
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                ' Same rule as GroupMemberID: with an item model present, a null HireID never
                ' falls through to the lookup view model.
                If Me.ItemModel.HireID IsNot Nothing Then
                    Return Me.ItemModel.HireID
                Else
                    Return Nothing
                End If
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of Guid?)("HireID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim uOldValue As Guid? = Me.ItemModel.HireID
                ' A change refreshes HireID, HireID_Visible and HireID_HireIDLK so that dependent
                ' bindings and the Details-mode visibility update together.
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.HireID, value, "HireID") Then
                    Me.RaisePropertyChanged("HireID")
                    Me.RaisePropertyChanged("HireID_Visible")
                    Me.RaisePropertyChanged("HireID_HireIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("HireID", uOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("HireID", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return sDsc
        End Get
    End Property

    Public Property HireID_IsChecked As Boolean
        Get
            Return Me.HireID IsNot Nothing
        End Get
        Set(Value As Boolean)
            Dim uOldValue As Boolean = Me.HireID IsNot Nothing
            If Value = False Then
                ' Clearing goes through the HireID setter, so the model, this view model and the
                ' parent collection are all marked as modified. Setting True alone assigns
                ' nothing.
                Me.HireID = Nothing
            End If
            Me.RaisePropertyChanged("HireID_IsChecked")
            Me.RaisePropertyChanged("HireID_Visible")
            Me.PropertyModified("HireID_IsChecked", uOldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' An absent HireID hides the field in Details mode only. In other view
                        ' modes Notspecified still shows it.
                        If Me.HireID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("HireID")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - LinkURL"
    ''' <summary>
    ''' Declared MaxLength of 255 for the column, and nothing in the setter enforces it.
    ''' </summary>
    <VSEditor("tblRemissionEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LinkURL Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LinkURL
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of String)("LinkURL")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing assignment is discarded and leaves no
            ' modification trace.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim uOldValue As String = Me.ItemModel.LinkURL
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.LinkURL, value, "LinkURL") Then Me.RaisePropertyChanged("LinkURL")
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("LinkURL", uOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LinkURL_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("LinkURL", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' In Details mode an empty or Nothing link hides the field.
                        If Me.LinkURL = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkURL_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("LinkURL")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("LinkURL_ToolTip", "Enter Link URL")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - MediaType"
    ''' <summary>
    ''' Declared MaxLength of 255 for the column, and nothing in the setter enforces it.
    ''' </summary>
    <VSEditor("tblRemissionEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MediaType Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MediaType
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of String)("MediaType")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored. Only a non-null string can change the media type or mark the
            ' record as modified.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim uOldValue As String = Me.ItemModel.MediaType
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.MediaType, value, "MediaType") Then Me.RaisePropertyChanged("MediaType")
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("MediaType", uOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property MediaType_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("MediaType", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' In Details mode an empty or Nothing media type hides the field.
                        If Me.MediaType = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("MediaType")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - RemissionEvidence"
    <VSEditor("tblRemissionEvidence", "RemissionEvidence")>
    Public Property RemissionEvidence As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RemissionEvidence
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                ' The lookup view model is read with the column name "ID" rather than
                ' "RemissionEvidence", so this property exposes the lookup row's ID.
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim uOldValue As Guid = Me.ItemModel.RemissionEvidence
                ' Only RemissionEvidence is notified on change. Its visibility does not depend on
                ' the value, so no companion notification is needed.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.RemissionEvidence, value, "RemissionEvidence") Then
                    Me.RaisePropertyChanged("RemissionEvidence")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("RemissionEvidence", uOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionEvidence_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("RemissionEvidence", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("RemissionEvidence", "Remission Evidence")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property RemissionEvidence_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RemissionEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Details-mode condition here either, so Notspecified always shows the
                    ' field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionEvidence_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("RemissionEvidence")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("RemissionEvidence_ToolTip", "Enter Remission Evidence")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - RemissionEvidenceDsc"
    <VSEditor("tblRemissionEvidence", "RemissionEvidenceDsc", MaxLength:=255)>
    Public Property RemissionEvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionEvidenceDsc Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RemissionEvidenceDsc
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of String)("RemissionEvidenceDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim uOldValue As String = Me.ItemModel.RemissionEvidenceDsc
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.RemissionEvidenceDsc, value, "RemissionEvidenceDsc") Then Me.RaisePropertyChanged("RemissionEvidenceDsc")
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("RemissionEvidenceDsc", uOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("RemissionEvidenceDsc", sDsc) = False Then
                ' The default English label matches RemissionEvidence_Label, but the language key
                ' differs, so the two can still be translated separately.
                sDsc = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc", "Remission Evidence")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RemissionEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                        ' In Details mode an empty or Nothing description hides the field.
                        If Me.RemissionEvidenceDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("RemissionEvidenceDsc")
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc_ToolTip", "Enter Remission Evidence")
            Return sDsc
        End Get
    End Property

#End Region

#Region "Property - ServiceTypeCategory"
    ''' <summary>
    ''' Without a user formatter this returns "" for every value. The built-in path produces no text
    ''' from ServiceTypeCategory.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Formatted As String
        Get
            Dim sTemp As String = ""
            If Me.UserGetFormattedValue("ServiceTypeCategory", sTemp) Then Return sTemp
            Dim svalue As Nullable(Of Byte) = ServiceTypeCategory
            Return ""
        End Get
    End Property

    <VSEditor("tblRemissionEvidence", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Nullable(Of Byte)
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode the Integer literal 1 widens into the Nullable(Of Byte) return
                ' type.
                Return 1
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ServiceTypeCategory
            End If
            If Me.LKRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRemissionEvidenceViewModel.GetValue(Of Nullable(Of Byte))("ServiceTypeCategory")
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Byte))
            ' A Nothing category is ignored, so once set it cannot be cleared through this setter.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim uOldValue As Nullable(Of Byte) = Me.ItemModel.ServiceTypeCategory
                    ' ChangePropertyValue is called with the Byte type and value.Value, which is
                    ' safe only because Nothing was excluded just above.
                    If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.ServiceTypeCategory, value.Value, "ServiceTypeCategory") Then
                        Me.RaisePropertyChanged("ServiceTypeCategory")
                        ' Both notifications are raised on change so that a user-supplied
                        ' formatted text refreshes together with the raw value.
                        Me.RaisePropertyChanged("ServiceTypeCategory_Formatted")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("ServiceTypeCategory", uOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim sDsc As String = ""
            If Me.UserGetLabelDsc("ServiceTypeCategory", sDsc) = False Then
                sDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Details-mode branch adds no condition, so Notspecified shows the
                    ' category in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Details Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim sDsc As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            ' The language key "ServiceTypeCategory_ToolTip" is used only when the user hook
            ' yields "" or Nothing.
            If sDsc = "" Then sDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            Return sDsc
        End Get
    End Property

#End Region

#End Region

End Class
