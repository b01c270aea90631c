' Wraps one journal lookup record for display, and exposes each field as a value property, a
' _Label property and a _Visible property, with two fields also given _Formatted text. The record
' itself is kept in the base class's LKBaseModel. Labels and formats first ask the
' user-customisation hooks UserGetLabelDsc and UserGetFormattedValue, then fall back to the
' language table or a fixed format. Visibility comes from UserCodeCheckVisibility, and several
' fields hide themselves when their value is empty and no user rule applies. Every value getter
' returns fixed design-time values when Bootstrapper.IsDesignMode is set or no model is loaded, so
' bindings never read through a missing model. EnsureItemLoadedAsync fetches the model from the
' server on demand.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKDLJournalViewModel
    Inherits LKBaseViewModel
    Implements ILKDLJournalViewModel


#Region "Properties"

    ''' <summary>
    ''' The model is not stored in this class but in the base class's LKBaseModel, so base-class
    ''' code reading LKBaseModel sees the same record. The setter announces only this property. The
    ''' value, label and visibility properties raise no change notice of their own when the model is
    ''' replaced.
    ''' </summary>
    Public Property LKDLJournalModel As LKDLJournalModel Implements ILKDLJournalViewModel.LKDLJournalModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKDLJournalModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKDLJournalModel))
        End Set
    End Property

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Returning Nothing gives the Guid default instead of reading through a missing model.
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return Nothing
            Return LKDLJournalModel.ID
        End Get
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim LabelText As String = ""
            ' UserGetLabelDsc fills LabelText and returns True when a user-defined caption exists.
            ' Otherwise the language table is asked for the key, with the English text as its
            ' fallback. This label uses a literal key, while the other labels take theirs from
            ' NameOf.
            If UserGetLabelDsc("TransID", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get

            ' Show and Notspecified both show the field, and Hide or any other result hides it.
            ' Unlike most fields here, this one has no empty-value rule.
            Select Case UserCodeCheckVisibility("TransID")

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

    Public ReadOnly Property TransNo As Integer Implements ILKDLJournalViewModel.TransNo
        Get
            ' Design mode returns 1, so the zero rule in TransNo_Visible keeps the field visible
            ' in the designer.
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return 1
            Return LKDLJournalModel.TransNo
        End Get
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(TransNo), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(TransNo), "Trans No")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(TransNo))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only when no user rule applies does the value decide. A TransNo of 0 hides
                    ' the field, while an explicit Show keeps it even at 0.
                    If TransNo = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TransDate As Date Implements ILKDLJournalViewModel.TransDate
        Get
            ' Visual Basic's implicit conversion turns the string literal into a Date. This gives
            ' the designer a non-default date, so TransDate_Visible shows the field.
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return "01-Jan-2000"
            Return LKDLJournalModel.TransDate
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim FormatText = ""
            ' The fallback formats with the current UI culture. A TransDate of 1 January 2000
            ' becomes 01-Jan-00 under an English culture, and the month abbreviation follows the
            ' culture's own names.
            If UserGetFormattedValue(NameOf(TransDate), FormatText) = False Then FormatText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", TransDate)
            Return FormatText
        End Get
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(TransDate), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(TransDate), "Trans Date")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(TransDate))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing with Nothing tests for the default Date value (1 January of year
                    ' 1), which is what an unset date holds. Such a record hides the field when no
                    ' user rule applies.
                    If TransDate = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor As Guid Implements ILKDLJournalViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return Nothing
            Return LKDLJournalModel.Debtor
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(Debtor), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get

            ' Like TransID and InvoiceTransID, Debtor stays visible under Notspecified even when
            ' its value is the default Guid.
            Select Case UserCodeCheckVisibility(NameOf(Debtor))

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

    Public ReadOnly Property TransValue As Decimal Implements ILKDLJournalViewModel.TransValue
        Get
            ' Design mode returns 1 so that the zero rule in TransValue_Visible does not hide the
            ' field in the designer.
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return 1
            Return LKDLJournalModel.TransValue
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim FormatText = ""
            ' String.Format without a provider uses the current culture, not the UI culture that
            ' TransDate_Formatted uses. For example, 1234.5 gives $1,234.50 under en-US, and the
            ' symbol and separators follow the culture.
            If UserGetFormattedValue(NameOf(TransValue), FormatText) = False Then FormatText = String.Format("{0:" & "c" & "}", TransValue)
            Return FormatText
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(TransValue), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(TransValue), "Trans Value")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(TransValue))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero value hides the field only when no user rule applies. Show still
                    ' displays 0 as a formatted currency amount.
                    If TransValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Narrative As String Implements ILKDLJournalViewModel.Narrative
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return "(Narrative Value)"
            Return LKDLJournalModel.Narrative
        End Get
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(Narrative), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(Narrative), "Narrative")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Narrative_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Narrative))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's string equality treats Nothing as equal to an empty string,
                    ' so a missing narrative and a blank one are both hidden.
                    If Narrative = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYear As Guid? Implements ILKDLJournalViewModel.AcademicYear
        Get
            ' In design mode a parsed fixed Guid is returned instead of Nothing, so
            ' AcademicYear_Visible treats the field as present in the designer.
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A model without an academic year falls through to Nothing, which
            ' AcademicYear_Visible reads as absent.
            If LKDLJournalModel IsNot Nothing AndAlso LKDLJournalModel.AcademicYear IsNot Nothing Then Return LKDLJournalModel.AcademicYear

            Return Nothing
        End Get
    End Property


    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is a nullable test, so only an unset academic year hides the field. Any
                    ' Guid value keeps it, including the design-time one.
                    If AcademicYear Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm As Guid? Implements ILKDLJournalViewModel.AcademicYearTerm
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This works the same way as AcademicYear. The design-time Guid keeps the field
            ' visible, and a model without a term yields Nothing, which hides it under
            ' Notspecified.
            If LKDLJournalModel IsNot Nothing AndAlso LKDLJournalModel.AcademicYearTerm IsNot Nothing Then Return LKDLJournalModel.AcademicYearTerm

            Return Nothing
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(AcademicYearTerm), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(AcademicYearTerm), "Academic Year Term")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AcademicYearTerm Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID As Guid Implements ILKDLJournalViewModel.InvoiceTransID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLJournalModel Is Nothing Then Return Nothing
            Return LKDLJournalModel.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID), LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID), "Invoice Trans ID")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get

            ' InvoiceTransID is a plain Guid with no empty-value rule, so it stays visible unless
            ' a user rule hides it.
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID))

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


#End Region

#Region "Methods"


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text is recomputed through GetDisplayName on every read, and nothing is cached
            ' here.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Inside this function, ID refers to the parameter, which shadows the ID property. A load
    ''' happens only when no model is held. An already loaded item returns without contacting the
    ''' server, even if the parameter differs from the loaded record's ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If LKDLJournalModel Is Nothing Then

            ' A new proxy is created for each call, and only the resulting model is kept.
            Dim Proxy As New DLJournalProxy
            Dim Result = Await Proxy.DLJournalLookupItemAsync(ID)

            ' On failure the model stays Nothing, so a later call tries again. The failure is
            ' converted into the caller's reply type.
            If Result.Success = False Then Return Result.ToServerReplyContext
            ' Setting through the property stores the record in LKBaseModel and raises the change
            ' notice.
            LKDLJournalModel = Result.Model

        End If

        ' The same new reply is returned for both a fresh load and an already present model, so
        ' the caller cannot tell the two apart.
        Return New ServerReplyContext

    End Function

#End Region

End Class
