' Lines of another version moved out of TuitionApplicantViewModel.6.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels

Partial Public Class TuitionApplicantViewModel



    ''' <summary>
    ''' Follows the same pattern as TeacherID_TeacherLK, over CoreTerm1InvoiceLine, displaying
    ''' Term1InvoiceLineName.
    ''' </summary>
    <LookupProperty(Lookup:="") _
     >
    Public Overrides Property Term1InvoiceLineID_Term1InvoiceLineIDLK() As Term1InvoiceLineViewModel
        Get
            Dim m_LK As Term1InvoiceLineViewModel
            If IsDesignMode = True Then
                Return New Term1InvoiceLineViewModel
            End If

            If ItemModel IsNot Nothing Then
                Dim x As Term1InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm1InvoiceLine
                ' An ItemModel without a loaded term 1 line yields Nothing, and the lookup view
                ' model is not consulted.
                If x IsNot Nothing Then
                    m_LK = CType(Me.CreateLookupItem(Of Term1InvoiceLineViewModel)(x, Term1InvoiceLineModel.IDProperty, Term1InvoiceLineModel.Term1InvoiceLineNameProperty), Term1InvoiceLineViewModel)
                End If

                'THIS FULLY EMPOWERS 'LAZY LOADING'
            ElseIf CType(Me.LKTuitionApplicantViewModel, ModelViewModel) IsNot Nothing Then
                'use the underlying lookup
                m_LK = Me.LKTuitionApplicantViewModel.Term1InvoiceLineID_Term1InvoiceLineIDLK
                ChangePropertyValue(m_LK, Me.LKTuitionApplicantViewModel.Term1InvoiceLineID_Term1InvoiceLineIDLK, NameOf(Term1InvoiceLineID_Term1InvoiceLineIDLK))
            End If

            Return m_LK

        End Get
        Set(value As Term1InvoiceLineViewModel)
            If Me.ItemModel IsNot Nothing Then
                ' Captured before CoreTerm1InvoiceLine is overwritten below, so the previous line
                ' reaches PropertyModified.
                Dim m_OldLKModel As Term1InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm1InvoiceLine
                Dim m_OldLKID As Guid? = Term1InvoiceLineID
                ' The record stores the invoice line model, not the view model, and Nothing clears
                ' it.
                CType(Me.ItemModel, TuitionApplicantModel).CoreTerm1InvoiceLine = If(value Is Nothing, Nothing, value.ItemModel)
                If ChangePropertyValue(CType(Me.ItemModel, TuitionApplicantModel).CoreTerm1InvoiceLine, value?.ItemModel, NameOf(Term1InvoiceLineID_Term1InvoiceLineIDLK)) = True Then
                    RaisePropertyChanged(NameOf(Term1InvoiceLineID))
                    RaisePropertyChanged(NameOf(Term1InvoiceLineID_Visible))
                    RaisePropertyChanged(NameOf(Term1InvoiceLineID_Term1InvoiceLineIDLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(m_OldLKModel, CType(Me.ItemModel, TuitionApplicantModel).CoreTerm1InvoiceLine, NameOf(Term1InvoiceLineID_Term1InvoiceLineIDLK))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Follows the same pattern as TeacherID_TeacherLK, over CoreTerm2InvoiceLine, displaying
    ''' Term2InvoiceLineName.
    ''' </summary>
    <LookupProperty(Lookup:="") _
     >
    Public Overrides Property Term2InvoiceLineID_Term2InvoiceLineIDLK() As Term2InvoiceLineViewModel
        Get
            Dim m_LK As Term2InvoiceLineViewModel
            If IsDesignMode = True Then
                Return New Term2InvoiceLineViewModel
            End If

            If ItemModel IsNot Nothing Then
                Dim x As Term2InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm2InvoiceLine
                If x IsNot Nothing Then
                    m_LK = CType(Me.CreateLookupItem(Of Term2InvoiceLineViewModel)(x, Term2InvoiceLineModel.IDProperty, Term2InvoiceLineModel.Term2InvoiceLineNameProperty), Term2InvoiceLineViewModel)
                End If

                'THIS FULLY EMPOWERS 'LAZY LOADING'
            ElseIf CType(Me.LKTuitionApplicantViewModel, ModelViewModel) IsNot Nothing Then
                'use the underlying lookup
                m_LK = Me.LKTuitionApplicantViewModel.Term2InvoiceLineID_Term2InvoiceLineIDLK
                ChangePropertyValue(m_LK, Me.LKTuitionApplicantViewModel.Term2InvoiceLineID_Term2InvoiceLineIDLK, NameOf(Term2InvoiceLineID_Term2InvoiceLineIDLK))
            End If

            Return m_LK

        End Get
        Set(value As Term2InvoiceLineViewModel)
            If Me.ItemModel IsNot Nothing Then
                ' Captured before CoreTerm2InvoiceLine is overwritten below, so the previous line
                ' reaches PropertyModified.
                Dim m_OldLKModel As Term2InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm2InvoiceLine
                Dim m_OldLKID As Guid? = Term2InvoiceLineID
                CType(Me.ItemModel, TuitionApplicantModel).CoreTerm2InvoiceLine = If(value Is Nothing, Nothing, value.ItemModel)
                If ChangePropertyValue(CType(Me.ItemModel, TuitionApplicantModel).CoreTerm2InvoiceLine, value?.ItemModel, NameOf(Term2InvoiceLineID_Term2InvoiceLineIDLK)) = True Then
                    RaisePropertyChanged(NameOf(Term2InvoiceLineID))
                    RaisePropertyChanged(NameOf(Term2InvoiceLineID_Visible))
                    RaisePropertyChanged(NameOf(Term2InvoiceLineID_Term2InvoiceLineIDLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(m_OldLKModel, CType(Me.ItemModel, TuitionApplicantModel).CoreTerm2InvoiceLine, NameOf(Term2InvoiceLineID_Term2InvoiceLineIDLK))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Follows the same pattern as TeacherID_TeacherLK, over CoreTerm3InvoiceLine, displaying
    ''' Term3InvoiceLineName.
    ''' </summary>
    <LookupProperty(Lookup:="") _
     >
    Public Overrides Property Term3InvoiceLineID_Term3InvoiceLineIDLK() As Term3InvoiceLineViewModel
        Get
            Dim m_LK As Term3InvoiceLineViewModel
            If IsDesignMode = True Then
                Return New Term3InvoiceLineViewModel
            End If

            If ItemModel IsNot Nothing Then
                Dim x As Term3InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm3InvoiceLine
                If x IsNot Nothing Then
                    m_LK = CType(Me.CreateLookupItem(Of Term3InvoiceLineViewModel)(x, Term3InvoiceLineModel.IDProperty, Term3InvoiceLineModel.Term3InvoiceLineNameProperty), Term3InvoiceLineViewModel)
                End If

                'THIS FULLY EMPOWERS 'LAZY LOADING'
            ElseIf CType(Me.LKTuitionApplicantViewModel, ModelViewModel) IsNot Nothing Then
                'use the underlying lookup
                m_LK = Me.LKTuitionApplicantViewModel.Term3InvoiceLineID_Term3InvoiceLineIDLK
                ChangePropertyValue(m_LK, Me.LKTuitionApplicantViewModel.Term3InvoiceLineID_Term3InvoiceLineIDLK, NameOf(Term3InvoiceLineID_Term3InvoiceLineIDLK))
            End If

            Return m_LK

        End Get
        Set(value As Term3InvoiceLineViewModel)
            If Me.ItemModel IsNot Nothing Then
                ' Captured before CoreTerm3InvoiceLine is overwritten below, so the previous line
                ' reaches PropertyModified.
                Dim m_OldLKModel As Term3InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm3InvoiceLine
                Dim m_OldLKID As Guid? = Term3InvoiceLineID
                CType(Me.ItemModel, TuitionApplicantModel).CoreTerm3InvoiceLine = If(value Is Nothing, Nothing, value.ItemModel)
                If ChangePropertyValue(CType(Me.ItemModel, TuitionApplicantModel).CoreTerm3InvoiceLine, value?.ItemModel, NameOf(Term3InvoiceLineID_Term3InvoiceLineIDLK)) = True Then
                    RaisePropertyChanged(NameOf(Term3InvoiceLineID))
                    RaisePropertyChanged(NameOf(Term3InvoiceLineID_Visible))
                    RaisePropertyChanged(NameOf(Term3InvoiceLineID_Term3InvoiceLineIDLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(m_OldLKModel, CType(Me.ItemModel, TuitionApplicantModel).CoreTerm3InvoiceLine, NameOf(Term3InvoiceLineID_Term3InvoiceLineIDLK))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Follows the same pattern as TeacherID_TeacherLK, over CoreTerm4InvoiceLine, displaying
    ''' Term4InvoiceLineName.
    ''' </summary>
    <LookupProperty(Lookup:="") _
     >
    Public Overrides Property Term4InvoiceLineID_Term4InvoiceLineIDLK() As Term4InvoiceLineViewModel
        Get
            Dim m_LK As Term4InvoiceLineViewModel
            If IsDesignMode = True Then
                Return New Term4InvoiceLineViewModel
            End If

            If ItemModel IsNot Nothing Then
                Dim x As Term4InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm4InvoiceLine
                If x IsNot Nothing Then
                    m_LK = CType(Me.CreateLookupItem(Of Term4InvoiceLineViewModel)(x, Term4InvoiceLineModel.IDProperty, Term4InvoiceLineModel.Term4InvoiceLineNameProperty), Term4InvoiceLineViewModel)
                End If

                'THIS FULLY EMPOWERS 'LAZY LOADING'
            ElseIf CType(Me.LKTuitionApplicantViewModel, ModelViewModel) IsNot Nothing Then
                'use the underlying lookup
                m_LK = Me.LKTuitionApplicantViewModel.Term4InvoiceLineID_Term4InvoiceLineIDLK
                ChangePropertyValue(m_LK, Me.LKTuitionApplicantViewModel.Term4InvoiceLineID_Term4InvoiceLineIDLK, NameOf(Term4InvoiceLineID_Term4InvoiceLineIDLK))
            End If

            Return m_LK

        End Get
        Set(value As Term4InvoiceLineViewModel)
            If Me.ItemModel IsNot Nothing Then
                ' Captured before CoreTerm4InvoiceLine is overwritten below, so the previous line
                ' reaches PropertyModified.
                Dim m_OldLKModel As Term4InvoiceLineModel = CType(Me.ItemModel, TuitionApplicantModel).CoreTerm4InvoiceLine
                Dim m_OldLKID As Guid? = Term4InvoiceLineID
                ' The record stores the invoice line model, not the view model, and Nothing clears
                ' it.
                CType(Me.ItemModel, TuitionApplicantModel).CoreTerm4InvoiceLine = If(value Is Nothing, Nothing, value.ItemModel)
                If ChangePropertyValue(CType(Me.ItemModel, TuitionApplicantModel).CoreTerm4InvoiceLine, value?.ItemModel, NameOf(Term4InvoiceLineID_Term4InvoiceLineIDLK)) = True Then
                    RaisePropertyChanged(NameOf(Term4InvoiceLineID))
                    RaisePropertyChanged(NameOf(Term4InvoiceLineID_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(m_OldLKModel, CType(Me.ItemModel, TuitionApplicantModel).CoreTerm4InvoiceLine, NameOf(Term4InvoiceLineID_Term4InvoiceLineIDLK))
            End If
        End Set
    End Property

End Class

End Namespace
