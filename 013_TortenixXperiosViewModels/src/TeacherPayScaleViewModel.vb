' Wraps one teacher pay scale record as a bindable item for list and detail views. Each field
' property reads from the loaded item model and falls back to a lookup row when no model is
' loaded. On write it updates the model, flags the model, this item and its attached parent
' collection as modified, then calls PropertyModified. Label, tooltip and visibility properties
' ask user code first, then fall back to language strings or view-mode rules. Changing PayScale
' reloads the pay scale points from a proxy, and those points drive PayScalePoint's selection and
' visibility.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayScaleViewModel
    Inherits ListModifyItemBaseViewModel

#Region " View Model Properties "

    ''' <summary>
    ''' Pay scale lookup rows held locally. PayScaleLK reads them only when this item has no parent
    ''' collection; otherwise it uses the collection's list.
    ''' </summary>
    Private m_PayScaleLK As List(Of LKPayScaleViewModel)
    Private m_PayScale_PayScaleLK As LKPayScaleViewModel
    ''' <summary>
    ''' Choices for the pay scale point picker. The key is display text with the amount as currency,
    ''' and the value is the point number from 1 to 12. GetPayScalePointListAsync builds it, and
    ''' Nothing or empty hides PayScalePoint.
    ''' </summary>
    Private m_PayScalePointList As List(Of KeyValuePair(Of String, Double))
    ''' <summary>
    ''' Current picker entry. A default KeyValuePair carries value 0, which the setter never copies
    ''' into PayScalePoint.
    ''' </summary>
    Private m_SelectedPayScalePoint As KeyValuePair(Of String, Double)
#End Region

#Region " View Model Methods "

    ''' <summary>
    ''' Typed view of the base list collection. It is Nothing when the item was built without a
    ''' parent.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As TeacherPayScaleViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, TeacherPayScaleViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base model slot, which the constructor fills and GetItemAsync replaces
    ''' after a successful fetch.
    ''' </summary>
    Public Shadows Property ItemModel As TeacherPayScaleModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As TeacherPayScaleModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region " Model Properties "

    ''' <summary>
    ''' A user-defined format wins. Otherwise the date is written as two-digit day, abbreviated
    ''' month name and two-digit year in the current UI culture, so month names follow the user's
    ''' language.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Formatted As String
        Get
            Dim Output As String = ""

            If Not UserGetFormattedValue("EffectiveDate", Output) Then
                Output = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EffectiveDate)
            End If

            Return Output
        End Get
    End Property

    <VSEditor("tblTeacherPayScale", "EffectiveDate")>
    Public Property EffectiveDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' Read order is the loaded model, then the lookup row by column name, then
            ' Date.MinValue, which EffectiveDate_Visible treats as no date.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EffectiveDate
            Else
                If LKTeacherPayScaleViewModel IsNot Nothing Then
                    Return LKTeacherPayScaleViewModel.GetValue(Of Date)("EffectiveDate")
                Else
                    Return Date.MinValue
                End If
            End If

        End Get
        Set(value As Date)

            ' Writes do nothing when no model is loaded; the lookup fallback is read-only.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Date = Me.ItemModel.EffectiveDate
                ' Change notifications, including the formatted text that depends on this value,
                ' go out only when ChangePropertyValue reports a change.
                If MyBase.ChangePropertyValue(Me.ItemModel.EffectiveDate, value, "EffectiveDate") Then
                    RaisePropertyChanged("EffectiveDate")
                    RaisePropertyChanged("EffectiveDate_Formatted")
                End If

                ' The model, the parent collection (when attached) and this item are flagged
                ' modified whether or not the value changed, so a later save includes the record.
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of TeacherPayScaleViewModel)).Modified = True
                End If

                Me.Modified = True

                ' PropertyModified gets the value captured before the change; for this name the
                ' override passes it on to the base handler.
                PropertyModified("EffectiveDate", OldValue)

            End If

        End Set
    End Property

    Public ReadOnly Property EffectiveDate_Label As String
        Get
            Dim Output As String = ""

            ' A user-supplied label takes priority. Otherwise the language table is looked up by
            ' key, with the English text as default.
            If Not UserGetLabelDsc("EffectiveDate", Output) Then
                Output = XperiosLanguage.GetLanguageString("EffectiveDate", "Effective Date")
            End If

            Return Output
        End Get
    End Property

    Public ReadOnly Property EffectiveDate_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code decides. Only Notspecified falls through to
            ' the view-mode rule, and any other value hides the field.
            Select Case Me.UserCodeCheckVisibility("EffectiveDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In columnar mode an empty date (Date.MinValue) hides the entry; in other
                    ' modes the field is shown so it can be filled in.
                    If Me.ViewMode = ViewModeEnum.Columnar Then
                        If Me.EffectiveDate = Date.MinValue Then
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

    Public ReadOnly Property EffectiveDate_ToolTip As String
        Get
            ' An empty string from user code means no custom tooltip, so the language table
            ' default is used.
            Dim Output As String = Me.UserDefinedToolTip("EffectiveDate")

            If Output = "" Then
                Output = XperiosLanguage.GetLanguageString("EffectiveDate_ToolTip", "Enter Effective Date")
            End If

            Return Output
        End Get
    End Property

    <VSEditor("tblTeacherPayScale", "PayScale")>
    Public Property PayScale() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PayScale
            Else
                If LKTeacherPayScaleViewModel IsNot Nothing Then
                    ' Falls back to the lookup's PayScale column. With neither source, Nothing
                    ' converts to an empty Guid.
                    Return LKTeacherPayScaleViewModel.GetValue(Of Guid)("PayScale")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.PayScale
                ' Also notifies the pay scale lookup property, so bound descriptions re-read the
                ' matching row.
                If MyBase.ChangePropertyValue(Me.ItemModel.PayScale, value, "PayScale") Then
                    RaisePropertyChanged("PayScale")
                    RaisePropertyChanged("PayScale_PayScaleLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of TeacherPayScaleViewModel)).Modified = True
                End If

                Me.Modified = True

                ' For "PayScale" the PropertyModified override reloads the point list instead of
                ' calling the base handler.
                PropertyModified("PayScale", OldValue)

            End If

        End Set
    End Property

    Public ReadOnly Property PayScale_Label As String
        Get
            Dim Output As String = ""

            If Not UserGetLabelDsc("PayScale", Output) Then
                Output = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If

            Return Output
        End Get
    End Property

    Public ReadOnly Property PayScale_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayScale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user override, the field is shown in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PayScale_ToolTip As String
        Get
            Dim Output As String = Me.UserDefinedToolTip("PayScale")

            If Output = "" Then
                Output = XperiosLanguage.GetLanguageString("PayScale_ToolTip", "Enter Pay Scale")
            End If

            Return Output
        End Get
    End Property

    <VSEditor("tblTeacherPayScale", "PayScalePoint")>
    Public Property PayScalePoint() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Sample point so designers show a value without a data source.
                Return 1
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PayScalePoint
            Else
                If LKTeacherPayScaleViewModel IsNot Nothing Then
                    Return LKTeacherPayScaleViewModel.GetValue(Of Byte)("PayScalePoint")
                Else
                    ' Nothing converts to 0 for Byte, which the point logic treats as no point
                    ' chosen.
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Byte)

            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Byte = Me.ItemModel.PayScalePoint
                ' Only PayScalePoint is notified here. When SelectedPayScalePoint drives this
                ' setter, that setter raises PayScalePoint_Formatted itself.
                If MyBase.ChangePropertyValue(Me.ItemModel.PayScalePoint, value, "PayScalePoint") Then
                    RaisePropertyChanged("PayScalePoint")
                End If

                Me.ItemModel.MarkAsModified()
                If Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of TeacherPayScaleViewModel)).Modified = True
                End If

                Me.Modified = True

                PropertyModified("PayScalePoint", OldValue)

            End If

        End Set
    End Property

    Public ReadOnly Property PayScalePoint_Label As String
        Get
            Dim Output As String = ""

            If Not UserGetLabelDsc("PayScalePoint", Output) Then
                Output = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
            End If

            Return Output
        End Get
    End Property

    Public ReadOnly Property PayScalePoint_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is overridden for "PayScalePoint" and always answers Hide or
            ' Show for it, depending on whether the point list has entries. The Notspecified
            ' branch is therefore not reached for this name.
            Select Case Me.UserCodeCheckVisibility("PayScalePoint")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PayScalePoint_ToolTip As String
        Get
            Dim Output As String = Me.UserDefinedToolTip("PayScalePoint")

            If Output = "" Then
                Output = XperiosLanguage.GetLanguageString("PayScalePoint_ToolTip", "Enter Pay Scale Point")
            End If

            Return Output
        End Get
    End Property

    <VSEditor("tblTeacherPayScale", "TeacherContract")>
    Public Property TeacherContract() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TeacherContract
            Else
                If LKTeacherPayScaleViewModel IsNot Nothing Then
                    Return LKTeacherPayScaleViewModel.GetValue(Of Guid)("TeacherContract")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.TeacherContract
                ' Also notifies the contract lookup property, so a bound contract display
                ' refreshes.
                If MyBase.ChangePropertyValue(Me.ItemModel.TeacherContract, value, "TeacherContract") Then
                    RaisePropertyChanged("TeacherContract")
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of TeacherPayScaleViewModel)).Modified = True
                End If

                Me.Modified = True

                PropertyModified("TeacherContract", OldValue)

            End If

        End Set
    End Property

    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim Output As String = ""

            If Not UserGetLabelDsc("TeacherContract", Output) Then
                Output = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If

            Return Output
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Dim Output As String = Me.UserDefinedToolTip("TeacherContract")

            If Output = "" Then
                Output = XperiosLanguage.GetLanguageString("TeacherContract_ToolTip", "Enter Teacher Contract")
            End If

            Return Output
        End Get
    End Property

    <VSEditor("tblTeacherPayScale", "TeacherPayscale")>
    Public Property TeacherPayscale() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TeacherPayscale
            Else
                ' This is the record's own key. Without a model it comes from the lookup's "ID"
                ' column, not from a column with this property's name.
                If LKTeacherPayScaleViewModel IsNot Nothing Then
                    Return LKTeacherPayScaleViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.TeacherPayscale
                If MyBase.ChangePropertyValue(Me.ItemModel.TeacherPayscale, value, "TeacherPayscale") Then
                    ' No lookup property depends on the key, so only the key itself is notified.
                    RaisePropertyChanged("TeacherPayscale")
                End If

                Me.ItemModel.MarkAsModified()
                If Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of TeacherPayScaleViewModel)).Modified = True
                End If

                Me.Modified = True

                PropertyModified("TeacherPayscale", OldValue)

            End If

        End Set
    End Property

    Public ReadOnly Property TeacherPayscale_Label As String
        Get
            Dim Output As String = ""

            If Not UserGetLabelDsc("TeacherPayscale", Output) Then
                Output = XperiosLanguage.GetLanguageString("TeacherPayscale", "Teacher Payscale")
            End If

            Return Output
        End Get
    End Property

    Public ReadOnly Property TeacherPayscale_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherPayscale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherPayscale_ToolTip As String
        Get
            Dim Output As String = Me.UserDefinedToolTip("TeacherPayscale")

            If Output = "" Then
                Output = XperiosLanguage.GetLanguageString("TeacherPayscale_ToolTip", "Enter Teacher Payscale")
            End If

            Return Output
        End Get
    End Property

    ''' <summary>
    ''' The base lookup view model, cast to this table's lookup type. It is Nothing when no lookup
    ''' was supplied or created.
    ''' </summary>
    Public Shadows ReadOnly Property LKTeacherPayScaleViewModel() As LKTeacherPayScaleViewModel
        Get
            Return DirectCast(LKViewModel, LKTeacherPayScaleViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection; an item without a parent has no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel()
        End Get
    End Property

    ''' <summary>
    ''' All fields are assigned before InitialiseViewModel runs, so initialisation sees the parent,
    ''' model, lookup and attach state.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherPayScaleViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets an item be built without a parent collection.
        Me.ParentViewModel = ParentCollection?.ParentViewModel()
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel

        ' Attaching needs a parent collection, because the item adds itself to that collection's
        ' list.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "TeacherPayScales"

        InitialiseViewModel()

    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Gives the item an empty lookup view model holding a fresh lookup model.
        Me.LKViewModel = New LKTeacherPayScaleViewModel With {.LKTeacherPayScaleModel = New LKTeacherPayScaleModel()}
    End Sub

#End Region

#Region " Modelled View Model "

    ''' <summary>
    ''' Reads prefer the parent collection's list, so items in a collection share one lookup load.
    ''' Setting only replaces the local list and notifies PayScale.
    ''' </summary>
    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.PayScaleLK
            Else
                Return m_PayScaleLK
            End If
        End Get
        Set(value As List(Of LKPayScaleViewModel))
            If ChangePropertyValue(m_PayScaleLK, value) Then
                RaisePropertyChanged("PayScale")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailablePayScaleLK As List(Of LKPayScaleViewModel)
        Get

            ' Source order is the base's available-lookup list, then the full lookup filtered for
            ' the "PayScale" field. The result is Nothing when neither is loaded.
            Dim LKList = GetAvailableLK(Of LKPayScaleViewModel)()
            If LKList IsNot Nothing Then
                Return LKList.ToList()
            ElseIf PayScaleLK IsNot Nothing Then
                Return FilterLookup("PayScale", PayScaleLK)
            Else
                Return Nothing
            End If

        End Get
    End Property

    <VSEditor("tblPayScale", "PayScaleDsc", MaxLength:=30)>
    Public ReadOnly Property PayScale_PayScaleDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PayScaleDsc Value)"
            End If
            ' The null-conditional gives Nothing when no pay scale row matches, and
            ' PayScale_PayScaleDsc_Visible treats that as empty.
            Return PayScale_PayScaleLK?.PayScaleDsc
        End Get
    End Property


    Public ReadOnly Property PayScale_PayScaleDsc_Label As String
        Get
            Dim Output As String = ""

            If Not UserGetLabelDsc("PayScale_PayScaleDsc", Output) Then
                ' User labels are found under the composite property name, but the language
                ' fallback uses the plain key "PayScaleDsc".
                Output = XperiosLanguage.GetLanguageString("PayScaleDsc", "Pay Scale")
            End If

            Return Output
        End Get
    End Property

    Public ReadOnly Property PayScale_PayScaleDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayScale_PayScaleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In columnar mode a missing description hides the entry.
                    If Me.ViewMode = ViewModeEnum.Columnar Then
                        If Me.PayScale_PayScaleDsc = "" Then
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


    Public ReadOnly Property PayScale_Archive_Label As String
        Get
            Dim Output As String = ""

            If Not UserGetLabelDsc("PayScale_Archive", Output) Then
                Output = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return Output
        End Get
    End Property

    ''' <summary>
    ''' Uses the same user-code-then-default pattern; without an override it is shown in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PayScale_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayScale_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property PayScalePointList As List(Of KeyValuePair(Of String, Double))
        Get
            Return m_PayScalePointList
        End Get
        Set(value As List(Of KeyValuePair(Of String, Double)))
            ' Notifications fire only on assignment. GetPayScalePointListAsync always assigns a
            ' freshly built list so bindings pick up new points.
            If ChangePropertyValue(m_PayScalePointList, value) Then
                RaisePropertyChanged("PayScalePointList")
            End If
        End Set
    End Property

    Public Property SelectedPayScalePoint As KeyValuePair(Of String, Double)
        Get
            Return m_SelectedPayScalePoint
        End Get
        Set(value As KeyValuePair(Of String, Double))
            If ChangePropertyValue(m_SelectedPayScalePoint, value) Then
                RaisePropertyChanged("SelectedPayScalePoint")
                ' The chosen point number is copied into PayScalePoint only when it is positive
                ' and differs. This stops the round trip when GetPayScalePointListAsync re-selects
                ' the current point. Example: with the current point at 2, picking the entry with
                ' value 5 sets PayScalePoint to 5 through its setter, flagging the record
                ' modified; the Double is narrowed to Byte.
                If value.Value > 0 AndAlso value.Value <> PayScalePoint Then
                    PayScalePoint = value.Value
                    RaisePropertyChanged("PayScalePoint_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain number text with no user formatting. It shows 0 when no point is set.
    ''' </summary>
    Public ReadOnly Property PayScalePoint_Formatted As String
        Get
            Return PayScalePoint.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Overrides visibility for PayScalePoint only: hidden while the point list is Nothing or
    ''' empty, shown otherwise. Every other name goes to the base rules.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "PayScalePoint" : Return If(Me.PayScalePointList Is Nothing OrElse Me.PayScalePointList.Count <= 0, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)
            Case Else : Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Only delegates to the base initialisation.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()
    End Sub

#Region " DataProxy Calls "

    ''' <summary>
    ''' Rebuilds the point picker for the current PayScale and reconciles PayScalePoint with it. It
    ''' does nothing when PayScale is empty, and it leaves the existing list untouched when the
    ''' lookup fails or returns no list.
    ''' </summary>
    Private Async Function GetPayScalePointListAsync() As Task
        If Me.PayScale <> Guid.Empty Then
            Dim LKList = Await New PayScalePointProxy().PayScalePointLookupByPayScaleAsync(Me.PayScale)
            If Not LKList.Success OrElse LKList.ModelList Is Nothing Then Return
            Dim MyPayScalePointList As New List(Of KeyValuePair(Of String, Double))
            Dim Latest As LKPayScalePointModel = Nothing
            ' Keeps the row with the greatest EffectiveDate. The comparison is strict, so the
            ' earliest-listed row wins a tie. With zero rows Latest stays Nothing and the list
            ' ends up empty.
            If LKList.ModelList.Count > 1 Then
                'Find the latest pay scale point by EffectiveDate
                For Each PayScalePointModel In LKList.ModelList
                    If Latest Is Nothing Then
                        Latest = PayScalePointModel
                    Else
                        If PayScalePointModel.EffectiveDate > Latest.EffectiveDate Then
                            Latest = PayScalePointModel
                        End If
                    End If
                Next
            ElseIf LKList.ModelList.Count = 1 Then
                Latest = LKList.ModelList(0)
            End If

            If Latest IsNot Nothing Then
                ' Each of the twelve amounts becomes an entry only when it is non-zero, so gaps
                ' are skipped: amounts at points 1, 2 and 5 give entries valued 1, 2 and 5. The
                ' {0:c} format uses the current culture's currency.
                If Latest.PayScale01Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 1 : {0:c}", Latest.PayScale01Amt), 1))
                If Latest.PayScale02Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 2 : {0:c}", Latest.PayScale02Amt), 2))
                If Latest.PayScale03Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 3 : {0:c}", Latest.PayScale03Amt), 3))
                If Latest.PayScale04Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 4 : {0:c}", Latest.PayScale04Amt), 4))
                If Latest.PayScale05Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 5 : {0:c}", Latest.PayScale05Amt), 5))
                If Latest.PayScale06Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 6 : {0:c}", Latest.PayScale06Amt), 6))
                If Latest.PayScale07Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 7 : {0:c}", Latest.PayScale07Amt), 7))
                If Latest.PayScale08Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 8 : {0:c}", Latest.PayScale08Amt), 8))
                If Latest.PayScale09Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 9 : {0:c}", Latest.PayScale09Amt), 9))
                If Latest.PayScale10Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 10 : {0:c}", Latest.PayScale10Amt), 10))
                If Latest.PayScale11Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 11 : {0:c}", Latest.PayScale11Amt), 11))
                If Latest.PayScale12Amt <> 0 Then MyPayScalePointList.Add(New KeyValuePair(Of String, Double)(String.Format("Point 12 : {0:c}", Latest.PayScale12Amt), 12))
            End If


            ' Assigned before the selection so FindIndex and the picker work on the new list.
            Me.PayScalePointList = MyPayScalePointList
            If Me.PayScalePointList.Count > 0 Then
                If Me.PayScalePoint > 0 Then
                    ' Keeps the current point when it is still offered, and otherwise falls back
                    ' to the last entry. Example: current point 4 with entries 1, 2 and 5 selects
                    ' 5, and SelectedPayScalePoint then writes 5 into PayScalePoint.
                    Dim MatchIndex As Integer = Me.PayScalePointList.FindIndex(Function(x) x.Value = Me.PayScalePoint)
                    Me.SelectedPayScalePoint = Me.PayScalePointList(If(MatchIndex >= 0, MatchIndex, Me.PayScalePointList.Count - 1))
                Else
                    ' With no point set, the first entry is selected, which also writes its value
                    ' into PayScalePoint.
                    Me.SelectedPayScalePoint = Me.PayScalePointList(0)
                End If
            Else
                ' When no points are offered, the point is cleared to 0 through its setter, which
                ' flags the record modified when a model is loaded.
                Me.PayScalePoint = 0
            End If
            ' Visibility depends on the list that was just replaced.
            Me.RaisePropertyChanged("PayScalePoint_Visible")

        End If
    End Function


    ''' <summary>
    ''' This is an Async Sub, so callers such as the PayScale setter continue without waiting. The
    ''' point list and the notifications below arrive after the setter has returned.
    ''' </summary>
    Public Overrides Async Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "PayScale"
                RaisePropertyChanged("PayScale_PayScaleDsc")
                ' PayScale is handled entirely here; the base handler is not called for it.
                Await GetPayScalePointListAsync()
                ' Raised after the await so bindings re-read label and visibility against the new
                ' point list.
                Me.RaisePropertyChanged("PayScalePoint_Label")
                Me.RaisePropertyChanged("PayScalePoint_Visible")

            Case Else
                MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        End Select
    End Sub

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The point list is loaded first, so PayScalePoint's options and visibility are ready
        ' before the base data load runs.
        Await GetPayScalePointListAsync()
        Dim RC = Await MyBase.InitialiseDataloadAsync()
        Return RC
    End Function

    ''' <summary>
    ''' Loads only when no model is present, with no dependants requested. Otherwise it returns a
    ''' new reply without contacting the server.
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The key is TeacherPayscale, which comes from the loaded model or the lookup row's "ID".
        Return Await GetItemAsync(Me.TeacherPayscale, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check so later loading steps can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no reload is needed, a new reply is returned and nothing changes.
        If Await UpdateRequiredAsync() Then

            ' An item without a parent loads its own lookups. Items in a collection read the
            ' collection's lookup lists through PayScaleLK.
            If Me.ParentCollection Is Nothing Then
                Dim LookupsLoadedVm As TeacherPayScaleViewModel = Me
                LookupsLoadedVm.LookupsLoaded = Await LoadLookupsAsync()
            End If

            BeforeGetItem()

            Dim rc As ServerModelReplyContext(Of TeacherPayScaleModel) = Await (New TeacherPayScaleProxy(UseMaster, False)).GetTeacherPayScaleModelAsync(ID)
            If rc.Success Then

                ' A successful call with no model is turned into a failure carrying a not-found
                ' error context.
                If rc.Model Is Nothing Then
                    rc.ResultInformation = ""
                    rc.Success = False
                    rc.ErrorContext = New ErrorContext($"TeacherPayScale with ID {ID} not found", "", "")
                    Return rc.ToServerReplyContext()
                End If

                ' The model is replaced before the linked-table load and after-get hook run, so
                ' both see the new record.
                Me.ItemModel = rc.Model

                ' The replies from the linked-table load and the after-get hook are not checked;
                ' only the fetch reply is returned.
                Dim rc2 As ServerReplyContext = Await LoadLinkedTablesAsync()

                Dim rc3 As ServerReplyContext = Await AfterGetItemAsync()

                ' Cleared last, so setters run during loading do not leave the fresh item marked
                ' modified.
                Modified = False
            End If

            ' A failed fetch returns its reply as is and leaves the previous model in place.
            Return rc.ToServerReplyContext()

        Else
            Return New ServerReplyContext()
        End If
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply; this table has no linked tables to fetch.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply, so GetItemAsync's linked-table step loads nothing for this
        ' table.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Runs the before-update hook, the proxy update and the after-update hook in that order. It
    ''' stops at the first failure and returns that reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim rc As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If rc.Success Then
            Dim TeacherPayScaleProxy As New TeacherPayScaleProxy(UseMaster, False)

            rc = Await TeacherPayScaleProxy.UpdateTeacherPayScaleModelAsync(Me.ItemModel)
            If rc.Success Then
                rc = Await AfterUpdateUserCodeAsync()
                If rc.Success Then
                    ' Modified is cleared only after both the server update and the after-update
                    ' hook succeed. The sync step that follows does not change the returned reply.
                    Modified = False

                    Await UpdateLKDataAsync(TeacherPayScaleProxy)

                End If
            End If
        End If

        Return rc

    End Function

    ''' <summary>
    ''' Needs a loaded ItemModel. Added or modified records send a copy of the five fields through
    ''' the sync update, deleted records send only the key, and other records send nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeacherPayScaleProxy As TeacherPayScaleProxy) As Task

        If Me.ItemModel.WasAddedOrModified() Then
            Dim TeacherPayScaleLK As New TeacherPayScaleModel() With {
                    .TeacherPayscale = Me.TeacherPayscale,
                    .TeacherContract = Me.TeacherContract,
                    .EffectiveDate = Me.EffectiveDate,
                    .PayScale = Me.PayScale,
                    .PayScalePoint = Me.PayScalePoint
                    }
            Await TeacherPayScaleProxy.UpdateTeacherPayScaleToSyncAsync(True, TeacherPayScaleLK)
        ElseIf Me.ItemModel.WasDeleted() Then
            Await TeacherPayScaleProxy.DeleteTeacherPayScaleToSyncAsync(True, Me.TeacherPayscale)

        End If
    End Function

    ''' <summary>
    ''' The load runs at most once per item: LookupsLoaded is set before the await, so a second call
    ''' during loading skips it. LoadLookupsCompletedAsync still runs on every call, and the result
    ''' is True either way.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True

            ' With ConfigureAwait(False), the code after this await, including the property change
            ' notifications, may continue on a thread-pool thread instead of the caller's context.
            Dim LKList = Await New PayScaleProxy(UseMaster, False).PayScaleLookupAsync("").ConfigureAwait(False)
            Dim m As New List(Of LKPayScaleViewModel)
            If LKList.Success Then
                For Each ListItem In LKList.ModelList
                    m.Add(New LKPayScaleViewModel With {.LKPayScaleModel = ListItem})
                Next
                Me.PayScaleLK = m
            Else
                ' On failure an empty list is stored rather than Nothing, so a parentless item's
                ' AvailablePayScaleLK filters an empty list instead of returning Nothing.
                Me.PayScaleLK = New List(Of LKPayScaleViewModel)
            End If

            RaisePropertyChanged("AvailablePayScaleLK")
            RaisePropertyChanged("PayScale_DisplayName")
        End If

        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
