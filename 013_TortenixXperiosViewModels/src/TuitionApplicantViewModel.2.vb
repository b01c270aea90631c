' Exposes fields of a tuition applicant record to bound views, each through a value property with
' label, tooltip and sometimes visibility companions. Reads resolve in a fixed order: design mode
' first, then the ItemModel held by the view model, then the LKTuitionApplicantViewModel lookup
' queried by property name, and otherwise the type's default. Writes go only to ItemModel. A
' setter raises notifications for the field and its dependent companions only when
' ChangePropertyValue reports True. It then marks ItemModel, the parent collection when Attached,
' and the view model as modified, and reports the earlier value through PropertyModified. Labels
' and tooltips prefer user-defined text and fall back to XperiosLanguage strings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


#Region "Booker"


    ''' <summary>
    ''' UserGetLabelDsc fills _Label through its second argument and returns True when a user label
    ''' exists. Only when it returns False is the language table consulted, keyed by the bare field
    ''' name "Booker", with the literal "Booker" as the second argument.
    ''' </summary>
    Public Overrides ReadOnly Property Booker_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Booker), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Booker), "Booker")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. VB string equality treats Nothing as equal to "", so either an
    ''' empty or a Nothing result falls through to the language lookup. That lookup's key is the
    ''' field name with _ToolTip appended, which keeps tooltip entries apart from label entries.
    ''' </summary>
    Public Overrides ReadOnly Property Booker_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Booker))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Booker_ToolTip), "Enter Booker")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "Bursary1"

    ''' <summary>
    ''' Nullable reads: when ItemModel holds no value the getter returns Nothing rather than a Guid,
    ''' so both the HasValue branch and its Else branch give a null nullable whenever the model
    ''' field is unset.
    ''' </summary>
    Public Overrides Property Bursary1 As Nullable(Of System.Guid)
        Get
            ' Design mode is tested before ItemModel, so the fixed literal is returned even when a
            ' model is present.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                ' Reached only when no ItemModel is set; the value comes from the lookup view
                ' model, read as a nullable Guid under the key produced by NameOf(Bursary1).
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of System.Guid))(NameOf(Bursary1))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            ' Without an ItemModel the assignment is dropped silently, even though the getter may
            ' still read through LKTuitionApplicantViewModel, so a lookup-backed instance cannot
            ' be written through this property.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified at the end of the
                ' setter receives the value that was stored before this assignment.
                Dim old_value = ItemModel.Bursary1
                ' Bursary1_Visible and Bursary1_BursaryLK depend on Bursary1 and are
                ' refreshed only when the stored value actually changed.
                If ChangePropertyValue(ItemModel.Bursary1, value, NameOf(Bursary1)) Then
                    RaisePropertyChanged(NameOf(Bursary1))
                    RaisePropertyChanged(NameOf(Bursary1_Visible))
                    RaisePropertyChanged(NameOf(Bursary1_BursaryLK))
                End If
                ' These four steps run whether or not ChangePropertyValue reported a change.
                ' Assigning the current value again therefore still marks ItemModel, the parent
                ' collection (when Attached) and this view model as modified, and still calls
                ' PropertyModified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True; a detached view model
                ' flags only itself and its model.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary1), old_value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label key here is "Bursary1" while the tooltip key is "Bursary1_ToolTip", and each is
    ''' looked up only after the user-defined text is absent.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary1), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Bursary1), "Bursary 1")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Bursary1))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Bursary1_ToolTip), "Enter Bursary 1")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "Bursary1Amt"

    ''' <summary>
    ''' Return Nothing in a Decimal property yields 0D, because Nothing converts to the value type's
    ''' default. With neither ItemModel nor lookup the amount reads as 0, while design mode reads as
    ''' 1.
    ''' </summary>
    Public Overrides Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)(NameOf(Bursary1Amt))
            Else
                ' Nothing becomes 0D here. For example, a view model with both ItemModel and
                ' LKTuitionApplicantViewModel unset reports Bursary1Amt = 0, which a caller cannot
                ' tell apart from a stored zero.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.Bursary1Amt
                ' A change re-raises only the amount and Bursary1Amt_Formatted; amounts have no
                ' visibility or lookup companion to refresh.
                If ChangePropertyValue(ItemModel.Bursary1Amt, value, NameOf(Bursary1Amt)) Then
                    RaisePropertyChanged(NameOf(Bursary1Amt))
                    RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary1Amt), old_value, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary1Amt), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt), "Bursary 1 Amt")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt_ToolTip), "Enter Bursary 1 Amt")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "Bursary2"

    ''' <summary>
    ''' Follows the same read chain as Bursary1; an unset model value and an absent model both give
    ''' Nothing.
    ''' </summary>
    Public Overrides Property Bursary2 As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Bursary2.HasValue Then
                    Return ItemModel.Bursary2
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of System.Guid))(NameOf(Bursary2))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            ' Dependent notifications wait on ChangePropertyValue, but the dirty marking after the
            ' If does not.
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.Bursary2
                ' Bursary2_Visible and Bursary2_BursaryLK are refreshed with Bursary2, and
                ' only when it changed.
                If ChangePropertyValue(ItemModel.Bursary2, value, NameOf(Bursary2)) Then
                    RaisePropertyChanged(NameOf(Bursary2))
                    RaisePropertyChanged(NameOf(Bursary2_Visible))
                    RaisePropertyChanged(NameOf(Bursary2_BursaryLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary2), old_value, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Bursary2), "Bursary 2")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Bursary2))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Bursary2_ToolTip), "Enter Bursary 2")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "Bursary2Amt"

    ''' <summary>
    ''' Falls back to 0D when no source is available, and to 1 in design mode, as Bursary1Amt does.
    ''' </summary>
    Public Overrides Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)(NameOf(Bursary2Amt))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.Bursary2Amt
                ' Only the raw amount and Bursary2Amt_Formatted are notified on a change, so
                ' anything showing the formatted text re-reads it.
                If ChangePropertyValue(ItemModel.Bursary2Amt, value, NameOf(Bursary2Amt)) Then
                    RaisePropertyChanged(NameOf(Bursary2Amt))
                    RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary2Amt), old_value, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2Amt), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt), "Bursary 2 Amt")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Bursary2Amt))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt_ToolTip), "Enter Bursary 2 Amt")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "ChangeRequestDate"

    ''' <summary>
    ''' The date is nullable, so an unset model date reads as Nothing; the lookup path reads it as a
    ''' nullable DateTime under the key "ChangeRequestDate".
    ''' </summary>
    Public Overrides Property ChangeRequestDate As Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ChangeRequestDate.HasValue Then
                    Return ItemModel.ChangeRequestDate
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of System.DateTime))(NameOf(ChangeRequestDate))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.ChangeRequestDate
                ' A change raises three notifications: the raw date, ChangeRequestDate_Formatted
                ' and ChangeRequestDate_Visible. Anything derived from the date therefore re-reads
                ' it after an edit.
                If ChangePropertyValue(ItemModel.ChangeRequestDate, value, NameOf(ChangeRequestDate)) Then
                    RaisePropertyChanged(NameOf(ChangeRequestDate))
                    RaisePropertyChanged(NameOf(ChangeRequestDate_Formatted))
                    RaisePropertyChanged(NameOf(ChangeRequestDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ChangeRequestDate), old_value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User label first through UserGetLabelDsc; otherwise the language string keyed
    ''' "ChangeRequestDate" with "Change Request Date" as the second argument.
    ''' </summary>
    Public Overrides ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(ChangeRequestDate), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestDate), "Change Request Date")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(ChangeRequestDate))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestDate_ToolTip), "Enter Change Request Date")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "ChangeRequestInfo"

    ''' <summary>
    ''' String fields read straight from ItemModel without a HasValue test, so a Nothing stored in
    ''' the model comes back as Nothing.
    ''' </summary>
    Public Overrides Property ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ChangeRequestInfo
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)(NameOf(ChangeRequestInfo))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely. The model keeps its old text, no
            ' notification is raised and no modified flag is set, so a binding that pushes Nothing
            ' leaves the record untouched.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim old_value = ItemModel.ChangeRequestInfo
                    ' Unlike the Guid and date fields, this text has no companion property to
                    ' notify; only ChangeRequestInfo itself is re-raised.
                    If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, NameOf(ChangeRequestInfo)) Then
                        RaisePropertyChanged(NameOf(ChangeRequestInfo))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(ChangeRequestInfo), old_value, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(ChangeRequestInfo), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestInfo), "Change Request Info")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(ChangeRequestInfo))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestInfo_ToolTip), "Enter Change Request Info")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "ConnectionRequestCnt"

    ''' <summary>
    ''' Declared here without Overrides and tagged with VSEditor naming table "tblTuitionApplicant"
    ''' and column "ConnectionRequestCnt". As a Byte the count ranges 0 to 255, design mode reads 1,
    ''' and the final Nothing fallback reads as 0.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ConnectionRequestCnt")>
    Public Property ConnectionRequestCnt As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ConnectionRequestCnt
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Byte)(NameOf(ConnectionRequestCnt))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.ConnectionRequestCnt
                ' The single-line If gates only the notification on ChangePropertyValue; the
                ' following lines always mark the record modified.
                If ChangePropertyValue(ItemModel.ConnectionRequestCnt, value, NameOf(ConnectionRequestCnt)) Then RaisePropertyChanged(NameOf(ConnectionRequestCnt))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ConnectionRequestCnt), old_value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared without Overrides, unlike the bursary and debtor labels, but it resolves text the
    ''' same way: user label first, then the language key "ConnectionRequestCnt".
    ''' </summary>
    Public ReadOnly Property ConnectionRequestCnt_Label() As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(ConnectionRequestCnt), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(ConnectionRequestCnt), "Connection Request Cnt")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility decide outright. Notspecified yields True in
    ''' Input, Display, Search and every other view mode, so only an explicit Hide removes the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ConnectionRequestCnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ConnectionRequestCnt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All three ViewMode branches return True; they differ only in which modes
                    ' they name.
                    Select Case ViewMode
                        Case TortenixCoreEnums.VSViewModeEnum.Input, TortenixCoreEnums.VSViewModeEnum.Display
                            Return True
                        Case TortenixCoreEnums.VSViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases match.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip key is "ConnectionRequestCnt_ToolTip"; a user-defined tooltip that is empty or
    ''' Nothing falls through to it.
    ''' </summary>
    Public ReadOnly Property ConnectionRequestCnt_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(ConnectionRequestCnt))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(ConnectionRequestCnt_ToolTip), "Enter Connection Request Cnt")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "CurrentLevel"

    ''' <summary>
    ''' VSEditor carries MaxLength 500 along with the table and column names; the setter itself
    ''' passes any non-Nothing string to ChangePropertyValue without checking its length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CurrentLevel Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CurrentLevel
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)(NameOf(CurrentLevel))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with ChangeRequestInfo, assigning Nothing changes nothing and sets no modified
            ' flag.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim old_value = ItemModel.CurrentLevel
                    If ChangePropertyValue(ItemModel.CurrentLevel, value, NameOf(CurrentLevel)) Then RaisePropertyChanged(NameOf(CurrentLevel))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(CurrentLevel), old_value, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentLevel_Label() As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(CurrentLevel), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(CurrentLevel), "Current Level")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Unlike ConnectionRequestCnt_Visible, the Notspecified case here depends on the field's own
    ''' content in Display mode, while Input, Search and any other mode always show it.
    ''' </summary>
    Public ReadOnly Property CurrentLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CurrentLevel))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.VSViewModeEnum.Display
                            ' VB's = treats Nothing as equal to "", so both a null and an empty
                            ' CurrentLevel return False. For example, in Display mode a
                            ' CurrentLevel of "A1" gives True, while Nothing gives False. The
                            ' value is read through the property getter, so in design mode the
                            ' literal is tested.
                            If CurrentLevel = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip key is "CurrentLevel_ToolTip", separate from the label key "CurrentLevel".
    ''' </summary>
    Public ReadOnly Property CurrentLevel_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(CurrentLevel))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(CurrentLevel_ToolTip), "Enter Current Level")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "Debtor"

    ''' <summary>
    ''' Nullable Guid read through the usual chain. Without ItemModel, the lookup is asked for the
    ''' key "Debtor".
    ''' </summary>
    Public Overrides Property Debtor As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of System.Guid))(NameOf(Debtor))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.Debtor
                ' A changed Debtor re-raises Debtor_Visible and Debtor_DebtorLK with it. An
                ' unchanged assignment raises nothing here but still runs the modified marking
                ' below.
                If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) Then
                    RaisePropertyChanged(NameOf(Debtor))
                    RaisePropertyChanged(NameOf(Debtor_Visible))
                    RaisePropertyChanged(NameOf(Debtor_DebtorLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Debtor), old_value, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Debtor))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Debtor_ToolTip), "Enter Debtor")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "Discount"

    ''' <summary>
    ''' Like the amounts, Discount reads 1 in design mode and 0D when neither ItemModel nor the
    ''' lookup is available.
    ''' </summary>
    Public Overrides Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)(NameOf(Discount))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.Discount
                ' A change notifies Discount_Formatted as well, so any formatted text bound to it
                ' is re-read.
                If ChangePropertyValue(ItemModel.Discount, value, NameOf(Discount)) Then
                    RaisePropertyChanged(NameOf(Discount))
                    RaisePropertyChanged(NameOf(Discount_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Discount), old_value, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(Discount), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(Discount), "Discount")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Discount))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(Discount_ToolTip), "Enter Discount")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeID"

    ''' <summary>
    ''' Same read chain and nullable handling as the other Guid fields; an unset model value reads
    ''' as Nothing.
    ''' </summary>
    Public Overrides Property DiscountCodeID As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DiscountCodeID.HasValue Then
                    Return ItemModel.DiscountCodeID
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                ' The lookup key comes from NameOf(DiscountCodeID), so renaming the property
                ' changes the key passed to GetValue.
                Return LKTuitionApplicantViewModel.GetValue(Of Nullable(Of System.Guid))(NameOf(DiscountCodeID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim old_value = ItemModel.DiscountCodeID
                ' DiscountCodeID_Visible and DiscountCodeID_DiscountCodeLK depend on
                ' DiscountCodeID and are refreshed only on a change.
                If ChangePropertyValue(ItemModel.DiscountCodeID, value, NameOf(DiscountCodeID)) Then
                    RaisePropertyChanged(NameOf(DiscountCodeID))
                    RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
                    RaisePropertyChanged(NameOf(DiscountCodeID_DiscountCodeLK))
                End If
                ' Runs for every non-null-model assignment, including repeats of the stored value,
                ' so PropertyModified may receive an old value equal to the new one.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(DiscountCodeID), old_value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label key is "DiscountCodeID", and "Discount Code ID" is passed as the second argument
    ''' to GetLanguageString.
    ''' </summary>
    Public Overrides ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID), _Label) Then
                _Label = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID), "Discount Code ID")
            End If
            Return _Label
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(DiscountCodeID))
            If _ToolTip = "" Then _ToolTip = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID_ToolTip), "Enter Discount Code ID")
            Return _ToolTip
        End Get
    End Property

#End Region

#Region "DiscountDsc"

    ''' <summary>
    ''' Readable through the same design-mode, ItemModel and lookup chain as the other text fields.
    ''' The setter body is empty, so assignments leave ItemModel unchanged, raise no notification
    ''' and set no modified flag.
    ''' </summary>
    Public Overrides Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)(NameOf(DiscountDsc))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
        End Set
    End Property

#End Region

End Class
