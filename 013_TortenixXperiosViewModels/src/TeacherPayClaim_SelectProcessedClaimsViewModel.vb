' Wraps one row of a processed teacher pay claim listing so a UI can bind to its contact, teacher
' and payment fields. Each property reads from and writes to the typed model held in
' ItemModelBase. Every field comes as a group: the value property, a _Label and _ToolTip whose
' text comes from a user override first and a language lookup second, and a _Visible flag resolved
' from user code and the view mode; the two amounts also have a _Formatted currency text. A setter
' writes into the model, then marks the model, this item and, when attached, the parent collection
' as modified, and finally reports the old value through PropertyModified. The constructor links
' the item to its parent collection before InitialiseViewModel runs; in design mode no link is
' made and getters return placeholder values instead.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaim_SelectProcessedClaimsViewModel
    Inherits ListItemBaseViewModel


#Region "Mapped Relationship Properties" '===============================================================================



#End Region


#Region "Substitution List Properties" '=================================================================================


#End Region


#Region " User Display Properties" '===============================================================================



#End Region

#Region " Parent Properties "

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection; it is Nothing in design mode because
    ''' the constructor never stores the link then.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As TeacherPayClaim_SelectProcessedClaimsViewModelCollection
        Get
            ' CType passes an unset link through as Nothing but throws InvalidCastException if the
            ' stored collection is of another type.
            Return CType(ParentListCollection, TeacherPayClaim_SelectProcessedClaimsViewModelCollection)
        End Get
    End Property

#End Region

#Region " Property Declarations"

    ''' <summary>
    ''' Typed access to ItemModelBase; every field property below reads and writes through this one
    ''' model, so assigning a different model swaps the whole row's data at once.
    ''' </summary>
    Public Property ItemModel() As TeacherPayClaim_SelectProcessedClaimsModel
        Get
            Return CType(ItemModelBase, TeacherPayClaim_SelectProcessedClaimsModel)
        End Get
        Set(value As TeacherPayClaim_SelectProcessedClaimsModel)
            ItemModelBase = value
        End Set
    End Property


    '--
    '-- TeacherPayClaim_SelectProcessedClaims Property Declarations
    '--


    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            ' Design mode returns a fixed placeholder so a designer can show text without any
            ' model; the same pattern holds for every field below.
            If IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                ' The null-conditional read returns Nothing when no model is attached, rather than
                ' throwing.
                Return ItemModel?.FirstName
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored for string fields, so a string can be cleared only by assigning
            ' an empty string; writes are also dropped silently while no model is attached.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before the change so PropertyModified can report what
                ' the field held before this write.
                Dim mOldvalue = ItemModel.FirstName
                ' Change notification is raised only when ChangePropertyValue reports a change,
                ' but the modified flags below are set on every non-Nothing write, even one that
                ' repeats the current value. Example: writing "Ann" over "Ann" raises no FirstName
                ' notification yet still marks the model, the item and an attached collection as
                ' modified.
                If Me.ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                ' Only an item that was attached in the constructor dirties the collection; a
                ' detached item marks just itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called last, after the model and flags are updated, passing the value from
                ' before the write.
                PropertyModified("FirstName", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property FirstName_Label() As String
        Get
            ' UserGetLabelDsc fills Id and returns True when a user-defined label exists;
            ' otherwise the language table is asked for the key "FirstName", with "First Name" as
            ' the fallback text.
            Dim Id = "" : If Not UserGetLabelDsc("FirstName", Id) Then Id = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return Id
        End Get
    End Property


    Public ReadOnly Property FirstName_Visible() As Boolean
        Get

            ' User code decides first: Hide and Show are final, and only Notspecified falls
            ' through to the default rule.
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Form view an empty field is hidden; in every other view mode the field is
                    ' shown. VB string equality treats Nothing as equal to "", so a missing name
                    ' is hidden in Form view too.
                    If Me.ViewMode = ViewModeEnum.Form Then
                        If FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a result outside the three handled cases, which hides the field.
            Return False


        End Get
    End Property


    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            ' A non-empty user-defined tooltip wins; otherwise the language key is the field name
            ' plus "_ToolTip".
            Dim Id = UserDefinedToolTip("FirstName")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same read, write and notification pattern as FirstName, backed by the model's LastName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                Return ItemModel?.LastName
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.LastName
                If Me.ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LastName", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LastName_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("LastName", Id) Then Id = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return Id
        End Get
    End Property


    Public ReadOnly Property LastName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        ' An empty last name hides this field in Form view only, exactly as for
                        ' FirstName.
                        If LastName = "" Then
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


    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("LastName")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same pattern again for Mobile1, with a maximum length of 20 declared for the editor.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Mobile1() As String
        Get
            If IsDesignMode = True Then
                Return "(Mobile1 Value)"
            Else
                Return ItemModel?.Mobile1
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.Mobile1
                If Me.ChangePropertyValue(ItemModel.Mobile1, value, "Mobile1") Then
                    RaisePropertyChanged("Mobile1")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Mobile1", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Mobile1_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("Mobile1", Id) Then Id = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return Id
        End Get
    End Property


    Public ReadOnly Property Mobile1_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        If Mobile1 = "" Then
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


    Public ReadOnly Property Mobile1_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("Mobile1")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("Mobile1_ToolTip", "Enter Mobile 1")
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same pattern for NINumber, declared against the teacher table rather than the contact table.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public Property NINumber() As String
        Get
            If IsDesignMode = True Then
                Return "(NINumber Value)"
            Else
                Return ItemModel?.NINumber
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.NINumber
                If Me.ChangePropertyValue(ItemModel.NINumber, value, "NINumber") Then
                    RaisePropertyChanged("NINumber")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("NINumber", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property NINumber_Label() As String
        Get
            ' The fallback label text is the field name itself, unlike the spaced labels of the
            ' other fields.
            Dim Id = "" : If Not UserGetLabelDsc("NINumber", Id) Then Id = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            Return Id
        End Get
    End Property


    Public ReadOnly Property NINumber_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        If NINumber = "" Then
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


    Public ReadOnly Property NINumber_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("NINumber")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("NINumber_ToolTip", "Enter NINumber")
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Display text for PayAmount, recomputed on each read from the current value.
    ''' </summary>
    Public ReadOnly Property PayAmount_Formatted() As String
        Get
            ' A user formatter can supply the text; otherwise "{0:c}" formats as currency under
            ' the current culture, e.g. 1234.5 becomes "$1,234.50" under en-US.
            Dim Id = "" : If Not UserGetFormattedValue("PayAmount", Id) Then Id = String.Format("{0:c}", PayAmount)
            Return Id
        End Get
    End Property

    <VSEditor("", "PayAmount")>
    Public Property PayAmount() As Decimal
        Get
            ' The design-mode amount of 1 is non-zero, so in Form view the designer still gets
            ' True from PayAmount_Visible.
            If IsDesignMode = True Then
                Return 1
            Else
                Return ItemModel?.PayAmount
            End If
        End Get
        Set(value As Decimal)
            ' Decimal cannot be Nothing, so unlike the string setters only a missing model stops
            ' the write; zero is accepted as an ordinary value.
            If ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.PayAmount
                If Me.ChangePropertyValue(ItemModel.PayAmount, value, "PayAmount") Then
                    RaisePropertyChanged("PayAmount")
                    ' PayAmount_Formatted has no setter of its own, so listeners bound to it are
                    ' told here whenever the amount changes.
                    RaisePropertyChanged("PayAmount_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PayAmount", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PayAmount_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("PayAmount", Id) Then Id = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            Return Id
        End Get
    End Property


    Public ReadOnly Property PayAmount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        ' For amounts the empty test is zero: in Form view 0.00 hides the field
                        ' while 0.01 shows it.
                        If PayAmount = 0 Then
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


    Public ReadOnly Property PayAmount_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("PayAmount")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("PayAmount_ToolTip", "Enter Pay Amount")
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same string pattern as FirstName, backed by the model's PayReference.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public Property PayReference() As String
        Get
            If IsDesignMode = True Then
                Return "(PayReference Value)"
            Else
                Return ItemModel?.PayReference
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.PayReference
                If Me.ChangePropertyValue(ItemModel.PayReference, value, "PayReference") Then
                    RaisePropertyChanged("PayReference")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PayReference", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PayReference_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("PayReference", Id) Then Id = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            Return Id
        End Get
    End Property


    Public ReadOnly Property PayReference_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        If PayReference = "" Then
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


    Public ReadOnly Property PayReference_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("PayReference")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("PayReference_ToolTip", "Enter Pay Reference")
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' TeacherID uses the amount-style setter: Guid is a value type, so there is no Nothing check
    ''' on the incoming value.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ItemModel?.TeacherID
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.TeacherID
                If Me.ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TeacherID", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("TeacherID", Id) Then Id = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Return Id
        End Get
    End Property


    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, TeacherID is shown whenever user code does not
                    ' decide, in every view mode and with no empty test.
                    Return True
            End Select
            ' Reached only for a result outside Hide, Show and Notspecified.
            Return False


        End Get
    End Property


    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("TeacherID")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Same rules as PayAmount_Formatted, applied to TravelAmount.
    ''' </summary>
    Public ReadOnly Property TravelAmount_Formatted() As String
        Get
            Dim Id = "" : If Not UserGetFormattedValue("TravelAmount", Id) Then Id = String.Format("{0:c}", TravelAmount)
            Return Id
        End Get
    End Property

    <VSEditor("", "TravelAmount")>
    Public Property TravelAmount() As Decimal
        Get
            If IsDesignMode = True Then
                Return 1
            Else
                Return ItemModel?.TravelAmount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.TravelAmount
                If Me.ChangePropertyValue(ItemModel.TravelAmount, value, "TravelAmount") Then
                    RaisePropertyChanged("TravelAmount")
                    ' Keeps the derived currency text in step with the amount, as the PayAmount
                    ' setter does.
                    RaisePropertyChanged("TravelAmount_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TravelAmount", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TravelAmount_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("TravelAmount", Id) Then Id = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            Return Id
        End Get
    End Property


    Public ReadOnly Property TravelAmount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        ' A zero travel amount hides the field in Form view, matching the
                        ' PayAmount rule.
                        If TravelAmount = 0 Then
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


    Public ReadOnly Property TravelAmount_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("TravelAmount")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("TravelAmount_ToolTip", "Enter Travel Amount")
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' WorkEmail follows the FirstName pattern, with a longer maximum length of 100 declared for
    ''' the editor.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public Property WorkEmail() As String
        Get
            If IsDesignMode = True Then
                Return "(WorkEmail Value)"
            Else
                Return ItemModel?.WorkEmail
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim mOldvalue = ItemModel.WorkEmail
                If Me.ChangePropertyValue(ItemModel.WorkEmail, value, "WorkEmail") Then
                    RaisePropertyChanged("WorkEmail")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("WorkEmail", mOldvalue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property WorkEmail_Label() As String
        Get
            Dim Id = "" : If Not UserGetLabelDsc("WorkEmail", Id) Then Id = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return Id
        End Get
    End Property


    Public ReadOnly Property WorkEmail_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Form Then
                        If WorkEmail = "" Then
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


    Public ReadOnly Property WorkEmail_ToolTip() As String
        Get
            Dim Id = UserDefinedToolTip("WorkEmail")
            If Id = "" Then Id = XperiosLanguage.GetLanguageString("WorkEmail_ToolTip", "Enter Work Email")
            Return Id
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Reaches the root through the parent collection, so an item without a parent link, including
    ''' any design-mode item, has no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach decides both whether the item joins the parent's VmList and whether its later edits
    ''' mark the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherPayClaim_SelectProcessedClaimsViewModelCollection, Attach As Boolean)
        ' In design mode the parent is not stored and Attached keeps its default, so
        ' ParentCollection and RootViewModel stay Nothing.
        If Not IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Reads back through the typed ParentCollection property, so the item is added to the
            ' same collection that was just stored.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' The type description is set in every mode, before initialisation runs.
        ItemTypeDsc = "TeacherPayClaim_SelectProcessedClaimss"
        ' Runs last, after the parent link and attachment flag are already in place.
        InitialiseViewModel()
    End Sub

End Class
