' Wraps one exam-session-grade record for data binding: its cost, its accompanist cost, its
' accompanist-offer flag, and the exam session and exam board grade it links to. Each editable
' value is read from the loaded ExamSessionGradeModel when one exists, otherwise from the lookup
' view model by column name. Each setter writes into the model, raises change notifications, and
' marks the model, the item, the parent collection when attached, and (through PropertyModified)
' the root view model as modified. Read-only ExamSession_* and ExamBoardGrade_* values come from
' the selected lookup entries, with _Label, _Visible, _ToolTip and _Formatted companions built
' from user overrides first and language strings second. GetItemAsync loads through
' ExamSessionGradeProxy, and SaveDataAsync writes back and then sends a sync update or delete.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ExamSessionGradeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Constructor"
    ''' <summary>
    ''' Sets the parent, model, lookup view model and flags first and calls InitialiseViewModel
    ''' last, so all of them are in place when initialisation runs. ParentViewModel is copied from
    ''' the collection, so a Nothing collection leaves it Nothing. When Attach is True the item adds
    ''' itself to ParentCollection.VmList, so a non-null collection is required in that case. With
    ''' Attach False the item stays out of the list, and its setters never set the collection's
    ''' Modified flag.
    ''' </summary>
    Public Sub New(ParentCollection As ExamSessionGradeViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' Falls back to Nothing instead of dereferencing a missing collection, so a standalone
        ' item can still be built.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attached is also the flag each setter checks before it marks ParentCollection as
        ' modified, so this choice affects later dirty tracking as well as list membership.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel, so it is already set when that call
        ' runs.
        Me.ItemTypeDsc = "ExamSessionGrades"
        ' Runs after every field above has been set.
        InitialiseViewModel()


    End Sub


    ''' <summary>
    ''' Supplies a lookup view model that wraps a new, empty LKExamSessionGradeModel. The field
    ''' getters fall back to this object's GetValue when no ItemModel is loaded.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Me.LKViewModel = New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = New LKExamSessionGradeModel}

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Private fields typed to hold a single exam board grade lookup entry and a single exam
    ''' session lookup entry.
    ''' </summary>
    Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing for a standalone item, and
    ''' RootViewModel and the two lookup list getters then take their no-parent paths.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ExamSessionGradeViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Narrows the base item model to ExamSessionGradeModel and stores into ItemModelBase.
    ''' Assigning here raises no change events and sets no Modified flag, unlike the field setters
    ''' below.
    ''' </summary>
    Public Overloads Property ItemModel() As ExamSessionGradeModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As ExamSessionGradeModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' A format stored by the user through UserGetFormattedValue takes precedence. Otherwise the
    ''' value goes through the currency format of the current culture, so 12.5 shows as 12.50 with
    ''' that culture's currency symbol, and 0 still produces a formatted amount rather than an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Formatted() As String
        Get
            Dim strFmt As String = ""
            'retrieve db value
            If Not Me.UserGetFormattedValue("AccompanistCost", strFmt) Then
                ' String.Format without a provider uses the thread's current culture for the
                ' currency symbol and separators.
                strFmt = String.Format("{0:c}", Me.AccompanistCost)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' Editable accompanist cost for column AccompanistCost of tblExamSessionGrade. The getter
    ''' tries the loaded model, then the lookup view model's value of the same name, and returns 0
    ''' when neither exists. In design mode it returns 1 without touching either source.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "AccompanistCost")>
    Public Property AccompanistCost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The model always wins over the lookup value, so once GetItemAsync has assigned
            ' ItemModel, lookup data no longer affects this property.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AccompanistCost

            ElseIf Me.LKExamSessionGradeViewModel IsNot Nothing Then
                Return Me.LKExamSessionGradeViewModel.GetValue(Of Decimal)("AccompanistCost")

            Else
                Return 0
            End If
        End Get
        Set(value As Decimal)


            ' Without a loaded model the new value is dropped and no flag is set. The lookup view
            ' model is never written to, even though the getter may be showing its value.
            If Me.ItemModel IsNot Nothing Then
                ' Get the current value
                Dim prevVal As Decimal = Me.ItemModel.AccompanistCost
                ' prevVal is captured before the change so PropertyModified can pass the old value
                ' to any user-defined property rules. The Boolean result from ChangePropertyValue
                ' only decides whether change notifications are raised.
                Dim res As Boolean = Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.AccompanistCost, value, "AccompanistCost")
                If res Then
                    RaisePropertyChanged("AccompanistCost")
                    ' AccompanistCost_Formatted is derived from this value, so its binding is
                    ' refreshed together with the raw value.
                    RaisePropertyChanged("AccompanistCost_Formatted")
                End If

                ' These flags are set whether or not ChangePropertyValue reported a change.
                ' Assigning the current value again therefore still marks the model, the item and,
                ' when attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                ' The item's own flag is set before PropertyModified, which then also marks the
                ' root view model through the override in this class.
                Me.Modified = True
                ' PropertyModified is called to check for and run any User Defined Property Rules that have been set
                Me.PropertyModified("AccompanistCost", prevVal)
            End If

        End Set

    End Property

    ''' <summary>
    ''' UserGetLabelDsc returns True when a user-stored caption exists for AccompanistCost.
    ''' Otherwise the language string keyed AccompanistCost is used, with Accompanist Cost passed as
    ''' the fallback text.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("AccompanistCost", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If

            Return strDsc
        End Get

    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. With Notspecified, table view
    ''' hides the column when the cost is 0, and every other view mode shows it. Any other result
    ''' gives False. Example: Notspecified in Table mode with AccompanistCost 0 returns False, and
    ''' with 25 returns True.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            ' The value is read through the getter, so in design mode the fixed 1
                            ' keeps the column visible in table view.
                            If Me.AccompanistCost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any result outside the three known values hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' A user tooltip that comes back empty falls through to the language string keyed
    ''' AccompanistCost_ToolTip, with Enter Accompanist Cost as its fallback text.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_ToolTip() As String
        Get
            Dim sDsc As String = MyBase.UserDefinedToolTip("AccompanistCost")
            If sDsc = "" Then
                sDsc = XperiosLanguage.GetLanguageString("AccompanistCost_ToolTip", "Enter Accompanist Cost")
            End If

            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Follows the same rule as the accompanist cost: a user-defined format overrides the currency
    ''' format. Example: Cost 40 with no user format gives 40.00 with the current culture's currency
    ''' symbol.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim strFmt As String = ""
            'retrieve db value
            If Not Me.UserGetFormattedValue("Cost", strFmt) Then
                strFmt = String.Format("{0:c}", Me.Cost)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' Main cost for column Cost of tblExamSessionGrade. The sources are tried in order: ItemModel,
    ''' then the lookup value named Cost, then 0. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "Cost")>
    Public Property Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Cost

            ElseIf Me.LKExamSessionGradeViewModel IsNot Nothing Then
                Return Me.LKExamSessionGradeViewModel.GetValue(Of Decimal)("Cost")

            Else
                Return 0
            End If
        End Get
        Set(value As Decimal)


            ' No model means no write, no notification and no dirty flags for the item, the
            ' collection or the root.
            If Me.ItemModel IsNot Nothing Then
                ' Get the current value
                Dim prevVal As Decimal = Me.ItemModel.Cost
                Dim res As Boolean = Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Cost, value, "Cost")
                If res Then
                    RaisePropertyChanged("Cost")
                    ' Cost_Formatted is raised together with Cost, and only when
                    ' ChangePropertyValue reported an actual change.
                    RaisePropertyChanged("Cost_Formatted")
                End If

                ' Marking runs even for an unchanged value. PropertyModified after it then also
                ' flags the root view model, so one assignment dirties every level up to the root.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is called to check for and run any User Defined Property Rules that have been set
                Me.PropertyModified("Cost", prevVal)
            End If

        End Set

    End Property

    ''' <summary>
    ''' With no user caption stored, both the language key and its fallback text are Cost.
    ''' </summary>
    Public ReadOnly Property Cost_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("Cost", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return strDsc
        End Get

    End Property

    ''' <summary>
    ''' Same decision order as the accompanist cost. In table view a zero cost hides the column:
    ''' Cost 0 gives False and Cost 0.01 gives True when user code returns Notspecified.
    ''' </summary>
    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            ' The comparison is against the getter's value, so an item with
                            ' neither a model nor a lookup view model reads 0 here and is hidden
                            ' in table view.
                            If Me.Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Any non-empty user-defined tooltip is returned as is. Only an empty one triggers the
    ''' language lookup keyed Cost_ToolTip.
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim sDsc As String = MyBase.UserDefinedToolTip("Cost")
            If sDsc = "" Then
                sDsc = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If

            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Key of the selected exam board grade. Without a model or lookup view model the getter
    ''' returns Nothing, which Visual Basic turns into the default Guid for this return type.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamBoardGrade")>
    Public Property ExamBoardGrade() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamBoardGrade

            ElseIf Me.LKExamSessionGradeViewModel IsNot Nothing Then
                ' The lookup fallback reads the value named ExamBoardGrade, the same name as the
                ' model property.
                Return Me.LKExamSessionGradeViewModel.GetValue(Of Guid)("ExamBoardGrade")

            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)


            ' Setting a grade writes only to the model. The change notification for
            ' ExamBoardGrade_ExamBoardGradeLK lets bindings to the resolved grade entry re-read
            ' it. ExamBoardGrade_ExamBoardGradeDsc and ExamBoardGrade_ExamBoard are not raised
            ' here.
            If Me.ItemModel IsNot Nothing Then
                ' Get the current value
                Dim prevVal As Guid = Me.ItemModel.ExamBoardGrade
                Dim res As Boolean = Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamBoardGrade, value, "ExamBoardGrade")
                If res Then
                    RaisePropertyChanged("ExamBoardGrade")
                    ' Raised only when the key actually changed.
                    RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is called to check for and run any User Defined Property Rules that have been set
                Me.PropertyModified("ExamBoardGrade", prevVal)
            End If

        End Set

    End Property

    ''' <summary>
    ''' The user override and the language string are both keyed ExamBoardGrade. Exam Board Grade is
    ''' the fallback text.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamBoardGrade", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If

            Return strDsc
        End Get

    End Property

    ''' <summary>
    ''' Unlike the cost fields there is no empty-value test: with Notspecified both view-mode
    ''' branches return True, so only user code can hide the grade key.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' The language key for the tooltip appends _ToolTip to the field name, matching the other
    ''' fields.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ToolTip() As String
        Get
            Dim sDsc As String = MyBase.UserDefinedToolTip("ExamBoardGrade")
            If sDsc = "" Then
                sDsc = XperiosLanguage.GetLanguageString("ExamBoardGrade_ToolTip", "Enter Exam Board Grade")
            End If

            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Key of the linked exam session, taken from the model or otherwise from the lookup value
    ''' named ExamSession. Design mode returns a fixed Guid parsed from a string.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamSession")>
    Public Property ExamSession() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamSession

            ElseIf Me.LKExamSessionGradeViewModel IsNot Nothing Then
                Return Me.LKExamSessionGradeViewModel.GetValue(Of Guid)("ExamSession")

            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)


            ' A change also raises ExamSession_ExamSessionLK. All ExamSession_* read-only
            ' properties below read through that entry.
            If Me.ItemModel IsNot Nothing Then
                ' Get the current value
                Dim prevVal As Guid = Me.ItemModel.ExamSession
                Dim res As Boolean = Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamSession, value, "ExamSession")
                If res Then
                    RaisePropertyChanged("ExamSession")
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is called to check for and run any User Defined Property Rules that have been set
                Me.PropertyModified("ExamSession", prevVal)
            End If

        End Set

    End Property

    ''' <summary>
    ''' User override keyed ExamSession, with Exam Session as the language fallback text.
    ''' </summary>
    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If

            Return strDsc
        End Get

    End Property

    ''' <summary>
    ''' As for the grade key, only user code can hide this field. Both view-mode branches return
    ''' True.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Falls back to the language string keyed ExamSession_ToolTip when no user tooltip text is
    ''' set.
    ''' </summary>
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            Dim sDsc As String = MyBase.UserDefinedToolTip("ExamSession")
            If sDsc = "" Then
                sDsc = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            End If

            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Primary key of this record. The lookup fallback reads the value named ID rather than
    ''' ExamSessionGrade. GetItemAsync without an ID loads by this getter, so an item built from a
    ''' lookup entry can be fetched before any model exists.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamSessionGrade")>
    Public Property ExamSessionGrade() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamSessionGrade

            ElseIf Me.LKExamSessionGradeViewModel IsNot Nothing Then
                ' Note the different key name: the lookup side exposes this record's key as ID.
                Return Me.LKExamSessionGradeViewModel.GetValue(Of Guid)("ID")

            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)


            ' Setting the key raises only its own change notification. No derived property in this
            ' class depends on it.
            If Me.ItemModel IsNot Nothing Then
                ' Get the current value
                Dim prevVal As Guid = Me.ItemModel.ExamSessionGrade
                Dim res As Boolean = Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamSessionGrade, value, "ExamSessionGrade")
                If res Then
                    RaisePropertyChanged("ExamSessionGrade")

                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is called to check for and run any User Defined Property Rules that have been set
                Me.PropertyModified("ExamSessionGrade", prevVal)
            End If

        End Set

    End Property

    ''' <summary>
    ''' User override and language key are ExamSessionGrade, with Exam Session Grade as the fallback
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSessionGrade", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If

            Return strDsc
        End Get

    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Uses the same tooltip lookup as the other fields, keyed ExamSessionGrade_ToolTip.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_ToolTip() As String
        Get
            Dim sDsc As String = MyBase.UserDefinedToolTip("ExamSessionGrade")
            If sDsc = "" Then
                sDsc = XperiosLanguage.GetLanguageString("ExamSessionGrade_ToolTip", "Enter Exam Session Grade")
            End If

            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Flag stored in column OfferAccompanist. With neither a model nor a lookup view model the
    ''' getter returns Nothing, which for a Boolean is False, the same value design mode returns.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "OfferAccompanist")>
    Public Property OfferAccompanist() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.OfferAccompanist

            ElseIf Me.LKExamSessionGradeViewModel IsNot Nothing Then
                Return Me.LKExamSessionGradeViewModel.GetValue(Of Boolean)("OfferAccompanist")

            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)


            ' Follows the same write path as the other fields: model update, notification only on
            ' change, dirty flags always, then PropertyModified with the old flag value.
            If Me.ItemModel IsNot Nothing Then
                ' Get the current value
                Dim prevVal As Boolean = Me.ItemModel.OfferAccompanist
                Dim res As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.OfferAccompanist, value, "OfferAccompanist")
                If res Then
                    RaisePropertyChanged("OfferAccompanist")

                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is called to check for and run any User Defined Property Rules that have been set
                Me.PropertyModified("OfferAccompanist", prevVal)
            End If

        End Set

    End Property

    ''' <summary>
    ''' User override keyed OfferAccompanist. The fallback caption is Offer Accompanist.
    ''' </summary>
    Public ReadOnly Property OfferAccompanist_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("OfferAccompanist", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            End If

            Return strDsc
        End Get

    End Property

    ''' <summary>
    ''' There is no table-view test for a flag, so a False value is still shown unless user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property OfferAccompanist_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OfferAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Tooltip fallback is the language string keyed OfferAccompanist_ToolTip.
    ''' </summary>
    Public ReadOnly Property OfferAccompanist_ToolTip() As String
        Get
            Dim sDsc As String = MyBase.UserDefinedToolTip("OfferAccompanist")
            If sDsc = "" Then
                sDsc = XperiosLanguage.GetLanguageString("OfferAccompanist_ToolTip", "Enter Offer Accompanist")
            End If

            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base LKViewModel. Each field getter uses it as the second source when no
    ''' ItemModel is loaded, and InitLookupViewModel supplies one when none is passed in.
    ''' </summary>
    Public ReadOnly Property LKExamSessionGradeViewModel() As LKExamSessionGradeViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Taken from the parent collection, so a standalone item has no root. PropertyModified in this
    ''' class reaches the root through ParentCollection, so it expects a collection to be present.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            Return If(Me.ParentCollection Is Nothing, Nothing, Me.ParentCollection.RootViewModel)
        End Get
    End Property


    ''' <summary>
    ''' Own list, used only when there is no parent collection. With a parent, the getter returns
    ''' the collection's list and this field is bypassed.
    ''' </summary>
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    ''' <summary>
    ''' The setter always writes the private field and, when the list changes, raises ExamBoardGrade
    ''' rather than the list property itself. When a parent collection exists, the getter keeps
    ''' returning the collection's list whatever was set here.
    ''' </summary>
    Public Property ExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ExamBoardGradeLK
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            ' An empty property name is passed to ChangePropertyValue, and the notification is
            ' raised explicitly on the next line.
            If Me.ChangePropertyValue(Of List(Of LKExamBoardGradeViewModel))(Me.m_ExamBoardGradeLK, value, "") Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Get a list of all of the available LK Items
    ''' </summary>
    ''' <returns>List of available LKs</returns>
    Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
        Get
            ' GetAvailableLK takes priority, and its result is returned without further filtering.
            ' Only when it yields Nothing is the full list passed to FilterLookup, which keeps the
            ' grades of the parent collection's exam board. Nothing is returned when neither
            ' source has a list.
            Dim AvailableList As IEnumerable(Of LKExamBoardGradeViewModel) = Me.GetAvailableLK(Of LKExamBoardGradeViewModel)
            If AvailableList IsNot Nothing Then
                ' ToList copies the enumerable into a new list, so callers do not enumerate the
                ' source lazily.
                Return AvailableList.ToList
            Else
                If Me.ExamBoardGradeLK IsNot Nothing Then
                    ' The filter in this class compares against ParentCollection.ExamBoard, so
                    ' this path relies on the item having a collection.
                    Return Me.FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", Me.ExamBoardGradeLK)

                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Standalone-only session list, filled by LoadLookupsAsync when GetItemAsync runs without a
    ''' parent collection.
    ''' </summary>
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
    ''' <summary>
    ''' Same split as ExamBoardGradeLK: a parent collection's list wins on read, writes always go to
    ''' the private field, and a change raises ExamSession.
    ''' </summary>
    Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ExamSessionLK
            Else
                Return m_ExamSessionLK
            End If
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            If Me.ChangePropertyValue(Of List(Of LKExamSessionViewModel))(Me.m_ExamSessionLK, value, "") Then
                RaisePropertyChanged("ExamSession")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Get a list of all of the available LK Items
    ''' </summary>
    ''' <returns>List of available LKs</returns>
    Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            ' ExamSession has no case of its own in FilterLookup in this class, so the full list
            ' goes to the base filter.
            Dim AvailableList As IEnumerable(Of LKExamSessionViewModel) = Me.GetAvailableLK(Of LKExamSessionViewModel)
            If AvailableList IsNot Nothing Then
                Return AvailableList.ToList
            Else
                If Me.ExamSessionLK IsNot Nothing Then
                    Return Me.FilterLookup(Of LKExamSessionViewModel)("ExamSession", Me.ExamSessionLK)

                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Description of the resolved grade entry, limited to 50 characters by the editor attribute.
    ''' The ?. operator returns Nothing when no grade entry is resolved.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardGradeDsc Value)"
            End If
            Return ExamBoardGrade_ExamBoardGradeLK?.ExamBoardGradeDsc

        End Get
    End Property

    ''' <summary>
    ''' The user override uses the prefixed name ExamBoardGrade_ExamBoardGradeDsc, but the language
    ''' lookup uses the bare key ExamBoardGradeDsc.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view Visual Basic compares a Nothing string as equal to an empty string, so an
    ''' unresolved grade and an empty description both hide the column.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamBoardGrade_ExamBoardGradeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Exam board of the resolved grade entry. This is the same field that FilterLookup matches
    ''' against the parent collection's exam board when building AvailableExamBoardGradeLK.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGrade_ExamBoard() As Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamBoardGrade_ExamBoardGradeLK?.ExamBoard

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamBoardGrade_ExamBoard, language key ExamBoard, fallback text Exam
    ''' Board.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamBoardGrade_ExamBoard", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' No table-view test: the board key is shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Label for the grade entry's archive flag. The user override is keyed ExamBoardGrade_Archive
    ''' and the language key is Archive.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Archive_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamBoardGrade_Archive", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility of the grade entry's archive flag, governed by user code alone.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Session description from the resolved session entry, limited to 100 characters by the editor
    ''' attribute. It is Nothing when no session entry is resolved.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSession_ExamSessionDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionDsc Value)"
            End If
            Return ExamSession_ExamSessionLK?.ExamSessionDsc

        End Get
    End Property

    ''' <summary>
    ''' The language key is the bare column name ExamSessionDsc, and its fallback text is Exam
    ''' Session, the same caption as the session key.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionDsc_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ExamSessionDsc", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' An empty or unresolved description hides the column in table view. Any other view mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_ExamSessionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Session code of up to 30 characters, read from the resolved session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
    Public ReadOnly Property ExamSession_ExamSessionCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionCode Value)"
            End If
            Return ExamSession_ExamSessionLK?.ExamSessionCode

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamSession_ExamSessionCode. The language key ExamSessionCode falls back
    ''' to Exam Session Code.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionCode_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ExamSessionCode", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view an empty or Nothing code hides the column, since Visual Basic treats both as
    ''' equal to an empty string.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_ExamSessionCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Service type key of the resolved session entry. Design mode returns a fixed Guid.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>
    Public ReadOnly Property ExamSession_ServiceType() As Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.ServiceType

        End Get
    End Property

    ''' <summary>
    ''' The language key is ServiceType, shared in form with the bare column name used for every
    ''' ExamSession_* label.
    ''' </summary>
    Public ReadOnly Property ExamSession_ServiceType_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ServiceType", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_ServiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Start date of the resolved session entry. In design mode a fixed string is returned, which
    ''' Visual Basic converts to a Date.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")>
    Public ReadOnly Property ExamSession_StartDate() As Date

        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return ExamSession_ExamSessionLK?.StartDate

        End Get
    End Property

    ''' <summary>
    ''' A user format wins. Otherwise the date is formatted with CurrentUICulture as a two-digit
    ''' day, an abbreviated month name and a two-digit year, separated by hyphens.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Formatted() As String
        Get
            Dim strFmt As String = ""
            If Not Me.UserGetFormattedValue("ExamSession_StartDate", strFmt) Then
                ' This formatting uses the UI culture explicitly, unlike the currency fields,
                ' which use the current culture.
                strFmt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_StartDate)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamSession_StartDate, with language key StartDate and fallback text
    ''' Start Date.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_StartDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view the column is hidden when the date equals Date.MinValue and shown otherwise.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_StartDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' End date of the resolved session entry, handled the same way as the start date.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>
    Public ReadOnly Property ExamSession_EndDate() As Date

        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return ExamSession_ExamSessionLK?.EndDate

        End Get
    End Property

    ''' <summary>
    ''' Uses the same UI-culture day, abbreviated-month and two-digit-year pattern as the start date
    ''' unless a user format exists.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Formatted() As String
        Get
            Dim strFmt As String = ""
            If Not Me.UserGetFormattedValue("ExamSession_EndDate", strFmt) Then
                strFmt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_EndDate)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' Language key EndDate, fallback End Date.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_EndDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Hidden in table view only when the end date equals Date.MinValue.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_EndDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Academic year key of the resolved session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "AcademicYear")>
    Public ReadOnly Property ExamSession_AcademicYear() As Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.AcademicYear

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamSession_AcademicYear, with language key AcademicYear.
    ''' </summary>
    Public ReadOnly Property ExamSession_AcademicYear_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_AcademicYear", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' No table-view test: shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_AcademicYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Long free-text description of up to 10000 characters from the session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_FullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            End If
            Return ExamSession_ExamSessionLK?.FullDsc

        End Get
    End Property

    ''' <summary>
    ''' The language fallback text for this caption is the single word Full.
    ''' </summary>
    Public ReadOnly Property ExamSession_FullDsc_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_FullDsc", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Empty or unresolved text hides the column in table view.
    ''' </summary>
    Public ReadOnly Property ExamSession_FullDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_FullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Audience text of up to 10000 characters from the resolved session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Audience() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If
            Return ExamSession_ExamSessionLK?.Audience

        End Get
    End Property

    ''' <summary>
    ''' Language key and fallback text are both Audience.
    ''' </summary>
    Public ReadOnly Property ExamSession_Audience_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_Audience", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view an empty or Nothing audience hides the column.
    ''' </summary>
    Public ReadOnly Property ExamSession_Audience_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_Audience = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable, so a session entry without a section or an unresolved entry keeps Nothing instead
    ''' of a Guid value, and ExamSession_ActivitySection_Visible tests exactly that.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>
    Public ReadOnly Property ExamSession_ActivitySection() As Guid?

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.ActivitySection

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamSession_ActivitySection, language key ActivitySection.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivitySection_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ActivitySection", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view the column hides when the section is Nothing. Any value, including the
    ''' design-mode Guid, shows it.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivitySection_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_ActivitySection Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable activity level key, Nothing when the session entry has none or is not resolved.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public ReadOnly Property ExamSession_ActivityLevel() As Guid?

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.ActivityLevel

        End Get
    End Property

    ''' <summary>
    ''' Language key ActivityLevel, fallback text Activity Level.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivityLevel_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ActivityLevel", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Hidden in table view when the level is Nothing and shown otherwise.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivityLevel_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_ActivityLevel Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Minimum requirements text of up to 10000 characters from the session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_MinimumRequirements() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If
            Return ExamSession_ExamSessionLK?.MinimumRequirements

        End Get
    End Property

    ''' <summary>
    ''' Language key MinimumRequirements, fallback Minimum Requirements.
    ''' </summary>
    Public ReadOnly Property ExamSession_MinimumRequirements_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_MinimumRequirements", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Empty or unresolved text hides the column in table view.
    ''' </summary>
    Public ReadOnly Property ExamSession_MinimumRequirements_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_MinimumRequirements = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Instructions text of up to 10000 characters from the session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            End If
            Return ExamSession_ExamSessionLK?.Instructions

        End Get
    End Property

    ''' <summary>
    ''' Language key and fallback text are both Instructions.
    ''' </summary>
    Public ReadOnly Property ExamSession_Instructions_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_Instructions", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view an empty or Nothing value hides the column.
    ''' </summary>
    Public ReadOnly Property ExamSession_Instructions_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_Instructions = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Ledger code key of the resolved session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode() As Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.LedgerCode

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamSession_LedgerCode, language key LedgerCode.
    ''' </summary>
    Public ReadOnly Property ExamSession_LedgerCode_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_LedgerCode", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide the ledger code. Both view-mode branches show it.
    ''' </summary>
    Public ReadOnly Property ExamSession_LedgerCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' One-character status code from the session entry. Design mode returns L, which
    ''' ExamSession_ExamSessionStatus_Formatted maps to Live.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "L"
            End If
            Return ExamSession_ExamSessionLK?.ExamSessionStatus

        End Get
    End Property

    ''' <summary>
    ''' Maps the status code to a caption unless a user format exists: L gives Live, P gives
    ''' Pending, and Nothing or any other code gives an empty string. The captions are fixed text
    ''' and do not pass through the language lookup.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted() As String
        Get
            Dim strFmt As String = ""
            If Not Me.UserGetFormattedValue("ExamSession_ExamSessionStatus", strFmt) Then
                ' Checked with Is Nothing before the Select, so a missing status produces an empty
                ' string and never reaches the case comparisons.
                If Me.ExamSession_ExamSessionStatus Is Nothing Then
                    strFmt = ""
                Else
                    Select Case Me.ExamSession_ExamSessionStatus
                        Case "L"
                            strFmt = "Live"
                        Case "P"
                            strFmt = "Pending"
                        Case Else
                            strFmt = ""
                    End Select
                End If
            End If

            Return strFmt

        End Get
    End Property


    ''' <summary>
    ''' Language key ExamSessionStatus, fallback Exam Session Status.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ExamSessionStatus", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view the raw code is tested, so an empty or Nothing status hides the column.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_ExamSessionStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Live choice. There is no view-mode test, so it shows unless user code
    ''' returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Pending choice, governed by user code alone in the same way as Live.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Exam board key stored on the session entry, separate from the board of the selected grade in
    ''' ExamBoardGrade_ExamBoard.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard() As Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.ExamBoard

        End Get
    End Property

    ''' <summary>
    ''' The language key ExamBoard is shared with ExamBoardGrade_ExamBoard_Label, while the user
    ''' override keys differ by prefix.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamBoard_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ExamBoard", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamBoard_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' VAT code key of the resolved session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "VATCode")>
    Public ReadOnly Property ExamSession_VATCode() As Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.VATCode

        End Get
    End Property

    ''' <summary>
    ''' The fallback caption is the unspaced text VATCode, the same as its language key.
    ''' </summary>
    Public ReadOnly Property ExamSession_VATCode_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_VATCode", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' No table-view test: only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ExamSession_VATCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable key of an additional information form, Nothing when the session entry has none or
    ''' is not resolved.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm() As Guid?

        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ExamSession_ExamSessionLK?.AdditionalInformationForm

        End Get
    End Property

    ''' <summary>
    ''' Language key AdditionalInformationForm, fallback Additional Information Form.
    ''' </summary>
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_AdditionalInformationForm", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Hidden in table view when the form key is Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_AdditionalInformationForm Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Open date of the resolved session entry. Design mode returns a fixed string converted to a
    ''' Date.
    ''' </summary>
    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate() As Date

        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return ExamSession_ExamSessionLK?.OpenDate

        End Get
    End Property

    ''' <summary>
    ''' Uses the same UI-culture two-digit-day, abbreviated-month and two-digit-year pattern as the
    ''' start and end dates.
    ''' </summary>
    Public ReadOnly Property ExamSession_OpenDate_Formatted() As String
        Get
            Dim strFmt As String = ""
            If Not Me.UserGetFormattedValue("ExamSession_OpenDate", strFmt) Then
                strFmt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_OpenDate)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' Language key OpenDate, fallback Open Date.
    ''' </summary>
    Public ReadOnly Property ExamSession_OpenDate_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_OpenDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view the open date hides when it equals Date.MinValue.
    ''' </summary>
    Public ReadOnly Property ExamSession_OpenDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_OpenDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Close date of the resolved session entry, following the same pattern as the open date.
    ''' </summary>
    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate() As Date

        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return ExamSession_ExamSessionLK?.CloseDate

        End Get
    End Property

    ''' <summary>
    ''' A user-defined format from UserGetFormattedValue replaces the built-in date pattern when
    ''' present.
    ''' </summary>
    Public ReadOnly Property ExamSession_CloseDate_Formatted() As String
        Get
            Dim strFmt As String = ""
            If Not Me.UserGetFormattedValue("ExamSession_CloseDate", strFmt) Then
                strFmt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_CloseDate)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' Language key CloseDate, fallback Close Date.
    ''' </summary>
    Public ReadOnly Property ExamSession_CloseDate_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_CloseDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Hidden in table view only when the close date equals Date.MinValue.
    ''' </summary>
    Public ReadOnly Property ExamSession_CloseDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_CloseDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. In design mode the getter returns Nothing, which a Boolean
    ''' reads as False.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestSubject

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestSubject, fallback Request Subject.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestSubject_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestSubject", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' There is no table-view test for this flag, so False values are still shown unless user code
    ''' hides them.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestSubject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. Design mode returns Nothing, read as False.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestGrade

        End Get
    End Property

    ''' <summary>
    ''' User override keyed ExamSession_RequestGrade, language key RequestGrade.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestGrade_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestGrade", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this flag.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. Design mode returns False through the Nothing literal.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestTimeSlot

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestTimeSlot, fallback Request Time Slot.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestTimeSlot", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry, with the same design-mode behaviour as the other request flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestUnavailableDates

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestUnavailableDates, fallback Request Unavailable Dates.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestUnavailableDates", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' No value test in table view. Visibility depends on user code only.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. Design mode returns Nothing, which is False for a Boolean.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestTeacherPermission

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestTeacherPermission, fallback Request Teacher Permission.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestTeacherPermission", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry, treated like the other request flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestPrerequisite

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestPrerequisite, fallback Request Prerequisite.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisite_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestPrerequisite", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this flag.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Question text of up to 1000 characters from the session entry. It is Nothing when no entry
    ''' is resolved.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PrerequisiteQuestion Value)"
            End If
            Return ExamSession_ExamSessionLK?.PrerequisiteQuestion

        End Get
    End Property

    ''' <summary>
    ''' Language key PrerequisiteQuestion, fallback Prerequisite Question.
    ''' </summary>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_PrerequisiteQuestion", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Empty or unresolved question text hides the column in table view.
    ''' </summary>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_PrerequisiteQuestion = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. Design mode returns False through the Nothing literal.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.RequestPrerequisiteDate

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestPrerequisiteDate, fallback Request Prerequisite Date.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' No table-view test for this flag.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. Design mode returns Nothing, read as False.
    ''' </summary>
    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.ImageExists

        End Get
    End Property

    ''' <summary>
    ''' Language key ImageExists, fallback Image Exists.
    ''' </summary>
    Public ReadOnly Property ExamSession_ImageExists_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_ImageExists", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide the image flag.
    ''' </summary>
    Public ReadOnly Property ExamSession_ImageExists_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Tag text of up to 4000 characters from the resolved session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSession_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Return ExamSession_ExamSessionLK?.Tags

        End Get
    End Property

    ''' <summary>
    ''' Language key and fallback text are both Tags.
    ''' </summary>
    Public ReadOnly Property ExamSession_Tags_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_Tags", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view an empty or Nothing tag text hides the column.
    ''' </summary>
    Public ReadOnly Property ExamSession_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Teacher request text of up to 1000 characters from the session entry.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_RequestTeacherText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RequestTeacherText Value)"
            End If
            Return ExamSession_ExamSessionLK?.RequestTeacherText

        End Get
    End Property

    ''' <summary>
    ''' Language key RequestTeacherText, fallback Request Teacher Text.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherText_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_RequestTeacherText", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Empty or unresolved text hides the column in table view.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestTeacherText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_RequestTeacherText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Flag from the session entry. Design mode returns Nothing, read as False.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public ReadOnly Property ExamSession_CertificateOffered() As Boolean

        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ExamSession_ExamSessionLK?.CertificateOffered

        End Get
    End Property

    ''' <summary>
    ''' Language key CertificateOffered, fallback Certificate Offered.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_CertificateOffered", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this flag. Both view-mode branches show it.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_CertificateOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Certificate cost from the resolved session entry. Design mode returns 1, like the editable
    ''' costs.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public ReadOnly Property ExamSession_CertificateCost() As Decimal

        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ExamSession_ExamSessionLK?.CertificateCost

        End Get
    End Property

    ''' <summary>
    ''' Same currency rule as the editable costs: a user format wins, otherwise the current
    ''' culture's currency format applies. For example, 15 shows as 15.00 with the currency symbol.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Formatted() As String
        Get
            Dim strFmt As String = ""
            'retrieve db value
            If Not Me.UserGetFormattedValue("ExamSession_CertificateCost", strFmt) Then
                strFmt = String.Format("{0:c}", Me.ExamSession_CertificateCost)
            End If

            Return strFmt

        End Get
    End Property

    ''' <summary>
    ''' Language key CertificateCost, fallback Certificate Cost.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_CertificateCost", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' In table view a certificate cost of 0 hides the column, and any other amount shows it.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_CertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            If ExamSession_CertificateCost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Label for the session entry's archive flag. The user override is keyed ExamSession_Archive
    ''' and the language key is Archive, the same key used for the grade entry's archive label.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label() As String
        Get
            Dim strDsc As String = ""
            'retrieve db value
            If Not Me.UserGetLabelDsc("ExamSession_Archive", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strDsc

        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.PropertyViewModeEnum.Table
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' Runs the base handling, which the setters rely on for user-defined property rules, then
    ''' marks the root view model modified, so any field edit flags the whole screen. The root is
    ''' reached through ParentCollection, so this path expects the item to belong to a collection.
    ''' </summary>
    Public Overloads Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        ' Called after every field setter's own flags, so the root is the last level to be marked.
        Me.ParentCollection.RootViewModel.Modified = True
    End Sub

    ''' <summary>
    ''' Narrows a lookup list for a named field. For ExamBoardGrade it keeps only entries that
    ''' implement ILKExamBoardGradeViewModel and whose ExamBoard equals ParentCollection.ExamBoard,
    ''' ordered by description. Every other name goes to the base filter unchanged.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ExamBoardGrade"
                ' Example: grades A1 and A2 of board A and B1 of board B, with the collection set
                ' to board A, give A1 and A2 sorted by their description text. Entries not
                ' implementing the interface are dropped by OfType before the comparison.
                Return (From ExamBoardGrade In LKList.OfType(Of ILKExamBoardGradeViewModel) Where ExamBoardGrade.ExamBoard = Me.ParentCollection.ExamBoard Order By ExamBoardGrade.ExamBoardGradeDsc).Cast(Of T).ToList


            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    ''' <summary>
    ''' Loads only when no model is present, using the key from ExamSessionGrade, which at that
    ''' point comes from the lookup value named ID. With a model already loaded it returns a new
    ''' ServerReplyContext without contacting the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync()

        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reloads by this item's own key, read through the ExamSessionGrade getter, so the model's key
    ''' is used once a model exists.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.ExamSessionGrade, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads one record by ID. In order: store the mask, check UpdateRequiredAsync, load lookups
    ''' for a standalone item, run BeforeGetItem, fetch through the proxy, then assign the model,
    ''' run the linked-table and after-get hooks, and clear Modified. A failed fetch leaves the item
    ''' unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before any early return, so it is kept even when UpdateRequiredAsync
        ' stops the load.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Do we need to set the user code values (for USE ONCE values?)
        If Await Me.UpdateRequiredAsync() = False Then
            ' A False from UpdateRequiredAsync ends the call with a new ServerReplyContext and no
            ' server request.
            Return New ServerReplyContext
        End If


        ' Lookup lists are loaded here only for a standalone item. Inside a collection, the
        ' ExamBoardGradeLK and ExamSessionLK getters return the collection's lists instead.
        If Me.ParentCollection Is Nothing Then
            ' If we have not loaded any lookups yet, then now is the time to load them in bulk (if we are linked to an LK object or list, then this should have come from cache.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync

        End If
        ' BeforeGetItem runs after the lookups and immediately before the proxy request.
        Me.BeforeGetItem()
        ' UseMaster is passed to the proxy with False as the second argument, the same
        ' construction SaveDataAsync uses.
        Dim getItemCtx As ServerModelReplyContext(Of ExamSessionGradeModel) = Await New ExamSessionGradeProxy(Me.UseMaster, False).GetExamSessionGradeModelAsync(ID)

        If getItemCtx.Success Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found message with the ID. ItemModel keeps whatever it held before.
            If getItemCtx.Model Is Nothing Then
                getItemCtx.ResultInformation = ""
                getItemCtx.Success = False
                getItemCtx.ErrorContext = New ErrorContext(String.Format("ExamSessionGrade with ID {0} not found", ID), "", "")

                Return getItemCtx.ToServerReplyContext

            End If
            ' Assigned before LoadLinkedTablesAsync and AfterGetItemAsync run, so both see the new
            ' record.
            Me.ItemModel = getItemCtx.Model

            ' Are there any Linked Tables?
            Dim LoadLkCtx As ServerReplyContext = Await Me.LoadLinkedTablesAsync()
            ' The contexts from both hooks are held in locals and do not change the result
            ' returned to the caller.
            Dim AfterGetItemCtx As ServerReplyContext = Await Me.AfterGetItemAsync()

            ' Cleared last, after the hooks, so a freshly loaded record starts unmodified even if
            ' the hooks assigned values through setters that set Modified.
            Me.Modified = False

        End If


        ' The proxy's context is converted and returned in both the success and failure cases.
        Return getItemCtx.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Completes immediately with a new ServerReplyContext wrapped in Task.FromResult and does no
    ''' loading.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' The override used by GetItemAsync. It completes at once with a new ServerReplyContext, so
    ''' GetItemAsync moves straight on to AfterGetItemAsync.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Saves the loaded record in steps that stop at the first failure: before-update user code,
    ''' proxy update of ItemModel, after-update user code. Only when all succeed is Modified cleared
    ''' and UpdateLKDataAsync called with the same proxy. The returned context is the one from the
    ''' last step that ran.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim saveCtx As ServerReplyContext

        Dim UpdateProxy As ExamSessionGradeProxy

        saveCtx = Await Me.BeforeUpdateUserCodeAsync()
        ' A failed before-update hook returns its own context, and nothing is sent to the server.
        If saveCtx.Success = False Then
            Return saveCtx
        End If

        ' Update the SQL Database with our Changed Values
        UpdateProxy = New ExamSessionGradeProxy(Me.UseMaster, False)

        ' ItemModel itself is sent, so a model must be loaded before saving.
        saveCtx = Await UpdateProxy.UpdateExamSessionGradeModelAsync(Me.ItemModel)
        If saveCtx.Success = True Then

            ' The after-update hook runs only after a successful server update, and its failure
            ' leaves Modified set.
            saveCtx = Await Me.AfterUpdateUserCodeAsync()
            If saveCtx.Success = True Then
                ' save modified
                Me.Modified = False

                ' The sync call runs after Modified is cleared, and its outcome does not alter
                ' saveCtx.
                Await Me.UpdateLKDataAsync(UpdateProxy)

            End If

        End If

        Return saveCtx

    End Function

    ''' <summary>
    ''' Chooses the sync action from the model's state. Added or modified sends an update, deleted
    ''' sends a delete by ExamSessionGrade, and any other state sends nothing. The update carries a
    ''' new ExamSessionGradeModel holding only the six field values read through this item's
    ''' getters, not ItemModel itself.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ExamSessionGradeProxy As ExamSessionGradeProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then
            ' Each value is read through its getter, which reads ItemModel when one is loaded, so
            ' the copy matches the saved record.
            Await ExamSessionGradeProxy.UpdateExamSessionGradeToSyncAsync(True, New ExamSessionGradeModel With {.ExamSessionGrade = Me.ExamSessionGrade,
                                                                                            .ExamSession = Me.ExamSession,
                                                                                            .ExamBoardGrade = Me.ExamBoardGrade,
                                                                                            .Cost = Me.Cost,
                                                                                            .OfferAccompanist = Me.OfferAccompanist,
                                                                                            .AccompanistCost = Me.AccompanistCost
                                                                                            })


        ElseIf Me.ItemModel.WasDeleted Then
            ' A delete needs only the record's key, read through the ExamSessionGrade getter.
            Await ExamSessionGradeProxy.DeleteExamSessionGradeToSyncAsync(True, Me.ExamSessionGrade)

        End If

    End Function

    ''' <summary>
    ''' LookupsLoaded is set True before the first await, so a second call, whether during loading
    ''' or after a failed request, skips both server requests. A failed request leaves an empty list
    ''' rather than Nothing, so the Available lists then give an empty result for a standalone item.
    ''' LoadLookupsCompletedAsync runs on every call, and the result is always True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True

            ' ConfigureAwait(False) means the code after this await need not resume on the
            ' captured synchronisation context. The assignments and change notifications that
            ' follow run wherever the continuation lands.
            Dim ExamBoardGradeLKCtx As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(Me.UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)
            Dim tmpExamBoardGradeLK As LKExamBoardGradeViewModel
            Dim ExamBoardGradeLKList As New List(Of LKExamBoardGradeViewModel)

            If ExamBoardGradeLKCtx.Success Then
                For Each LKItem As LKExamBoardGradeModel In ExamBoardGradeLKCtx.ModelList

                    ' Each lookup model is wrapped in its own view model, and the order returned
                    ' by the server is kept.
                    tmpExamBoardGradeLK = New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = LKItem}
                    ExamBoardGradeLKList.Add(tmpExamBoardGradeLK)

                Next
                ' Stored through the ExamBoardGradeLK setter, which writes the private field and
                ' raises ExamBoardGrade when the list changes.
                Me.ExamBoardGradeLK = ExamBoardGradeLKList

            Else
                ' A failed request still sets a non-null empty list, so AvailableExamBoardGradeLK
                ' filters an empty list instead of returning Nothing.
                Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)

            End If


            ' Notifies the available list and the display-name property so bound pickers re-read
            ' them after the new list is in place.
            Me.RaisePropertyChanged("AvailableExamBoardGradeLK")

            Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")

            ' Session lookups load after the grade lookups finish, with the same
            ' ConfigureAwait(False) continuation behaviour.
            Dim ExamSessionLKCtx As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await New ExamSessionProxy(Me.UseMaster, False).ExamSessionLookupAsync("").ConfigureAwait(False)
            Dim tmpExamSessionLK As LKExamSessionViewModel
            Dim ExamSessionLKList As New List(Of LKExamSessionViewModel)

            If ExamSessionLKCtx.Success Then
                For Each LKItem As LKExamSessionModel In ExamSessionLKCtx.ModelList

                    ' Each session lookup model gets its own LKExamSessionViewModel, appended in
                    ' server order.
                    tmpExamSessionLK = New LKExamSessionViewModel With {.LKExamSessionModel = LKItem}
                    ExamSessionLKList.Add(tmpExamSessionLK)

                Next
                ' Stored through the ExamSessionLK setter, which raises ExamSession when the list
                ' changes.
                Me.ExamSessionLK = ExamSessionLKList

            Else
                ' On failure an empty list is stored, keeping ExamSessionLK non-null for a
                ' standalone item.
                Me.ExamSessionLK = New List(Of LKExamSessionViewModel)

            End If


            ' Refreshes bindings to the available sessions and the session display name once the
            ' list is set.
            Me.RaisePropertyChanged("AvailableExamSessionLK")

            Me.RaisePropertyChanged("ExamSession_DisplayName")

        End If

        ' Set up linked LK Items
        Await Me.LoadLookupsCompletedAsync()

        ' True is returned whether or not either request succeeded or any loading took place.
        Return True

    End Function


#End Region

End Class
