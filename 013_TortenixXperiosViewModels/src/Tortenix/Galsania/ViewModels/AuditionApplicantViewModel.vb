' Exposes an audition applicant's VAT fields and its audition lookup to the UI. The VAT and Tags
' display members check per-user settings for visibility, labels, formatting and tooltips first,
' and fall back to defaults when no setting applies. VATValue reads from the wrapped ItemModel if
' present, otherwise from the lookup view model. Its writes go only to ItemModel, then raise
' property notifications and set Modified flags on the record and, when attached, its parent
' collection. The audition lookup is found by matching the Audition ID in a lookup list and is
' cached until that ID changes.
Imports Tortenix.Xperios.ViewModels
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.DataProxy
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels

    Public Partial Class AuditionApplicantViewModel
        Inherits PupilActivityViewModel


        ' <ISimpleBaseViewModel>
        '==============================================================================================================================================
        '
        ' ViewModel Property Definitions
        '  - These are just the lookup the UserCode based settings from the base model
        '
        '==============================================================================================================================================


        Public Overrides ReadOnly Property Tags_Visible As Boolean
            Get
                ' Hidden and any unlisted visibility value give False, and Visible gives True.
                ' VisibleIfNotDefault hides the field only in the simple collection view and only
                ' when Tags is empty. VB's = "" is also True for Nothing, so an unset Tags is
                ' hidden there too.
                Select Case UserCodeCheckVisibility("Tags")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            If Tags = "" Then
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




        Public Overrides Property VATCode_IsChecked As Boolean
            Get
                ' The checked state is not stored separately; it is True exactly when a VAT code
                ' is assigned.
                Return VATCode IsNot Nothing
            End Get
            Set
                ' Captured before any change so PropertyModified gets the prior checked state.
                Dim OldValue As Boolean = (VATCode IsNot Nothing)

                If Value = False Then
                    VATCode = Nothing
                Else
                    ' Checking the box picks the first available VAT code as the default. With an
                    ' empty list a message is shown and VATCode stays unset, but the notifications
                    ' below still fire.
                    If AvailableVATCodeLK.Count = 0 Then
                        BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                    Else
                        VATCode_VATCodeLK = AvailableVATCodeLK(0)
                        RaisePropertyChanged("VATCode_VATCodeLK")
                    End If
                End If
                RaisePropertyChanged("VATCode_IsChecked")
                RaisePropertyChanged("VATCode_Visible")
                ' Runs on both the check and uncheck paths, including when no VAT code could be
                ' chosen.
                PropertyModified(Of Boolean)(NameOf(VATCode_IsChecked), OldValue, True)
            End Set
        End Property


        Public ReadOnly Property VATRate_Formatted As String
            Get
                Dim labeldsc As String = ""
                ' A user-defined format wins; otherwise VATRate's plain string form is shown.
                If UserGetFormattedValue("VATRate", labeldsc) = False Then
                    labeldsc = String.Format("{0}", VATRate)
                End If
                Return labeldsc
            End Get
        End Property



        Public Overrides ReadOnly Property VATRate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATRate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            ' Comparing to Nothing tests against the default of VATRate's type, so
                            ' for a number a rate of zero is hidden in the simple collection view.
                            If VATRate = Nothing Then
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

        Public ReadOnly Property VATValue_Formatted As String
            Get
                Dim labeldsc As String = ""
                If UserGetFormattedValue("VATValue", labeldsc) = False Then
                    ' The "c" specifier uses the current culture's currency format, e.g. 12.5
                    ' shows as "$12.50" under en-US.
                    labeldsc = String.Format("{0:c}", VATValue)
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides Property VATValue As Decimal
            Get

                ' In the designer a fixed sample value of 1 is shown instead of real data.
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If
                ' ItemModel is read first, then the lookup view model's stored VATValue; otherwise
                ' Nothing, which for Decimal is 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VATValue
                End If
                If LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Decimal) _
                    ("VATValue")
                End If
                Return Nothing
            End Get
            Set(value As Decimal)
                ' Without an ItemModel the assigned value is dropped, even though the getter may
                ' still return a value from the lookup view model.
                If ItemModel IsNot Nothing Then
                    Dim OldValue As Decimal = ItemModel.VATValue
                    ' Only the notifications depend on ChangePropertyValue's result; the modified
                    ' marking and PropertyModified below run whether or not the value changed.
                    If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                        RaisePropertyChanged("VATValue")
                        RaisePropertyChanged("VATValue_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    ' An attached record also flags its parent collection, and the record itself
                    ' is flagged in every case.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of Decimal)(NameOf(VATValue), OldValue, True)
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property VATValue_Label As String
            Get
                Dim labeldsc As String = ""
                ' The language lookup uses "VATValue" both as key and as fallback text.
                If UserGetLabelDsc("VATValue", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("VATValue", "VATValue")
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides ReadOnly Property VATValue_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATValue")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            ' A VATValue of 0 equals Nothing, so a zero amount is hidden in the
                            ' simple collection view.
                            If VATValue = Nothing Then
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

        Public Overrides ReadOnly Property VATValue_ToolTip As String
            Get
                Dim templatetooltip As String = UserDefinedToolTip("VATValue")

                ' The = "" test is also True for Nothing, so a missing user tooltip comes back as
                ' String.Empty rather than Nothing.
                If templatetooltip = "" Then
                    Return String.Empty
                Else
                    Return templatetooltip
                End If
            End Get
        End Property
























        ''' <summary>
        ''' Last resolved audition lookup item, reused while its ID still matches Audition.
        ''' </summary>
        Private m_Audition_AuditionLK As LKAuditionViewModel

        Public Property Audition_AuditionLK As LKAuditionViewModel
            Get
                ' When the parent collection's owner is exactly an AuditionViewModel (the type
                ' test excludes subclasses), that owner's own lookup is returned and the cache is
                ' bypassed.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AuditionViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, AuditionViewModel).LKAuditionViewModel

                End If
                ' With no lookup list to search, Nothing is returned and the cache is left
                ' untouched.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.AuditionLK Is Nothing Then
                    Return Nothing
                End If
                If ParentCollection Is Nothing AndAlso AuditionLK Is Nothing Then
                    Return Nothing
                End If
                ' The list is scanned only when the cache is empty or stale. For example, after
                ' Audition changes from 3 to 5, the cached item with ID 3 is replaced by the first
                ' item whose ID is 5. If no item matches, the previously cached item is kept and
                ' returned.
                If m_Audition_AuditionLK Is Nothing OrElse m_Audition_AuditionLK.ID <> Audition Then
                    If ParentCollection IsNot Nothing Then
                        For Each lkitem As LKAuditionViewModel In ParentCollection.AuditionLK
                            If lkitem.ID = Audition Then
                                m_Audition_AuditionLK = lkitem
                                Exit For
                            End If
                        Next
                    Else
                        For Each lkitem As LKAuditionViewModel In AuditionLK
                            If lkitem.ID = Audition Then
                                m_Audition_AuditionLK = lkitem
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Audition_AuditionLK


            End Get
            Set(value As LKAuditionViewModel)
                ' The cache takes any value, including Nothing. Only a non-null item writes its ID
                ' into Audition, and only when that ID differs.
                m_Audition_AuditionLK = value
                If m_Audition_AuditionLK IsNot Nothing Then
                    If Audition <> m_Audition_AuditionLK.ID Then
                        Audition = m_Audition_AuditionLK.ID
                        ' Attached records flag the parent collection and detached ones flag
                        ' themselves, whereas the VATValue setter flags the record in both cases.
                        If Attached = True Then
                            ParentCollection.Modified = True
                        Else
                            Modified = True
                        End If
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property Audition_DisplayName As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(DisplayName)"
                End If
                ' The null-conditional operator yields Nothing when no audition lookup resolves.
                Return Audition_AuditionLK?.DisplayName

            End Get
        End Property
















        ''' <summary>
        ''' Returns a new reply marked successful without doing any other work, so callers of this
        ''' method always see success.
        ''' </summary>
        Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
            Dim serverRC As ServerReplyContext

            serverRC = New ServerReplyContext
            serverRC.Success = True

            Return serverRC
        End Function


        Public Function AddAuditionApplicantItem() As AuditionApplicantItemViewModel
            Dim auditionapplicantitemmodel As AuditionApplicantItemModel

            ' ItemModel must be set here. The model creates the child record, and a new item view
            ' model wraps it inside this record's child collection.
            auditionapplicantitemmodel = ItemModel.AddAuditionApplicantItem
            Dim auditionapplicantitemviewmodel = New AuditionApplicantItemViewModel(Me.AuditionApplicantItemViewModelCollection, True, auditionapplicantitemmodel,, True)
            Modified = True
            ' The collection is refreshed with SetCurrentRecord after the parent is marked
            ' modified, and the new item view model is returned to the caller.
            AuditionApplicantItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentRecord)
            Return auditionapplicantitemviewmodel

        End Function

    End Class

End Namespace
