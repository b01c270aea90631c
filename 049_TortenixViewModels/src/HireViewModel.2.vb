' Exposes the fields of a hire record to a bound UI as properties. Most fields come with label,
' visibility and tooltip companions, and some also have formatted or IsChecked companions. Getters
' read from ItemModel when one is attached and otherwise from LKHireViewModel by column name;
' design mode returns fixed placeholders instead. Setters write into ItemModel and raise change
' notifications only when ChangePropertyValue reports a change, then mark the model, the parent
' collection when attached, and this view model as modified, and pass the old value to
' PropertyModified. User-code hooks get the first say on visibility, labels, tooltips and
' formatting, and the built-in defaults apply only when a hook declines.
Imports Tortenix.Core
Imports Tortenix.Xperios.Core.BaseModel
Imports Tortenix.Core.CoreFunctions
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.BaseViewModel
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports System.ComponentModel

''' <summary>
''' ViewModel that wraps around the HireModel
''' </summary>
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Constructors"

#End Region

#Region "ViewModel Properties"

#End Region

#Region "Property Access Methods"

#Region "AdditionalInformationForm"

    ''' <summary>
    ''' The pattern used by every _Visible property: an OFF hook result hides the field and ON shows
    ''' it. AUTO shows it in every mode except View, where it is hidden if the field has no value.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        ' Only View mode hides an absent form. In any other mode, AUTO shows it
                        ' even when AdditionalInformationForm is Nothing.
                        If AdditionalInformationForm Is Nothing Then Return False
                    End If
                    Return True
            End Select
            ' Reached only for hook results other than OFF, ON and AUTO, which are hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            ' VB's = treats Nothing as equal to "", so a hook that returns either Nothing or an
            ' empty string falls back to the default text.
            Dim s As String = UserDefinedToolTip("AdditionalInformationForm")
            If s = "" Then s = "Enter AdditionalInformationForm"
            Return s
        End Get
    End Property

#End Region

#Region "AdditionalInformationXML"

    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim s As String = ""
            ' When UserGetFormattedValue returns True, s already holds the text to show. Otherwise
            ' the raw XML goes through CoreFunctions.FormatXMLContent. Reading
            ' AdditionalInformationXML here goes through its getter, so this can trigger the lazy
            ' read.
            If Not UserGetFormattedValue("AdditionalInformationXML", s) Then
                Return CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' The attribute names column AdditionalInformationXML of tblHire with a 10000-character limit.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public Property AdditionalInformationXML As String
        Get
            ' Design mode returns placeholder text, so a designer can render the field without any
            ' model.
            If Bootstrapper.isDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Loads the XML on first access, but only for a model that is stored (not
                    ' Added); a new model returns whatever it already holds. The
                    ' _Reading check stops a getter call made while a read is in progress from
                    ' starting a second read.
                    If ItemModel.ObjectState <> ObjectStateEnum.Added AndAlso Not ItemModel.AdditionalInformationXML_Read AndAlso Not ItemModel.AdditionalInformationXML_Reading Then
                        ReadAdditionalInformationXML()
                    End If
                    Return ItemModel.AdditionalInformationXML
                ElseIf LKHireViewModel IsNot Nothing Then
                    ' Without an ItemModel the value is looked up by column name on
                    ' LKHireViewModel, and no lazy read happens on this path.
                    Return LKHireViewModel.GetValue(Of String)("AdditionalInformationXML")
                End If
            End If
            ' Reached when neither source exists; for a String this is Nothing.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: nothing changes and no flag or notification is
            ' raised. Assigning "" is the only way to empty the field through this setter.
            If value IsNot Nothing Then
                ' The old value is captured first so PropertyModified can report it. Like every
                ' setter in this class, this dereferences ItemModel directly, so it requires an
                ' attached model even though the getter can fall back to LKHireViewModel.
                Dim current As String = ItemModel.AdditionalInformationXML
                ' Notifications fire only when ChangePropertyValue returns True. The _Formatted
                ' property is notified as well because its text is derived from this value.
                If ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    RaisePropertyChanged("AdditionalInformationXML")
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If
                ' Flags the XML field itself as modified, separately from the _Read and _Reading
                ' flags the getter checks. This and the following steps run whether or not the
                ' value actually differed.
                ItemModel.AdditionalInformationXML_Modified = True
                ' Order used by every setter: mark the model, then the parent collection, then
                ' this view model, then report through PropertyModified. The parent collection is
                ' touched only while Attached, so a detached view model leaves ParentCollection
                ' alone.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("AdditionalInformationXML", current, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim sCaption As String = ""
            ' UserGetLabelDsc can supply a caption through sCaption. When it returns False, the
            ' caption comes from EnsembleViewModel.GetTextString, keyed by the field name, with a
            ' spaced default such as "Additional Information XML".
            If Not UserGetLabelDsc("AdditionalInformationXML", sCaption) Then sCaption = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
            Return sCaption
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        ' This comparison is True for both Nothing and "". Calling the getter here
                        ' can start the lazy read for a stored model.
                        If AdditionalInformationXML = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("AdditionalInformationXML")
            If s = "" Then s = "Enter AdditionalInformationXML"
            Return s
        End Get
    End Property

#End Region

#Region "ResourceGroup"

    ''' <summary>
    ''' The attribute names column ResourceGroup of tblHire, with no length limit.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns an empty Guid.
                Return New Guid
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceGroup
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of Guid)("ResourceGroup")
                End If
            End If
            ' For a non-nullable Guid, Return Nothing yields Guid.Empty. A missing model and a
            ' missing lookup therefore read as the empty Guid rather than as null.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Unlike the String setters, there is no Nothing guard; a Guid value can always be
            ' assigned.
            Dim current As Guid = ItemModel.ResourceGroup
            If ChangePropertyValue(Of Guid)(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                RaisePropertyChanged("ResourceGroup")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourceGroup", current, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("ResourceGroup", sCaption) Then sCaption = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            Return sCaption
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    ' The View-mode branch is empty, so under AUTO this field is shown in every
                    ' mode, even when it holds Guid.Empty.
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ResourceGroup")
            If s = "" Then s = "Enter ResourceGroup"
            Return s
        End Get
    End Property

#End Region

#Region "Quantity"

    ''' <summary>
    ''' Maps to column Quantity of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public Property Quantity As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode shows a quantity of 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Quantity
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of Integer)("Quantity")
                End If
            End If
            ' For an Integer, Nothing is 0. With neither a model nor a lookup, Quantity reads 0,
            ' and Quantity_Visible then hides it in View mode.
            Return Nothing
        End Get
        Set(value As Integer)
            Dim current As Integer = ItemModel.Quantity
            If ChangePropertyValue(Of Integer)(ItemModel.Quantity, value, "Quantity") Then
                RaisePropertyChanged("Quantity")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Quantity", current, True)
        End Set
    End Property

    Public ReadOnly Property Quantity_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("Quantity", sCaption) Then sCaption = EnsembleViewModel.GetTextString("Quantity", "Quantity")
            Return sCaption
        End Get
    End Property

    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        ' Zero counts as empty. For example, in View mode a Quantity of 0 is
                        ' hidden and a Quantity of 2 is shown; in Edit or other modes, 0 is still
                        ' shown.
                        If Quantity = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Quantity_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("Quantity")
            If s = "" Then s = "Enter Quantity"
            Return s
        End Get
    End Property

#End Region

#Region "Booker"

    ''' <summary>
    ''' Booker is a nullable Guid, and Nothing means no booker is set. That state drives both
    ''' Booker_IsChecked and Booker_Visible.
    ''' </summary>
    <VSEditor("tblHire", "Booker")>
    Public Property Booker As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a non-null empty Guid, so the designer shows the field as
                ' checked and visible.
                Return New System.Guid
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Booker
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of System.Guid?)("Booker")
                End If
            End If
            ' For Guid?, Nothing here is a null value, not Guid.Empty.
            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' Assigning Nothing is accepted and clears the booker; this is the path
            ' Booker_IsChecked uses.
            Dim current As Guid? = ItemModel.Booker
            If ChangePropertyValue(Of System.Guid?)(ItemModel.Booker, value, "Booker") Then
                RaisePropertyChanged("Booker")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Booker", current, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("Booker", sCaption) Then sCaption = EnsembleViewModel.GetTextString("Booker", "Booker")
            Return sCaption
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived from whether Booker has a value; no separate flag is stored.
    ''' </summary>
    Public Property Booker_IsChecked As Boolean
        Get
            Return Booker IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim current As Boolean = Booker IsNot Nothing
            ' Unchecking clears Booker through its own setter, which raises Booker's notification
            ' and marks the model modified. Checking changes nothing, so the getter keeps
            ' returning False until a Booker value is assigned elsewhere.
            If value = False Then
                Booker = Nothing
            Else
            End If
            ' Raised in both branches. Booker_Visible depends on Booker in View mode, so it may
            ' change when the box is unchecked.
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            ' Reports the checkbox state as it was before this call.
            PropertyModified("Booker_IsChecked", current, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode the field is hidden only when no booker is set; an empty
                        ' Guid still counts as set.
                        If Booker Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("Booker")
            If s = "" Then s = "Enter Booker"
            Return s
        End Get
    End Property

#End Region

#Region "HirerID"

    ''' <summary>
    ''' HirerID is non-nullable, so an absent value reads as Guid.Empty, and it has no IsChecked
    ''' companion.
    ''' </summary>
    <VSEditor("tblHire", "HirerID")>
    Public Property HirerID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HirerID
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of Guid)("HirerID")
                End If
            End If
            ' Yields Guid.Empty when neither ItemModel nor LKHireViewModel exists.
            Return Nothing
        End Get
        Set(value As Guid)
            Dim current As Guid = ItemModel.HirerID
            If ChangePropertyValue(Of Guid)(ItemModel.HirerID, value, "HirerID") Then
                RaisePropertyChanged("HirerID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("HirerID", current, True)
        End Set
    End Property

    Public ReadOnly Property HirerID_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("HirerID", sCaption) Then sCaption = EnsembleViewModel.GetTextString("HirerID", "Hirer ID")
            Return sCaption
        End Get
    End Property

    Public ReadOnly Property HirerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HirerID")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    ' The View-mode branch is empty, so under AUTO HirerID is always shown.
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HirerID_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("HirerID")
            If s = "" Then s = "Enter HirerID"
            Return s
        End Get
    End Property

#End Region

#Region "PupilID"

    ''' <summary>
    ''' PupilID is nullable and follows the same pattern as Booker: Nothing means no pupil, and it
    ''' drives PupilID_IsChecked.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' The non-null empty Guid makes the designer treat PupilID as present.
                Return New Guid
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilID
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of Guid?)("PupilID")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim current As Guid? = ItemModel.PupilID
            If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilID", current, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("PupilID", sCaption) Then sCaption = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            Return sCaption
        End Get
    End Property

    ''' <summary>
    ''' Derived from PupilID. Unchecking clears PupilID through its setter; checking leaves it
    ''' unchanged, so the state stays False until a pupil is assigned.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim current As Boolean = PupilID IsNot Nothing
            If value = False Then
                PupilID = Nothing
            Else
            End If
            ' Raised in both branches, because PupilID_Visible depends on PupilID being set in
            ' View mode.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", current, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        If PupilID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("PupilID")
            If s = "" Then s = "Enter PupilID"
            Return s
        End Get
    End Property

#End Region

#Region "ApplyVAT"

    ''' <summary>
    ''' The attribute names column ApplyVAT of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "ApplyVAT")>
    Public Property ApplyVAT As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplyVAT
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of Boolean)("ApplyVAT")
                End If
            End If
            ' For a Boolean, Nothing is False, so a missing source reads as "do not apply".
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim current As Boolean = ItemModel.ApplyVAT
            If ChangePropertyValue(Of Boolean)(ItemModel.ApplyVAT, value, "ApplyVAT") Then
                RaisePropertyChanged("ApplyVAT")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ApplyVAT", current, True)
        End Set
    End Property

    Public ReadOnly Property ApplyVAT_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("ApplyVAT", sCaption) Then sCaption = EnsembleViewModel.GetTextString("ApplyVAT", "Apply VAT")
            Return sCaption
        End Get
    End Property

    Public ReadOnly Property ApplyVAT_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyVAT")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    ' The empty branch means ApplyVAT is shown in every mode under AUTO, whether
                    ' it is True or False.
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplyVAT_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ApplyVAT")
            If s = "" Then s = "Enter ApplyVAT"
            Return s
        End Get
    End Property

#End Region

#Region "ActivityRate"

    ''' <summary>
    ''' ActivityRate is nullable. Its IsChecked companion chooses a rate when ticked instead of
    ''' leaving the field empty.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityRate
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of Guid?)("ActivityRate")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim current As Guid? = ItemModel.ActivityRate
            If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate, value, "ActivityRate") Then
                RaisePropertyChanged("ActivityRate")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivityRate", current, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("ActivityRate", sCaption) Then sCaption = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            Return sCaption
        End Get
    End Property

    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The previous checked state is taken before any branch runs, so PropertyModified
            ' reports what the checkbox showed before this call.
            Dim current As Boolean = ActivityRate IsNot Nothing
            If value = False Then
                ' Unchecking clears the rate through the ActivityRate setter, which marks the
                ' model modified.
                ActivityRate = Nothing
            Else
                ' Ticking with an empty AvailableActivityRateLK only shows a message. ActivityRate
                ' stays Nothing, so the getter still returns False after the UI asked for True,
                ' and the notification below lets the bound checkbox reread that.
                If AvailableActivityRateLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Otherwise the entry at index 0 is assigned through
                    ' ActivityRate_ActivityRateLK. For example, with three available rates the
                    ' first is picked, and unchecking then re-ticking picks index 0 again rather
                    ' than restoring an earlier choice.
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified("ActivityRate_IsChecked", current, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode only when no rate is set.
                        If ActivityRate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ActivityRate")
            If s = "" Then s = "Enter ActivityRate"
            Return s
        End Get
    End Property

#End Region

#Region "Status"

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue wins when it returns True; otherwise the single-letter code is
            ' mapped to a word.
            If Not UserGetFormattedValue("Status", s) Then
                If Status Is Nothing Then
                    Return ""
                Else
                    ' For example, "O" gives "Offered" and "R" gives "Requested". Any code not
                    ' listed here, and Nothing, both give "".
                    Select Case Status
                        Case "A" : Return "Accepted"
                        Case "C" : Return "Cancelled"
                        Case "O" : Return "Offered"
                        Case "R" : Return "Requested"
                        Case Else : Return ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The 1-character limit fits the single-letter codes that Status_Formatted maps.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode uses "A", which Status_Formatted shows as "Accepted".
                Return "A"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status
                ElseIf LKHireViewModel IsNot Nothing Then
                    Return LKHireViewModel.GetValue(Of String)("Status")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other String setters, Nothing is ignored and leaves the status
            ' unchanged.
            If value IsNot Nothing Then
                Dim current As String = ItemModel.Status
                ' Status_Formatted is notified together with Status, because its text depends on
                ' the code.
                If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Status", current, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc("Status", sCaption) Then sCaption = EnsembleViewModel.GetTextString("Status", "Status")
            Return sCaption
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.OFF
                    Return False
                Case CheckVisibilityEnum.ON
                    Return True
                Case CheckVisibilityEnum.AUTO
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when the code is Nothing or "". Unknown codes still
                        ' show, even though Status_Formatted gives "" for them.
                        If Status = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("Status")
            ' The fallback text describes the field rather than following the "Enter …" wording
            ' used elsewhere.
            If s = "" Then s = "Current Status of the Hire"
            Return s
        End Get
    End Property

#End Region

#Region "Tags"

    ''' <summary>
    ''' Tags has only a value property here, with no label, visibility or tooltip companion, and it
    ''' is limited to 4000 characters.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Tags
                ElseIf LKHireViewModel IsNot Nothing Then
                    ' Read by column name from LKHireViewModel when no ItemModel is attached.
                    Return LKHireViewModel.GetValue(Of String)("Tags")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so tags can be emptied only by assigning "".
            If value IsNot Nothing Then
                Dim current As String = ItemModel.Tags
                ' Only Tags is notified, because no derived property depends on it.
                If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                ' Runs even when the tags are unchanged, so re-assigning the same text still marks
                ' the record and the view model as modified.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Tags", current, True)
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Child Property Access Methods"

#End Region

#Region "Methods"

#End Region

#Region "Commands"

#End Region

End Class
