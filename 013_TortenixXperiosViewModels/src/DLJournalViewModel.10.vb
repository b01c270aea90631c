Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports System.Threading
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "Class Level Methods"

#End Region

#Region "Xperios Model Methods"

#End Region

#Region "WinForms Model Methods"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Provides access to underlying model
    ''' </summary>
    Public Shadows Property ItemModel As DLJournalModel
        Get
            ' The model is stored in the base class's ItemModelBase, so base-class code and this
            ' typed accessor share the same instance.
            Return Me.ItemModelBase
        End Get
        Set(value As DLJournalModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property AcademicYear
    ''' </summary>
    <VSEditor("tblDLJournal", "AcademicYear")>
    Public Shadows Property AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            Dim tResult As Guid?
            ' Sources are tried in order: the attached model, then the lookup view model by column
            ' name, then Nothing. With a model attached, an unset year returns Nothing and the
            ' lookup is never consulted.
            If Me.ItemModel IsNot Nothing Then
                If ItemModel.AcademicYear.HasValue Then
                    Return ItemModel.AcademicYear
                Else
                    Return tResult
                End If
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Nullable(Of Global.System.Guid))("AcademicYear")
            Else
                Return tResult
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without a model the assignment is dropped: no events are raised and no modified
            ' flags are set.
            If Me.ItemModel Is Nothing Then Exit Property
            ' This is captured before the change so PropertyModified receives the previous value.
            Dim OldValue = Me.ItemModel.AcademicYear
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Nullable(Of Global.System.Guid))(Me.ItemModel.AcademicYear, value, "AcademicYear")
            ' Notifications go out only on a reported change. Visible is included because in View
            ' mode it hides an unset year. AcademicYearLK is included because the lookup selection
            ' follows the id.
            If Success = True Then
                Me.RaisePropertyChanged("AcademicYear")
                Me.RaisePropertyChanged("AcademicYear_Visible")
                Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
            End If
            ' Marking runs whether or not ChangePropertyValue reported a change. Assigning the
            ' current value still flags the model, this record and any attached parent collection
            ' as modified.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to one.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("AcademicYear", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc takes precedence. Otherwise the language string
    ''' for "AcademicYear" is used, with "Academic Year" as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("AcademicYear", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' This is checked exactly when AcademicYear has a value.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return Me.AcademicYear.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = (Me.AcademicYear.HasValue = True)
            ' Unchecking clears the year through its setter, so change tracking and notifications
            ' run there.
            If value = False Then
                Me.AcademicYear = Nothing
            Else
                ' With no academic years defined the user only sees a message and AcademicYear is
                ' left as it was, so an unset year keeps the check box unchecked.
                If Me.AvailableAcademicYearLK.Count = 0 Then
                    Me.DisplayMessage("Select " & Me.AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    ' Checking preselects the first entry of AvailableAcademicYearLK.
                    Me.AcademicYear_AcademicYearLK = Me.AvailableAcademicYearLK(0)
                    Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            End If
            ' This is raised even when nothing was selected, so a bound check box re-reads
            ' IsChecked and shows the real state.
            Me.RaisePropertyChanged("AcademicYear_IsChecked")
            Me.RaisePropertyChanged("AcademicYear_Visible")
            Me.PropertyModified("AcademicYear_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' User code decides first. Only UseDefault applies the built-in rule, and any other
            ' result hides the field.
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset year is hidden. In every other mode the field
                        ' always shows so it can be filled in.
                        If Me.AcademicYear.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip is used when present. Otherwise the tooltip is empty.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("AcademicYear")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property AcademicYearTerm
    ''' </summary>
    <VSEditor("tblDLJournal", "AcademicYearTerm")>
    Public Shadows Property AcademicYearTerm As Guid?
        Get
            ' This follows the same design-mode and source order as AcademicYear. An attached
            ' model with no term returns Nothing.
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            Dim tResult As Guid?
            If Me.ItemModel IsNot Nothing Then
                If ItemModel.AcademicYearTerm.HasValue Then
                    Return ItemModel.AcademicYearTerm
                Else
                    Return tResult
                End If
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Nullable(Of Global.System.Guid))("AcademicYearTerm")
            Else
                Return tResult
            End If
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = Me.ItemModel.AcademicYearTerm
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Nullable(Of Global.System.Guid))(Me.ItemModel.AcademicYearTerm, value, "AcademicYearTerm")
            If Success = True Then
                Me.RaisePropertyChanged("AcademicYearTerm")
                Me.RaisePropertyChanged("AcademicYearTerm_Visible")
                Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("AcademicYearTerm", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return tResult
        End Get
    End Property

    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return Me.AcademicYearTerm.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = (Me.AcademicYearTerm.HasValue = True)
            If value = False Then
                Me.AcademicYearTerm = Nothing
            Else
                ' This follows the academic year rule. With an empty term list the term is left as
                ' it was and the box reads back from its actual value.
                If Me.AvailableAcademicYearTermLK.Count = 0 Then
                    Me.DisplayMessage("Select " & Me.AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
                Else
                    Me.AcademicYearTerm_AcademicYearTermLK = Me.AvailableAcademicYearTermLK(0)
                    Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If
            End If
            Me.RaisePropertyChanged("AcademicYearTerm_IsChecked")
            Me.RaisePropertyChanged("AcademicYearTerm_Visible")
            Me.PropertyModified("AcademicYearTerm_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYearTerm")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.AcademicYearTerm.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("AcademicYearTerm")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property Debtor
    ''' </summary>
    Public Overrides Property Debtor() As Guid
        Get
            ' Debtor is a non-nullable Guid, so with no source it reads as Guid.Empty rather than
            ' Nothing.
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Debtor
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Guid)("Debtor")
            Else
                Return System.Guid.Empty
            End If
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = Me.ItemModel.Debtor
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Guid)(Me.ItemModel.Debtor, value, "Debtor")
            If Success = True Then
                Me.RaisePropertyChanged("Debtor")
                ' Debtor_Visible is not raised because it does not depend on the value.
                Me.RaisePropertyChanged("Debtor_DebtorLK")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("Debtor", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("Debtor", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return tResult
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault the debtor shows in every mode, so only user code can
                        ' hide it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("Debtor")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property InvoiceTransID
    ''' </summary>
    Public Overrides Property InvoiceTransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.InvoiceTransID
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Guid)("InvoiceTransID")
            Else
                Return System.Guid.Empty
            End If
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = Me.ItemModel.InvoiceTransID
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Guid)(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID")
            If Success = True Then
                Me.RaisePropertyChanged("InvoiceTransID")
                Me.RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("InvoiceTransID", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return tResult
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceTransID")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("InvoiceTransID")
            ' Unlike the other fields, an empty user tooltip falls back to the language string
            ' keyed "InvoiceTransID_ToolTip", whose default is empty.
            If tResult = "" Then tResult = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property Narrative
    ''' </summary>
    Public Overrides Property Narrative() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' Design mode returns placeholder text so the field renders as populated in a
            ' designer.
            If Me.ItemModel IsNot Nothing Then
                ' This is read through the LedgerTransactionModel cast, so the member declared on
                ' that type is the one used.
                Return CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).Narrative
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of String)("Narrative")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored, so clearing the narrative has to assign an empty
            ' string.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).Narrative
            Dim Success As Boolean = Me.ChangePropertyValue(Of String)(CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).Narrative, value, "Narrative")
            If Success = True Then
                Me.RaisePropertyChanged("Narrative")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("Narrative", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("Narrative", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return tResult
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Narrative")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as "", so a missing narrative and an
                        ' empty one both hide the field in View mode.
                        If Me.Narrative = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("Narrative")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Value of the underlying databound property TransDate
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetFormattedValue("TransDate", tResult) = False Then
                ' The month abbreviation follows CurrentUICulture. The pattern gives a two-digit
                ' day, the abbreviated month and a two-digit year. A value from
                ' UserGetFormattedValue takes precedence when it returns True.
                tResult = System.String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property TransDate
    ''' </summary>
    Public Overrides Property TransDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then : Return CDate("01-Jan-2000") : End If
            If Me.ItemModel IsNot Nothing Then
                Return CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).TransDate
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.DateTime)("TransDate")
            Else
                ' Nothing for a Date is DateTime.MinValue, which TransDate_Visible treats as no
                ' date.
                Return Nothing
            End If

        End Get
        Set(ByVal value As Date)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).TransDate
            ' The write goes through the same cast as the getter, so it reaches the
            ' LedgerTransactionModel member.
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.DateTime)(CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).TransDate, value, "TransDate")
            If Success = True Then
                ' TransDate_Formatted is raised along with TransDate because it is derived from
                ' it.
                Me.RaisePropertyChanged("TransDate")
                Me.RaisePropertyChanged("TransDate_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("TransDate", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransDate_Label() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("TransDate", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return tResult
        End Get
    End Property

    Public Overrides ReadOnly Property TransDate_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TransDate")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This compares against DateTime.MinValue, the value the getter returns
                        ' when neither a model nor a lookup is present.
                        If Me.TransDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("TransDate")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property TransID
    ''' </summary>
    Public Overrides Property TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If Me.ItemModel IsNot Nothing Then
                Return CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).TransID
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                ' The lookup row supplies the identifier under the column "ID", not "TransID", so
                ' renaming either side breaks this read.
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Guid)("ID")
            Else
                ' Nothing for a Guid is Guid.Empty.
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).TransID
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Guid)(CType(Me.ItemModel, Xperios.Models.LedgerTransactionModel).TransID, value, "TransID")
            If Success = True Then
                Me.RaisePropertyChanged("TransID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("TransID", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransID_Label() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("TransID", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return tResult
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TransID")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("TransID")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property TransNo
    ''' </summary>
    Public Overrides Property TransNo() As Integer
        Get
            ' Design mode returns 1, which keeps TransNo visible in View mode, since 0 would count
            ' as empty.
            If Bootstrapper.IsDesignMode Then : Return CInt(1) : End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransNo
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Int32)("TransNo")
            Else
                ' Nothing for an Integer is 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = Me.ItemModel.TransNo
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Int32)(Me.ItemModel.TransNo, value, "TransNo")
            If Success = True Then
                Me.RaisePropertyChanged("TransNo")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("TransNo", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransNo_Label() As String
        Get
            ' A user-defined label takes precedence over the language string and its "Trans No"
            ' default.
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("TransNo", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return tResult
        End Get
    End Property

    Public Overrides ReadOnly Property TransNo_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TransNo")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A TransNo of 0 counts as empty, so it is hidden in View mode.
                        If Me.TransNo = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property TransNo_ToolTip() As String
        Get
            Dim tResult As String = Me.UserDefinedToolTip("TransNo")
            If tResult = "" Then tResult = ""
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Value of the underlying databound property TransValue
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetFormattedValue("TransValue", tResult) = False Then
                ' The "c" format without a provider uses the thread's CurrentCulture, while
                ' TransDate_Formatted uses CurrentUICulture. For example, 1234.5 gives "£1,234.50"
                ' under en-GB and "$1,234.50" under en-US.
                tResult = System.String.Format("{0:c}", Me.TransValue)
            End If
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the underlying databound property TransValue
    ''' </summary>
    Public Overrides Property TransValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then : Return CDec(1) : End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransValue
            ElseIf Me.LKDLJournalViewModel IsNot Nothing Then
                Return Me.LKDLJournalViewModel.GetValue(Of Global.System.Decimal)("TransValue")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue = Me.ItemModel.TransValue
            Dim Success As Boolean = Me.ChangePropertyValue(Of Global.System.Decimal)(Me.ItemModel.TransValue, value, "TransValue")
            If Success = True Then
                ' TransValue_Formatted is raised along with TransValue because it is derived from
                ' it.
                Me.RaisePropertyChanged("TransValue")
                Me.RaisePropertyChanged("TransValue_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("TransValue", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransValue_Label() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetLabelDsc("TransValue", tResult) = False Then
                tResult = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return tResult
        End Get
    End Property

#End Region

End Class
