' Wraps the fields of an underlying ItemModel as bindable properties of one application line item.
' Each field has a value property, and most also have a label, a visibility flag and a tooltip;
' some add a checkbox or formatted text. Getters read the model, and in design mode they return
' fixed values instead. Setters pass the new value through ChangePropertyValue and raise change
' notifications. They then flag the model, this item and an attached parent collection as
' modified, and report the change through PropertyModified. The two XML fields are read lazily on
' first access, and every display helper asks a user override hook before it uses its built-in
' default.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModelsGeneral
Imports Tortenix.Core.ValidateModel
Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Declarations"

#End Region

#Region " Constructors "

#End Region

#Region " Properties "

#Region " Model Properties "

#Region " LedgerCode"
    '''<summary>
    ''' VegaSchemDbObject:LedgerCode
    '''</summary>
    <VSEditor("tblApplicationLine", "LedgerCode")> Public Property LedgerCode As Nullable(Of Guid)
        Get
            ' In design mode the getter returns a fixed value and never touches ItemModel, so a
            ' designer can render the field even when no model is loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Outside design mode, a missing ItemModel yields Nothing. Both inner branches
                ' pass the model's own value or Nothing through, so when a model exists the result
                ' always equals ItemModel.LedgerCode.
                If ItemModel IsNot Nothing Then
                    If ItemModel.LedgerCode IsNot Nothing Then
                        Return (ItemModel.LedgerCode)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives what the field held before the write. Unlike the getter, the setter reads
            ' ItemModel without a check, so a model must be present before this property is set.
            Dim oldValue As Nullable(Of Guid) = ItemModel.LedgerCode

            ' ChangePropertyValue receives the model field, the new value and the property name.
            ' Only its True result raises the LedgerCode notification; the bookkeeping steps below
            ' are not gated by it.
            If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then
                RaisePropertyChanged("LedgerCode")
            End If
            ' These steps run on every call, even when the new value equals the old one. For
            ' example, setting the same GUID twice still marks the model and this item as
            ' modified, flags an attached parent collection, and calls PropertyModified again.
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to it; a detached
            ' item changes only its own state and its model's state.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("LedgerCode", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is asked first. When it returns True, the text it left in _Description is
    ''' used as it is; otherwise GetTextString is called with the field name as key and "Ledger
    ''' Code" as the fallback text.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("LedgerCode", _Description) Then
                _Description = GetTextString("LedgerCode", "Ledger Code")
            End If
            Return _Description
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is not stored anywhere: it is derived on every read from whether
    ''' LedgerCode currently holds a value.
    ''' </summary>
    Public Property LedgerCode_IsChecked() As Boolean
        Get
            Return LedgerCode IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' NoChange records the checked state as it was before this call, and it is reported to
            ' PropertyModified as the old value of the checkbox.
            Dim NoChange As Boolean = (LedgerCode IsNot Nothing)
            ' Unchecking clears LedgerCode through its own setter, so that setter's full modified
            ' bookkeeping runs too. Checking assigns nothing here, so if LedgerCode is still
            ' Nothing the getter goes on returning False after the box is set to True.
            If value = False Then
                'Lets set the value to nothing which most of the time should turn this property invisible in the view
                LedgerCode = Nothing
            Else
                'Lets set the value to default value
            End If

            ' Both notifications are raised on every call, whether the box was checked or cleared,
            ' because the visibility getter depends on whether LedgerCode is set.
            RaisePropertyChanged("LedgerCode_IsChecked")
            RaisePropertyChanged("LedgerCode_Visible")

            PropertyModified("LedgerCode_IsChecked", NoChange, True)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility lets an override decide first. No_Ignore_Visibility always
            ' hides the field, Yes_Ignore_Visibility always shows it, and only Use_Code falls
            ' through to the value-based rule below.
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCode")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    ' Under Use_Code, the field is hidden only in View mode while LedgerCode is
                    ' Nothing; in any other view mode it is shown whatever its value. Example:
                    ' View mode with no ledger code gives False, while any other mode with no
                    ' ledger code gives True.
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If LedgerCode Is Nothing Then
                            Return False
                        Else

                            Return True
                        End If

                    Else
                        Return True
                    End If
                ' Any result from UserCodeCheckVisibility other than the three handled cases hides
                ' the field.
                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip() As String
        Get
            ' UserDefinedToolTip is consulted first. In Visual Basic a Nothing string compares
            ' equal to "", so both a Nothing result and an empty result fall back to the built-in
            ' text.
            Dim _Description As String = Me.UserDefinedToolTip("LedgerCode")
            If _Description = "" Then
                _Description = "Enter LedgerCode"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " LedgerCodeRef"
    '''<summary>
    ''' VegaSchemDbObject:LedgerCodeRef
    '''</summary>
    <VSEditor("tblApplicationLine", "LedgerCodeRef", MaxLength:=50)> Public Property LedgerCodeRef As String
        Get
            ' Design mode returns fixed text here, so the view shows something without a model.
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            Else
                ' There is no inner check on the model value, so a Nothing LedgerCodeRef in the
                ' model is returned as Nothing.
                If ItemModel IsNot Nothing Then
                    Return (ItemModel.LedgerCodeRef)
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely: nothing is written, no notification is raised
            ' and no modified flags are set. Through this setter the field can be cleared to ""
            ' but never to Nothing.
            If value IsNot Nothing Then
                ' The old value is read only inside the Nothing guard, so an ignored call never
                ' touches ItemModel.
                Dim oldValue As String = ItemModel.LedgerCodeRef

                ' A True result means the stored text changed, and only then is LedgerCodeRef
                ' announced. The modified flags that follow are set on every non-Nothing call.
                If ChangePropertyValue(ItemModel.LedgerCodeRef, value, "LedgerCodeRef") Then
                    RaisePropertyChanged("LedgerCodeRef")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LedgerCodeRef", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCodeRef_Label() As String
        Get
            Dim _Description As String = ""
            ' The key passed to both lookups is the field name, so an override of the label text
            ' for this field is keyed on "LedgerCodeRef".
            If Not UserGetLabelDsc("LedgerCodeRef", _Description) Then
                _Description = GetTextString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return _Description
        End Get
    End Property

    Public ReadOnly Property LedgerCodeRef_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCodeRef")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If LedgerCodeRef = "" Then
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

    Public ReadOnly Property LedgerCodeRef_ToolTip() As String
        Get
            ' The same fallback rule applies as for the other tooltips: a Nothing or empty user
            ' tooltip gives "Enter LedgerCodeRef".
            Dim _Description As String = Me.UserDefinedToolTip("LedgerCodeRef")
            If _Description = "" Then
                _Description = "Enter LedgerCodeRef"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " PupilID"
    '''<summary>
    ''' VegaSchemDbObject:PupilID
    '''</summary>
    <VSEditor("tblApplicationLine", "PupilID")> Public Property PupilID As Nullable(Of Guid)
        Get
            ' PupilID reads exactly like LedgerCode: a fixed value in design mode, Nothing without
            ' a model, otherwise the model's nullable value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.PupilID IsNot Nothing Then
                        Return (ItemModel.PupilID)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Example: changing PupilID from Nothing to a GUID passes Nothing to PropertyModified
            ' as the old value, and the new GUID is announced only if ChangePropertyValue reports
            ' a change.
            Dim oldValue As Nullable(Of Guid) = ItemModel.PupilID

            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
            End If
            ' As with the other setters, writing the same PupilID again still sets every modified
            ' flag.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PupilID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("PupilID", _Description) Then
                _Description = GetTextString("PupilID", "Pupil ID")
            End If
            Return _Description
        End Get
    End Property

    Public Property PupilID_IsChecked() As Boolean
        Get
            ' The checkbox is True exactly when PupilID has a value. A freshly loaded line with no
            ' pupil therefore shows it unchecked.
            Return PupilID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Example: PupilID is set and the box is cleared, so NoChange is True, PupilID becomes
            ' Nothing through its setter, and the getter then returns False.
            Dim NoChange As Boolean = (PupilID IsNot Nothing)
            If value = False Then
                'Lets set the value to nothing which most of the time should turn this property invisible in the view
                PupilID = Nothing
            Else
                'Lets set the value to default value
            End If

            ' The checking branch assigns nothing for PupilID, but both notifications are still
            ' raised so that the bound checkbox and visibility re-read the unchanged state.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")

            PropertyModified("PupilID_IsChecked", NoChange, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    ' In View mode a line without a pupil hides this field; whenever the mode is
                    ' not View it stays visible so a value can be entered.
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If PupilID Is Nothing Then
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

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("PupilID")
            If _Description = "" Then
                _Description = "Enter PupilID"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " AdditionalInformationForm"
    '''<summary>
    ''' VegaSchemDbObject:AdditionalInformationForm
    '''</summary>
    <VSEditor("tblApplicationLine", "AdditionalInformationForm")> Public Property AdditionalInformationForm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.AdditionalInformationForm IsNot Nothing Then
                        Return (ItemModel.AdditionalInformationForm)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            Dim oldValue As Nullable(Of Guid) = ItemModel.AdditionalInformationForm

            ' The stored form reference is announced only when ChangePropertyValue returns True,
            ' but the bookkeeping below runs regardless.
            If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                RaisePropertyChanged("AdditionalInformationForm")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AdditionalInformationForm", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", _Description) Then
                _Description = GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return _Description
        End Get
    End Property

    Public Property AdditionalInformationForm_IsChecked() As Boolean
        Get
            Return AdditionalInformationForm IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is captured before any branch runs, so PropertyModified
            ' always receives the state from before this call, including the case where the form
            ' list is empty.
            Dim NoChange As Boolean = (AdditionalInformationForm IsNot Nothing)
            ' Unchecking clears AdditionalInformationForm through its setter. Checking tries to
            ' pick a default from AvailableTortenixFormLK instead of leaving the field empty.
            If value = False Then
                'Lets set the value to nothing which most of the time should turn this property invisible in the view
                AdditionalInformationForm = Nothing
            Else
                'Lets set the value to default value
                If AvailableTortenixFormLK.Count = 0 Then
                    ' With no entries in AvailableTortenixFormLK, a message titled with this
                    ' field's label is shown and no value is assigned, so IsChecked still reads
                    ' False afterwards.
                    BaseViewModel.DisplayMessage("Select " + AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' Otherwise the first available entry is assigned to
                    ' AdditionalInformationForm_TortenixFormLK and its change is raised
                    ' explicitly. Whether IsChecked then reads True depends on
                    ' AdditionalInformationForm being non-Nothing after that assignment.
                    Me.AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If

            ' These notifications fire in all three outcomes, including the empty-list case, so
            ' the view re-reads the checkbox even when nothing was selected.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")

            PropertyModified("AdditionalInformationForm_IsChecked", NoChange, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
        Get
            ' The visibility rule is the same three-way override check as for the other fields,
            ' with a Nothing form hidden in View mode.
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If AdditionalInformationForm Is Nothing Then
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

    Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("AdditionalInformationForm")
            If _Description = "" Then
                _Description = "Enter AdditionalInformationForm"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " AdditionalInformationXML"
    ''' <summary>
    ''' The formatted text derives from AdditionalInformationXML, which the XML setter announces
    ''' alongside its own change.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Formatted() As String
        Get
            Dim _FormattedValue As String = ""
            ' UserGetFormattedValue may supply the text. When it returns False, the raw XML is
            ' passed to CoreFunctions.FormatXMLContent, and reading it here can trigger the lazy
            ' read in the getter.
            If Not UserGetFormattedValue("AdditionalInformationXML", _FormattedValue) Then
                _FormattedValue = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            End If
            Return _FormattedValue
        End Get
    End Property

    '''<summary>
    ''' VegaSchemDbObject:AdditionalInformationXML
    '''</summary>
    <VSEditor("tblApplicationLine", "AdditionalInformationXML", MaxLength:=10000)> Public Property AdditionalInformationXML As String
        Get
            ' Design mode returns fixed text and skips the lazy read.
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' The XML is read on demand. A line still in Create state never triggers a
                    ' read, one already read is not read again, and while the _Reading flag is set
                    ' no second read is started from this getter.
                    If ItemModel.ObjectState <> ObjectStateEnum.Create AndAlso Not ItemModel.AdditionalInformationXML_Read AndAlso Not ItemModel.AdditionalInformationXML_Reading Then
                        ReadAdditionalInformationXML()
                    End If
                    ' The model value is returned after any read, so the first access on a loaded
                    ' line returns the freshly read content rather than the unread field.
                    Return (ItemModel.AdditionalInformationXML)

                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' As with LedgerCodeRef, Nothing is ignored, so the XML can be emptied only by
            ' assigning "".
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.AdditionalInformationXML

                ' A real change announces both the raw and the formatted property, because the
                ' formatted text is computed from the raw value on each read.
                If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    RaisePropertyChanged("AdditionalInformationXML")
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If
                ' The XML-specific modified flag is set on every non-Nothing write, even when
                ' ChangePropertyValue found no change, and it is set before the general
                ' MarkAsModified call.
                ItemModel.AdditionalInformationXML_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AdditionalInformationXML", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationXML_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("AdditionalInformationXML", _Description) Then
                _Description = GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return _Description
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationXML")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    ' Comparing AdditionalInformationXML with "" goes through the getter, so
                    ' evaluating visibility in View mode can itself trigger the lazy read. Both
                    ' Nothing and empty XML hide the field.
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If AdditionalInformationXML = "" Then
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

    Public ReadOnly Property AdditionalInformationXML_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("AdditionalInformationXML")
            If _Description = "" Then
                _Description = "Enter AdditionalInformationXML"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " HireInformationForm"
    '''<summary>
    ''' VegaSchemDbObject:HireInformationForm
    '''</summary>
    <VSEditor("tblApplicationLine", "HireInformationForm")> Public Property HireInformationForm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Outside design mode, the value comes straight from the model's nullable form
                ' reference, or is Nothing when there is no model.
                If ItemModel IsNot Nothing Then
                    If ItemModel.HireInformationForm IsNot Nothing Then
                        Return (ItemModel.HireInformationForm)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Same write order as the other setters: capture the old value, change it and notify,
            ' then set the modified flags and call PropertyModified.
            Dim oldValue As Nullable(Of Guid) = ItemModel.HireInformationForm

            If ChangePropertyValue(ItemModel.HireInformationForm, value, "HireInformationForm") Then
                RaisePropertyChanged("HireInformationForm")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("HireInformationForm", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("HireInformationForm", _Description) Then
                _Description = GetTextString("HireInformationForm", "Hire Information Form")
            End If
            Return _Description
        End Get
    End Property

    Public Property HireInformationForm_IsChecked() As Boolean
        Get
            Return HireInformationForm IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' NoChange holds whether a hire form was set before this call; it becomes the old
            ' value reported for HireInformationForm_IsChecked.
            Dim NoChange As Boolean = (HireInformationForm IsNot Nothing)
            If value = False Then
                'Lets set the value to nothing which most of the time should turn this property invisible in the view
                HireInformationForm = Nothing
            Else
                'Lets set the value to default value
                If AvailableTortenixFormLK.Count = 0 Then
                    ' The message title is built by joining "Select " with
                    ' HireInformationForm_Label, so a user-supplied label also changes the title.
                    ' No value is assigned in this branch.
                    BaseViewModel.DisplayMessage("Select " + HireInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' The first entry of AvailableTortenixFormLK becomes the default selection.
                    ' Example: with three forms available, index 0 is chosen no matter which one
                    ' was used before.
                    Me.HireInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    Me.RaisePropertyChanged("HireInformationForm_TortenixFormLK")
                End If
            End If

            RaisePropertyChanged("HireInformationForm_IsChecked")
            RaisePropertyChanged("HireInformationForm_Visible")

            PropertyModified("HireInformationForm_IsChecked", NoChange, True)
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("HireInformationForm")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    ' With Use_Code, an empty hire form is hidden only in View mode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If HireInformationForm Is Nothing Then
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

    Public ReadOnly Property HireInformationForm_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("HireInformationForm")
            If _Description = "" Then
                _Description = "Enter HireInformationForm"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " HireInformationXML"
    Public ReadOnly Property HireInformationXML_Formatted() As String
        Get
            Dim _FormattedValue As String = ""
            ' A user hook can replace the formatted hire XML. Otherwise it is produced by
            ' CoreFunctions.FormatXMLContent from the lazily read value.
            If Not UserGetFormattedValue("HireInformationXML", _FormattedValue) Then
                _FormattedValue = CoreFunctions.FormatXMLContent(HireInformationXML)
            End If
            Return _FormattedValue
        End Get
    End Property

    '''<summary>
    ''' VegaSchemDbObject:HireInformationXML
    '''</summary>
    <VSEditor("tblApplicationLine", "HireInformationXML", MaxLength:=10000)> Public Property HireInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(HireInformationXML Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Lazy read as for the additional information XML, guarded by this field's own
                    ' _Read and _Reading flags, so each XML field is loaded independently.
                    If ItemModel.ObjectState <> ObjectStateEnum.Create AndAlso Not ItemModel.HireInformationXML_Read AndAlso Not ItemModel.HireInformationXML_Reading Then
                        ReadHireInformationXML()
                    End If
                    Return (ItemModel.HireInformationXML)

                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.HireInformationXML

                If ChangePropertyValue(ItemModel.HireInformationXML, value, "HireInformationXML") Then
                    RaisePropertyChanged("HireInformationXML")
                    RaisePropertyChanged("HireInformationXML_Formatted")
                End If
                ' The hire XML has its own modified flag, separate from the additional information
                ' XML, so each field records its own write.
                ItemModel.HireInformationXML_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("HireInformationXML", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationXML_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("HireInformationXML", _Description) Then
                _Description = GetTextString("HireInformationXML", "Hire Information XML")
            End If
            Return _Description
        End Get
    End Property

    Public ReadOnly Property HireInformationXML_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("HireInformationXML")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If HireInformationXML = "" Then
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

    Public ReadOnly Property HireInformationXML_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("HireInformationXML")
            If _Description = "" Then
                _Description = "Enter HireInformationXML"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " EnroleeType"
    '''<summary>
    ''' VegaSchemDbObject:EnroleeType
    '''</summary>
    <VSEditor("tblApplicationLine", "EnroleeType")> Public Property EnroleeType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the fixed number 1 for this integer field.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return (ItemModel.EnroleeType)
                Else
                    ' Returning Nothing from an Integer property yields 0 in Visual Basic, so a
                    ' line without a model reports EnroleeType 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' EnroleeType is not nullable, so there is no Nothing case; every call writes an
            ' integer and sets the modified flags.
            Dim oldValue As Integer = ItemModel.EnroleeType

            If ChangePropertyValue(ItemModel.EnroleeType, value, "EnroleeType") Then
                RaisePropertyChanged("EnroleeType")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("EnroleeType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EnroleeType_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("EnroleeType", _Description) Then
                _Description = GetTextString("EnroleeType", "Enrolee Type")
            End If
            Return _Description
        End Get
    End Property

    Public ReadOnly Property EnroleeType_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("EnroleeType")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    ' In View mode a value of 0 hides the field. That covers both an unset model
                    ' value and the case where no model is loaded, since the getter returns 0 for
                    ' both.
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If EnroleeType = 0 Then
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

    Public ReadOnly Property EnroleeType_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("EnroleeType")
            If _Description = "" Then
                _Description = "Enter EnroleeType"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " ApplicationLineNo"
    '''<summary>
    ''' VegaSchemDbObject:ApplicationLineNo
    '''</summary>
    <VSEditor("tblApplicationLine", "ApplicationLineNo")> Public Property ApplicationLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' The line number is read from the model as an integer, with no lazy loading
                    ' or conversion.
                    Return (ItemModel.ApplicationLineNo)
                Else
                    ' Nothing converts to 0 here, matching the 0 that the visibility rule below
                    ' treats as empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' Example: renumbering a line from 2 to 3 passes 2 to PropertyModified as the old
            ' value and raises ApplicationLineNo if ChangePropertyValue reports the change.
            Dim oldValue As Integer = ItemModel.ApplicationLineNo

            If ChangePropertyValue(ItemModel.ApplicationLineNo, value, "ApplicationLineNo") Then
                RaisePropertyChanged("ApplicationLineNo")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ApplicationLineNo", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationLineNo_Label() As String
        Get
            Dim _Description As String = ""
            If Not UserGetLabelDsc("ApplicationLineNo", _Description) Then
                _Description = GetTextString("ApplicationLineNo", "Application Line No")
            End If
            Return _Description
        End Get
    End Property

    Public ReadOnly Property ApplicationLineNo_Visible() As Boolean
        Get
            Dim checkResult As CheckVisibilityEnum = UserCodeCheckVisibility("ApplicationLineNo")
            Select Case checkResult
                Case CheckVisibilityEnum.No_Ignore_Visibility
                    Return False
                Case CheckVisibilityEnum.Yes_Ignore_Visibility
                    Return True
                Case CheckVisibilityEnum.Use_Code
                    ' In View mode an ApplicationLineNo of 0 is hidden; a nonzero number, or any
                    ' mode other than View, shows it.
                    If Me.ViewMode = ViewModeEnum.View Then
                        'Example  of hiding a value

                        If ApplicationLineNo = 0 Then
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

    Public ReadOnly Property ApplicationLineNo_ToolTip() As String
        Get
            Dim _Description As String = Me.UserDefinedToolTip("ApplicationLineNo")
            If _Description = "" Then
                _Description = "Enter ApplicationLineNo"
            End If
            Return _Description
        End Get
    End Property

#End Region

#Region " ServiceType"
    '''<summary>
    ''' VegaSchemDbObject:ServiceType
    '''</summary>
    <VSEditor("tblApplicationLine", "ServiceType")> Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' ServiceType is a plain Guid rather than a nullable one, so the model value
                    ' is returned directly.
                    Return (ItemModel.ServiceType)
                Else
                    ' For a non-nullable Guid, returning Nothing gives the Guid default value
                    ' rather than a missing value.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' The setter follows the same sequence as the other fields, and a Guid cannot be
            ' Nothing, so every call writes a value and marks the model, this item and an attached
            ' parent as modified.
            Dim oldValue As Guid = ItemModel.ServiceType

            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ServiceType", oldValue, True)
        End Set
    End Property

#End Region

#End Region

#Region " Additional ViewModelCollection Count Properties"

#End Region

#Region " Mapped Properties "

#End Region

#Region " Business Methods (Registered) "

#End Region

#Region " Base Overrides "


#End Region

#Region " Custom Methods "

#End Region

#Region " Child Methods "

#End Region

#End Region


End Class
