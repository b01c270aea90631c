' Exposes one application line record to the UI as bindable properties, each backed by ItemModel
' and paired with label, visibility and tooltip companions. Getters return placeholder values in
' design mode and Nothing or False when no ItemModel is attached. Setters write through
' ChangePropertyValue and raise change notifications. They then flag the item, this view model
' and, when attached, its ParentCollection as modified, and pass the old value to
' PropertyModified. Three long text fields are loaded on demand by their getters, and View-mode
' visibility checks read field values, so a visibility query can trigger that load. Each companion
' first asks a user-code hook (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and falls back to built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class ApplicationLineViewModel
Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Boolean flag, so unlike the string fields the setter accepts every value. False is the
    ''' fallback both in design mode and when no ItemModel is attached, so an unbound row reads as
    ''' not requiring approval.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Without an ItemModel the getter returns False rather than touching the model, so
                ' bindings on an unbound row still resolve.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicantsRequireApproval
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Captures the value before the write, because PropertyModified at the end of the
            ' setter receives this old value alongside the field name.
            Dim c As Boolean = ItemModel.ApplicantsRequireApproval
            ' The change notification is raised only when ChangePropertyValue returns True. The
            ' lines after it run regardless, so assigning the current value again still marks the
            ' item and this view model modified.
            If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then RaisePropertyChanged("ApplicantsRequireApproval")
            ItemModel.MarkAsModified()
            ' ParentCollection is flagged only while this item is attached to it; a detached item
            ' records the change on itself alone.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ApplicantsRequireApproval", c, True)
        End Set
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            Dim c As String = ""
            ' User code gets the first chance to supply the label. When UserGetLabelDsc returns
            ' False, the text comes from EnsembleViewModel.GetTextString, keyed by the field name,
            ' with the readable default passed as the fallback text.
            If Not Me.UserGetLabelDsc("ApplicantsRequireApproval", c) Then c = EnsembleViewModel.GetTextString("ApplicantsRequireApproval", "Applicants Require Approval")
            Return c
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get
            ' Visibility resolution shared by every field: an explicit Visible or NotVisible from
            ' UserCodeCheckVisibility wins, UseDefault falls back to the field's own rule, and any
            ' other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For this flag both branches of UseDefault return True, so by default the
                    ' field shows in View mode and in every other mode alike.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
        Get
            ' A blank result from UserDefinedToolTip falls back to the generic "Enter" text built
            ' from the field name. Because VB's string = treats Nothing as equal to "", a Nothing
            ' result falls back too.
            Dim c As String = Me.UserDefinedToolTip("ApplicantsRequireApproval")
            If c = "" Then c = "Enter ApplicantsRequireApproval"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' String fields share one getter pattern: design mode returns a bracketed placeholder so the
    ''' designer shows sample text, runtime reads straight from ItemModel, and a missing ItemModel
    ''' yields Nothing.
    ''' </summary>
    <VSEditor("tblApplicationLine", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no write, no notification and no modified
            ' flags. A binding that pushes Nothing therefore cannot clear the field.
            If value IsNot Nothing Then
                Dim c As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Reports the field name together with the value captured before the write.
                PropertyModified("FirstName", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim c As String = ""
            ' Example: with no user label, this asks GetTextString for key "FirstName", passing
            ' "First Name" as the default text.
            If Not Me.UserGetLabelDsc("FirstName", c) Then c = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return c
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Default rule for text fields: in View mode an empty field is hidden, while
                    ' any other view mode keeps it visible so it can be filled in. Example:
                    ' FirstName = Nothing in View mode compares equal to "" and returns False; the
                    ' same record in another mode returns True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("FirstName")
            ' Example: with no user tooltip, the result is "Enter FirstName", built from the raw
            ' property name rather than the label text.
            If c = "" Then c = "Enter FirstName"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Same read/write pattern as FirstName; the attribute declares a maximum of 30 characters for
    ''' the tblApplicationLine column.
    ''' </summary>
    <VSEditor("tblApplicationLine", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then RaisePropertyChanged("LastName")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("LastName", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("LastName", c) Then c = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return c
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reads LastName through its own getter. In design mode the bracketed
                        ' placeholder is non-empty, so the field counts as visible there.
                        If LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("LastName")
            If c = "" Then c = "Enter LastName"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The attribute declares MaxLength 100. This setter performs no format check, so any
    ''' non-Nothing string is stored as given.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Email
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.Email
                If ChangePropertyValue(ItemModel.Email, value, "Email") Then RaisePropertyChanged("Email")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Email", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
            Return c
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("Email")
            If c = "" Then c = "Enter Email"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Stored as a plain string with a declared MaxLength of 20. The setter applies no digit or
    ''' pattern check, only the Nothing guard.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Mobile", MaxLength:=20)>
    Public Property Mobile As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Mobile
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.Mobile
                If ChangePropertyValue(ItemModel.Mobile, value, "Mobile") Then RaisePropertyChanged("Mobile")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Mobile", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("Mobile", c) Then c = EnsembleViewModel.GetTextString("Mobile", "Mobile")
            Return c
        End Get
    End Property

    Public ReadOnly Property Mobile_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Mobile")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Mobile = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Mobile_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("Mobile")
            If c = "" Then c = "Enter Mobile"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Same plain string handling as Mobile, with the same declared MaxLength of 20.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Landline", MaxLength:=20)>
    Public Property Landline As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Landline Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Landline
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.Landline
                If ChangePropertyValue(ItemModel.Landline, value, "Landline") Then RaisePropertyChanged("Landline")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Landline", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Landline_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("Landline", c) Then c = EnsembleViewModel.GetTextString("Landline", "Landline")
            Return c
        End Get
    End Property

    Public ReadOnly Property Landline_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Landline")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Landline = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Landline_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("Landline")
            If c = "" Then c = "Enter Landline"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Stored as a string with a declared MaxLength of 1. The setter itself does not check length
    ''' or permitted values.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Gender", MaxLength:=1)>
    Public Property Gender As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Gender Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Gender
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.Gender
                If ChangePropertyValue(ItemModel.Gender, value, "Gender") Then RaisePropertyChanged("Gender")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Gender", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Gender_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("Gender", c) Then c = EnsembleViewModel.GetTextString("Gender", "Gender")
            Return c
        End Get
    End Property

    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Gender = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Gender_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("Gender")
            If c = "" Then c = "Enter Gender"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Long text field with a declared MaxLength of 10000. Unlike the short fields, its value is
    ''' fetched lazily by the getter.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DietaryNeeds", MaxLength:=10000)>
    Public Property DietaryNeeds As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DietaryNeeds Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' ReadDietaryNeeds runs only when the item is not newly Added, has not been
                    ' read yet and is not already being read. The _Reading check stops a getter
                    ' call made during the read from starting another. An Added item just returns
                    ' its in-memory value.
                    If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.DietaryNeeds_Read AndAlso Not ItemModel.DietaryNeeds_Reading Then ReadDietaryNeeds()
                    Return ItemModel.DietaryNeeds
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.DietaryNeeds
                If ChangePropertyValue(ItemModel.DietaryNeeds, value, "DietaryNeeds") Then RaisePropertyChanged("DietaryNeeds")
                ' Besides MarkAsModified, this sets the field-specific _Modified flag, which the
                ' short fields do not. It records that this long text itself was changed, not only
                ' that the item was.
                ItemModel.DietaryNeeds_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DietaryNeeds", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DietaryNeeds_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("DietaryNeeds", c) Then c = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
            Return c
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reading DietaryNeeds here can trigger ReadDietaryNeeds, so a View-mode
                        ' visibility check loads the text for items that are not Added.
                        If DietaryNeeds = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("DietaryNeeds")
            If c = "" Then c = "Enter DietaryNeeds"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Same on-demand load and _Modified handling as DietaryNeeds, driven by the MedicalNotes_Read,
    ''' MedicalNotes_Reading and MedicalNotes_Modified flags.
    ''' </summary>
    <VSEditor("tblApplicationLine", "MedicalNotes", MaxLength:=10000)>
    Public Property MedicalNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MedicalNotes Value)"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.MedicalNotes_Read AndAlso Not ItemModel.MedicalNotes_Reading Then ReadMedicalNotes()
                    Return ItemModel.MedicalNotes
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.MedicalNotes
                If ChangePropertyValue(ItemModel.MedicalNotes, value, "MedicalNotes") Then RaisePropertyChanged("MedicalNotes")
                ItemModel.MedicalNotes_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("MedicalNotes", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalNotes_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("MedicalNotes", c) Then c = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
            Return c
        End Get
    End Property

    Public ReadOnly Property MedicalNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with DietaryNeeds, this visibility test goes through the lazy getter
                        ' and may load MedicalNotes.
                        If MedicalNotes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalNotes_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("MedicalNotes")
            If c = "" Then c = "Enter MedicalNotes"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference to a form. HasValue drives both the checkbox companion and the
    ''' View-mode visibility rule.
    ''' </summary>
    <VSEditor("tblApplicationLine", "MedicalInformationForm")>
    Public Property MedicalInformationForm As Guid?
        Get
            Dim c As Guid?
            ' Design mode returns a fixed parsed Guid so bindings see a value without any
            ' ItemModel.
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A model value with HasValue is copied. An empty model value and a missing
                    ' ItemModel both end as Nothing.
                    If ItemModel.MedicalInformationForm.HasValue Then
                        c = ItemModel.MedicalInformationForm
                    Else
                        c = Nothing
                    End If
                Else
                    c = Nothing
                End If
            End If
            Return c
        End Get
        Set(value As Guid?)
            ' Unlike the string setters there is no Nothing guard. Assigning Nothing is written
            ' through and clears the reference, which is how unticking the checkbox clears it.
            Dim c As Guid? = ItemModel.MedicalInformationForm
            If ChangePropertyValue(ItemModel.MedicalInformationForm, value, "MedicalInformationForm") Then RaisePropertyChanged("MedicalInformationForm")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("MedicalInformationForm", c, True)
        End Set
    End Property

    Public ReadOnly Property MedicalInformationForm_Label As String
        Get
            Dim c As String = ""
            ' Label key and default follow the usual GetTextString pattern. The checkbox setter
            ' reuses this label as the title of its message.
            If Not Me.UserGetLabelDsc("MedicalInformationForm", c) Then c = EnsembleViewModel.GetTextString("MedicalInformationForm", "Medical Information Form")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view over MedicalInformationForm: it reads as checked exactly when the Guid has a
    ''' value.
    ''' </summary>
    Public Property MedicalInformationForm_IsChecked As Boolean
        Get
            Return MedicalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean
            Dim e As Guid? = MedicalInformationForm
            c = e.HasValue
            ' Unticking writes Nothing through the MedicalInformationForm setter, which clears the
            ' reference and runs the full modified bookkeeping there.
            If Not value Then
                e = Nothing
                MedicalInformationForm = e
            Else
                ' Ticking needs a form to point at. If AvailableTortenixFormLK is empty, only a
                ' message is shown and the reference stays Nothing. The IsChecked notification
                ' below then makes the checkbox read False again.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & MedicalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' Otherwise the first entry of AvailableTortenixFormLK becomes the selection
                    ' through MedicalInformationForm_TortenixFormLK, and that property's change
                    ' notification is raised here.
                    MedicalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("MedicalInformationForm_TortenixFormLK")
                End If
            End If
            ' Raised on every path, including a failed tick, so the bound checkbox and visibility
            ' re-read their state from MedicalInformationForm.
            RaisePropertyChanged("MedicalInformationForm_IsChecked")
            RaisePropertyChanged("MedicalInformationForm_Visible")
            ' c holds HasValue from before the setter ran, so PropertyModified receives the old
            ' checked state.
            PropertyModified("MedicalInformationForm_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property MedicalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MedicalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, visibility depends on HasValue rather than an empty-string
                        ' test, because the field is a nullable Guid.
                        If Not MedicalInformationForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("MedicalInformationForm")
            If c = "" Then c = "Enter MedicalInformationForm"
            Return c
        End Get
    End Property

    Public ReadOnly Property MedicalInformationXML_Formatted As String
        Get
            Dim c As String = ""
            ' User code may supply the display text through UserGetFormattedValue. Otherwise
            ' CoreFunctions.FormatXMLContent formats the raw XML, and reading that raw XML can
            ' first trigger its on-demand load.
            If Not Me.UserGetFormattedValue("MedicalInformationXML", c) Then c = CoreFunctions.FormatXMLContent(MedicalInformationXML)
            Return c
        End Get
    End Property

    <VSEditor("tblApplicationLine", "MedicalInformationXML", MaxLength:=10000)>
    Public Property MedicalInformationXML As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MedicalInformationXML Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' The lazy load mirrors DietaryNeeds, using the MedicalInformationXML_Read and
                    ' MedicalInformationXML_Reading flags.
                    If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.MedicalInformationXML_Read AndAlso Not ItemModel.MedicalInformationXML_Reading Then ReadMedicalInformationXML()
                    Return ItemModel.MedicalInformationXML
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim c As String = ItemModel.MedicalInformationXML
                ' Both the raw and formatted properties are notified.
                ' MedicalInformationXML_Formatted is computed from the raw value on every read and
                ' stores nothing, so bindings to it must be told to refresh.
                If ChangePropertyValue(ItemModel.MedicalInformationXML, value, "MedicalInformationXML") Then
                    RaisePropertyChanged("MedicalInformationXML")
                    RaisePropertyChanged("MedicalInformationXML_Formatted")
                End If
                ' Marks the XML text itself as changed, in addition to the item-level
                ' MarkAsModified below.
                ItemModel.MedicalInformationXML_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("MedicalInformationXML", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalInformationXML_Label As String
        Get
            Dim c As String = ""
            If Not Me.UserGetLabelDsc("MedicalInformationXML", c) Then c = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
            Return c
        End Get
    End Property

    Public ReadOnly Property MedicalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The check goes through the lazy-loading getter, so XML that is still
                        ' empty after loading hides the field in View mode.
                        If MedicalInformationXML = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationXML_ToolTip As String
        Get
            Dim c As String = Me.UserDefinedToolTip("MedicalInformationXML")
            ' Same fallback as the other tooltips: with no user tooltip, the default names the raw
            ' XML property.
            If c = "" Then c = "Enter MedicalInformationXML"
            Return c
        End Get
    End Property

End Class
