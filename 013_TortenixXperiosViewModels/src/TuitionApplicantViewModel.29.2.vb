' Supplies the applicant's Archive field label and visibility, and a form property that turns the
' AdditionalInformationForm GUID into its matching form-list entry and keeps the two in step. The
' label and visibility come from per-user settings, with a language string as the label fallback.
' The form getter picks its source by context: the parent form view model, the collection's form
' list, or the applicant's own list. It caches the match in
' m_AdditionalInformationForm_TortenixFormLK. The setter writes the entry's ID back to the GUID
' and flags a modification, and DisplayName and Archive read through the getter.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region " Archive "

    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim sStr As String = ""
            ' UserGetLabelDsc fills sStr by reference when it returns True; otherwise the
            ' localized "Archive" string is used, with "Archive" as its default.
            If UserGetLabelDsc("LedgerCode_Archive", sStr) = False Then
                sStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sStr
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            ' Visible and VisibleOnEdit both show the field; Hidden and any other result fall
            ' through to False.
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " AdditionalInformationForm "

    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            ' A null GUID skips every lookup and yields Nothing, whatever entry is cached.
            Dim oGuid As Guid? = AdditionalInformationForm
            If oGuid IsNot Nothing Then
                ' GetType Is compares the exact runtime type, so a class derived from
                ' TortenixFormViewModel does not take this branch and uses the list lookup
                ' below. Inside a form view model, the parent's own lookup entry is returned
                ' without comparing its ID against AdditionalInformationForm.
                If ParentCollection?.ParentUpdateableViewModel?.GetType Is GetType(TortenixFormViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached entry is reused only while its ID still equals
                    ' AdditionalInformationForm; once the GUID changes, the list is searched
                    ' again.
                    If m_AdditionalInformationForm_TortenixFormLK Is Nothing _
                        OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then

                        ' When the applicant belongs to a collection, only the collection's
                        ' list is searched. The applicant's own TortenixFormLK is used only
                        ' when there is no ParentCollection.
                        If ParentCollection IsNot Nothing Then
                            For Each oTortenixForm In ParentCollection.TortenixFormLK
                                If oTortenixForm.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = oTortenixForm
                                    Exit For
                                End If
                            Next
                        Else
                            For Each oTortenixForm In TortenixFormLK
                                If oTortenixForm.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = oTortenixForm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_AdditionalInformationForm_TortenixFormLK
                End If
            End If
            Return Nothing
        End Get
        Set(value As LKTortenixFormViewModel)
            m_AdditionalInformationForm_TortenixFormLK = value
            ' Assigning Nothing clears only the cached entry and leaves the GUID as it was. The Is
            ' Nothing test is needed because comparing with a null Guid? gives Nothing rather than
            ' True, so an unset GUID would otherwise never be filled.
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing _
                AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID _
                OrElse AdditionalInformationForm Is Nothing) Then

                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                ' An attached applicant records the change on ParentCollection instead of on
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder so the designer never runs the form lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.AdditionalInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' When no form entry resolves, the form is treated as not archived.
                Return If(Me.AdditionalInformationForm_TortenixFormLK?.Archive, False)
            End If
        End Get
    End Property

#End Region

#Region " HireInformationForm "


#End Region

End Class
