Option Strict Off

Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class AcademicYearTermViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Class specific code"
  Private m_ParentCollection As AcademicYearTermViewModelCollection
  Public Property ParentCollection() As AcademicYearTermViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(ByVal value As AcademicYearTermViewModelCollection)
      ' The empty name stops ChangePropertyValue from raising its own notification. The
      ' notification is raised explicitly below, and the list base class is then pointed at the
      ' same collection.
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        ParentListCollection = value
      End If
    End Set
  End Property

  ' Note: BaseModelProperty is already taken by the property of the CommonViewModel
  Public Shadows Property ItemModel() As AcademicYearTermModel
    Get
      Return DirectCast(Me.ItemModelBase, AcademicYearTermModel)
    End Get
    Set(ByVal value As AcademicYearTermModel)
      Me.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Primary key field AcademicYearTerm
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")> _
  Public Property AcademicYearTerm() As Guid
    Get
      ' Reads fall back in this order: design-time sample, the loaded ItemModel, the lookup row,
      ' then the type's default value. A row shown only from a lookup list therefore still shows
      ' its fields.
      If isDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearTerm
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)

      ' The old value is captured before the change so that PropertyModified receives the previous
      ' value. This setter, like every field setter here, dereferences ItemModel, so ItemModel
      ' must be set before any field is assigned.
      Dim PropNameValue = ItemModel.AcademicYearTerm
      If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
        RaisePropertyChanged("AcademicYearTerm")

      End If
      ' The record is marked modified even when ChangePropertyValue reports no change. Assigning
      ' the same value still makes the record dirty.
      Me.ItemModel.MarkAsModified()
      ' Only an attached item flags its parent collection. A detached item changes only its own
      ' Modified state.
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("AcademicYearTerm", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property AcademicYearTerm_Label() As String
    Get
      Dim resp As String = ""
      ' A label supplied by user code takes priority. Otherwise the translation is looked up, with
      ' the English text as a fallback.
      If UserGetLabelDsc("AcademicYearTerm", resp) = False Then
        resp = GetTextString("AcademicYearTerm", "Academic Year Term")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearTerm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If

      End Select
      ' A visibility result that matches no case hides the field.
      Return False
    End Get
  End Property

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property AcademicYearTerm_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("AcademicYearTerm")
      ' An empty override falls back to a fixed English prompt, which is not translated.
      If resp = "" Then resp = "Enter AcademicYearTerm"
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Description field AcademicYearTermDsc
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)> _
  Public Property AcademicYearTermDsc() As String
    Get
      If isDesignMode = True Then
        Return "(AcademicYearTermDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearTermDsc
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of String)("AcademicYearTermDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is ignored here. The model keeps its old text and is not marked
      ' modified, and no change notification is raised.
      If value Is Nothing Then
        ' When delete row, we throw this
      Else
        Dim PropNameValue = ItemModel.AcademicYearTermDsc
        If ChangePropertyValue(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
          RaisePropertyChanged("AcademicYearTermDsc")

        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
          Me.ParentCollection.Modified = True
        End If
        MyBase.Modified = True

        PropertyModified("AcademicYearTermDsc", PropNameValue, True)
      End If
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property AcademicYearTermDsc_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("AcademicYearTermDsc", resp) = False Then
        resp = GetTextString("AcademicYearTermDsc", "Academic Year Term")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property AcademicYearTermDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' In Visual Basic, Nothing compares equal to "", so in Create mode this field stays
            ' hidden both when it is empty and when it has no value.
            If AcademicYearTermDsc = "" Then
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

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property AcademicYearTermDsc_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("AcademicYearTermDsc")
      If resp = "" Then resp = "Enter AcademicYearTermDsc"
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Link field to AcademicYear in tblAcademicYear
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "AcademicYear")> _
  Public Property AcademicYear() As Guid
    Get
      If isDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYear
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of Guid)("AcademicYear")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)

      Dim PropNameValue = ItemModel.AcademicYear
      If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
        RaisePropertyChanged("AcademicYear")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("AcademicYear", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property AcademicYear_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("AcademicYear", resp) = False Then
        resp = GetTextString("AcademicYear", "Academic Year")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property AcademicYear_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property AcademicYear_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("AcademicYear")
      If resp = "" Then resp = "Enter AcademicYear"
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field TermNo
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermNo")> _
  Public Property TermNo() As Byte
    Get
      If isDesignMode = True Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TermNo
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of Byte)("TermNo")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Byte)

      ' TermNo is a Byte, so it holds 0 to 255. With Option Strict Off, a wider number outside
      ' that range throws an OverflowException when it is converted at the call site.
      Dim PropNameValue = ItemModel.TermNo
      If ChangePropertyValue(ItemModel.TermNo, value, "TermNo") Then
        RaisePropertyChanged("TermNo")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("TermNo", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property TermNo_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("TermNo", resp) = False Then
        resp = GetTextString("TermNo", "Term No")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property TermNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property TermNo_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("TermNo")
      If resp = "" Then resp = "Enter TermNo"
      Return resp
    End Get
  End Property

  Public ReadOnly Property FromDate_Formatted() As String
    Get
      Dim resp As String = ""
      If UserGetFormattedValue("FromDate", resp) = False Then
        ' The pattern dd-MMM-yy uses the current UI culture for the month name. For 1 January 2000
        ' under an English culture it gives "01-Jan-00". An unset date formats as
        ' DateTime.MinValue, "01-Jan-01".
        resp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
      End If
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field FromDate
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "FromDate")> _
  Public Property FromDate() As DateTime
    Get
      If isDesignMode = True Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.FromDate
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of DateTime)("FromDate")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As DateTime)

      Dim PropNameValue = ItemModel.FromDate
      If ChangePropertyValue(ItemModel.FromDate, value, "FromDate") Then
        RaisePropertyChanged("FromDate")
        ' The formatted text is derived from FromDate, so it is re-raised whenever the date
        ' changes.
        RaisePropertyChanged("FromDate_Formatted")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("FromDate", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property FromDate_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("FromDate", resp) = False Then
        resp = GetTextString("FromDate", "From Date")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property FromDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("FromDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' In Visual Basic, comparing a DateTime with Nothing compares it with
            ' DateTime.MinValue. An unset date is therefore hidden in Create mode.
            If FromDate = Nothing Then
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

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property FromDate_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("FromDate")
      If resp = "" Then resp = "Enter FromDate"
      Return resp
    End Get
  End Property

  Public ReadOnly Property ToDate_Formatted() As String
    Get
      Dim resp As String = ""
      If UserGetFormattedValue("ToDate", resp) = False Then
        resp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
      End If
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field ToDate
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "ToDate")> _
  Public Property ToDate() As DateTime
    Get
      If isDesignMode = True Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ToDate
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of DateTime)("ToDate")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As DateTime)

      Dim PropNameValue = ItemModel.ToDate
      If ChangePropertyValue(ItemModel.ToDate, value, "ToDate") Then
        RaisePropertyChanged("ToDate")
        RaisePropertyChanged("ToDate_Formatted")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("ToDate", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property ToDate_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("ToDate", resp) = False Then
        resp = GetTextString("ToDate", "To Date")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property ToDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            If ToDate = Nothing Then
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

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property ToDate_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("ToDate")
      If resp = "" Then resp = "Enter ToDate"
      Return resp
    End Get
  End Property

  Public ReadOnly Property BreakFromDate_Formatted() As String
    Get
      Dim resp As String = ""
      If UserGetFormattedValue("BreakFromDate", resp) = False Then
        ' With no break date and no user-code format, this returns an empty string rather than a
        ' formatted default.
        If BreakFromDate.HasValue Then
          resp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate)
        End If
      End If
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field BreakFromDate
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "BreakFromDate")> _
  Public Property BreakFromDate() As DateTime?
    Get
      If isDesignMode = True Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.BreakFromDate.HasValue Then
          Return ItemModel.BreakFromDate
        Else
          Return Nothing
        End If
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of DateTime?)("BreakFromDate")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As DateTime?)

      Dim PropNameValue = ItemModel.BreakFromDate
      If ChangePropertyValue(ItemModel.BreakFromDate, value, "BreakFromDate") Then
        RaisePropertyChanged("BreakFromDate")
        RaisePropertyChanged("BreakFromDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("BreakFromDate", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property BreakFromDate_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("BreakFromDate", resp) = False Then
        resp = GetTextString("BreakFromDate", "Break From Date")
      End If
      Return resp
    End Get
  End Property

  Public Property BreakFromDate_IsChecked() As Boolean
    Get
      Return BreakFromDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      ' PropValue holds whether a date existed before the change, and is passed on to
      ' PropertyModified as the previous value.
      Dim PropValue As Boolean
      Dim datevalue As Nullable(Of DateTime)

      datevalue = BreakFromDate
      PropValue = datevalue.HasValue

      ' Unchecking clears the date. Checking always overwrites it with today's date at midnight,
      ' even if a date was already set.
      If value = False Then
        datevalue = Nothing
        ' Dont set break from date
        BreakFromDate = datevalue
      Else
        ' We need a date to set
        BreakFromDate = Date.Now.Date
      End If


      RaisePropertyChanged("BreakFromDate_IsChecked")
      ' BreakFromDate_Visible depends on whether the date has a value in Create mode, so it is
      ' re-raised together with the check state.
      RaisePropertyChanged("BreakFromDate_Visible")

      PropertyModified("BreakFromDate_IsChecked", PropValue, True)
    End Set
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property BreakFromDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("BreakFromDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            If BreakFromDate.HasValue = False Then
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

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property BreakFromDate_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("BreakFromDate")
      If resp = "" Then resp = "Enter BreakFromDate"
      Return resp
    End Get
  End Property

  Public ReadOnly Property BreakToDate_Formatted() As String
    Get
      Dim resp As String = ""
      If UserGetFormattedValue("BreakToDate", resp) = False Then
        If BreakToDate.HasValue Then
          resp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate)
        End If
      End If
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field BreakToDate
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "BreakToDate")> _
  Public Property BreakToDate() As DateTime?
    Get
      If isDesignMode = True Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.BreakToDate.HasValue Then
          Return ItemModel.BreakToDate
        Else
          Return Nothing
        End If
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of DateTime?)("BreakToDate")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As DateTime?)

      Dim PropNameValue = ItemModel.BreakToDate
      If ChangePropertyValue(ItemModel.BreakToDate, value, "BreakToDate") Then
        RaisePropertyChanged("BreakToDate")
        RaisePropertyChanged("BreakToDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("BreakToDate", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property BreakToDate_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("BreakToDate", resp) = False Then
        resp = GetTextString("BreakToDate", "Break To Date")
      End If
      Return resp
    End Get
  End Property

  Public Property BreakToDate_IsChecked() As Boolean
    Get
      Return BreakToDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PropValue As Boolean
      Dim datevalue As Nullable(Of DateTime)

      datevalue = BreakToDate
      PropValue = datevalue.HasValue

      ' Unchecking clears the break end date. Checking always sets it to today's date at midnight,
      ' replacing any earlier value.
      If value = False Then
        datevalue = Nothing
        ' Dont set break to date
        BreakToDate = datevalue
      Else
        ' We need a date to set
        BreakToDate = Date.Now.Date
      End If


      RaisePropertyChanged("BreakToDate_IsChecked")
      ' BreakToDate_Visible depends on whether the date has a value in Create mode, so it is
      ' re-raised together with the check state.
      RaisePropertyChanged("BreakToDate_Visible")

      PropertyModified("BreakToDate_IsChecked", PropValue, True)
    End Set
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property BreakToDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("BreakToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            If BreakToDate.HasValue = False Then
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

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property BreakToDate_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("BreakToDate")
      If resp = "" Then resp = "Enter BreakToDate"
      Return resp
    End Get
  End Property

  Public ReadOnly Property DefaultFirstSession_Formatted() As String
    Get
      Dim resp As String = ""
      If UserGetFormattedValue("DefaultFirstSession", resp) = False Then
        resp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DefaultFirstSession)
      End If
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field DefaultFirstSession
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")> _
  Public Property DefaultFirstSession() As DateTime
    Get
      If isDesignMode = True Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DefaultFirstSession
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of DateTime)("DefaultFirstSession")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As DateTime)

      Dim PropNameValue = ItemModel.DefaultFirstSession
      If ChangePropertyValue(ItemModel.DefaultFirstSession, value, "DefaultFirstSession") Then
        RaisePropertyChanged("DefaultFirstSession")
        RaisePropertyChanged("DefaultFirstSession_Formatted")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("DefaultFirstSession", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property DefaultFirstSession_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("DefaultFirstSession", resp) = False Then
        resp = GetTextString("DefaultFirstSession", "Default First Session")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property DefaultFirstSession_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("DefaultFirstSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            If DefaultFirstSession = Nothing Then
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

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property DefaultFirstSession_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("DefaultFirstSession")
      If resp = "" Then resp = "Enter DefaultFirstSession"
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field DefaultSessions
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "DefaultSessions")> _
  Public Property DefaultSessions() As Byte
    Get
      If isDesignMode = True Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DefaultSessions
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of Byte)("DefaultSessions")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Byte)

      ' DefaultSessions is a Byte, so it holds 0 to 255. A larger count cannot be stored.
      Dim PropNameValue = ItemModel.DefaultSessions
      If ChangePropertyValue(ItemModel.DefaultSessions, value, "DefaultSessions") Then
        RaisePropertyChanged("DefaultSessions")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("DefaultSessions", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property DefaultSessions_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("DefaultSessions", resp) = False Then
        resp = GetTextString("DefaultSessions", "Default Sessions")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property DefaultSessions_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("DefaultSessions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property DefaultSessions_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("DefaultSessions")
      If resp = "" Then resp = "Enter DefaultSessions"
      Return resp
    End Get
  End Property

  ''' <summary>
  ''' Field OpenReporting
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "OpenReporting")> _
  Public Property OpenReporting() As Boolean
    Get
      If isDesignMode = True Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.OpenReporting
      ElseIf LKAcademicYearTermViewModel IsNot Nothing Then
        Return LKAcademicYearTermViewModel.GetValue(Of Boolean)("OpenReporting")
      Else
        ' Nothing for a Boolean is False, so with no model and no lookup row the flag reads as not
        ' set.
        Return Nothing
      End If
    End Get
    Set(ByVal value As Boolean)

      Dim PropNameValue = ItemModel.OpenReporting
      If ChangePropertyValue(ItemModel.OpenReporting, value, "OpenReporting") Then
        RaisePropertyChanged("OpenReporting")

      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached = True Then
        Me.ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified("OpenReporting", PropNameValue, True)
    End Set
  End Property

  ' Will return the language string based on the translation file and the current language selected
  Public ReadOnly Property OpenReporting_Label() As String
    Get
      Dim resp As String = ""
      If UserGetLabelDsc("OpenReporting", resp) = False Then
        resp = GetTextString("OpenReporting", "Open Reporting")
      End If
      Return resp
    End Get
  End Property

  ' Determines if the field should be visible based on the users role / context
  Public ReadOnly Property OpenReporting_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("OpenReporting")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseRules
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  ' Will return the tooltip from the usercode override and default to the standard language translation
  Public ReadOnly Property OpenReporting_ToolTip() As String
    Get
      Dim resp As String = UserDefinedToolTip("OpenReporting")
      If resp = "" Then resp = "Enter OpenReporting"
      Return resp
    End Get
  End Property

  ' used to set the form size or return the default form size
  Public ReadOnly Property FormWidth() As Integer
    Get
      ' A non-positive width from user code means "no override", and the default of 800 is used.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  ' used to set the form size or return the default form size
  Public ReadOnly Property FormHeight() As Integer
    Get
      ' A non-positive height from user code means "no override", and the default of 530 is used.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 530
      End If
    End Get
  End Property

#Region "List of Children"
#End Region

#Region "Lookup details"

  ' We only need to declare the Child vmLkups for the main ViewModel
  ' The item viewmodels will reference the parents.
  Private Property vmLK As ObservableCollection(Of ILKAcademicYearTermViewModel)

#End Region

#Region "Common properties and methods to gain access to containers and client library"
  Public ReadOnly Property LKAcademicYearTermViewModel() As LKAcademicYearTermViewModel
    Get
      Return Me.LKViewModel
    End Get
  End Property

  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      ' With no parent collection there is no record card to reach, so Nothing is returned instead
      ' of throwing.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property
#End Region

#End Region

#Region "New Code to allow direct construction and loading"
  ''' <summary>
  ''' ParentCollection must be set before Attached and before the Add. Every field setter flags
  ''' ParentCollection.Modified when Attached is True. With Attach True and a Nothing collection,
  ''' the Add throws a NullReferenceException.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As AcademicYearTermViewModelCollection, ByVal Attach As Boolean)
    ' Make sure we set the parentcollection before attaching
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      ' An attached item adds itself to the parent's vmList. Constructing an attached item twice
      ' therefore adds two entries.
      Me.ParentCollection.vmList.Add(Me)
    End If
    ' And any more initialisation code required
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    ' Code to initialise this viewmodel
    Me.SelectedTabIndex = 0
    ItemTypeDsc = "AcademicYearTerms"
    ' The menu toolbar is built only at run time, so designer instances do not depend on run-time
    ' services.
    If isDesignMode = False Then
      Me.DefineMenuToolBar()
    End If
  End Sub

  Protected Overrides Sub LoadLinkedTables()
  End Sub

  Protected Overrides Sub InitLookupViewModel()
    Dim mdl = New LKAcademicYearTermModel
    ' The lookup view model starts with an empty model. Its values are read only when ItemModel is
    ' Nothing.
    LKViewModel = New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = mdl}
  End Sub

#End Region

#Region "Lookups"
  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' This list is only usable for a standalone item. With a parent collection, reading it
      ' throws, and the lookup choices have to come through GetAvailableLK instead.
      If Not ParentCollection Is Nothing Then
        Throw New Exception("You cannot refer to AcademicYearLK When using this model with a parent collection")
      End If
      Return m_AcademicYearLK
    End Get
    Set(ByVal value As List(Of LKAcademicYearViewModel))
      If ChangePropertyValue(Me.m_AcademicYearLK, value, "") Then
        ' This notifies AcademicYear rather than the list itself, so a bound selection re-reads
        ' its value against the new choices.
        RaisePropertyChanged("AcademicYear")
      End If
    End Set
  End Property

  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' A list supplied through GetAvailableLK takes priority. Otherwise the local list is used,
      ' with archived years left out. If GetAvailableLK returns Nothing while a parent collection
      ' is set, the AcademicYearLK read throws.
      Dim lst = GetAvailableLK(Of LKAcademicYearViewModel)()
      If lst IsNot Nothing Then
        Return lst.ToList
      ElseIf AcademicYearLK IsNot Nothing Then
        Return (From itm In AcademicYearLK
                Where itm.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region "Design Data Support"
  Public Shared ReadOnly Property AcademicYearTermViewModel_DesignMode As AcademicYearTermViewModel
    Get
      ' Each read builds a new throwaway collection and an empty model for the designer. No server
      ' call is made.
      Dim VM As New AcademicYearTermViewModel(New AcademicYearTermViewModelCollection, True)
      Dim Mdl As New AcademicYearTermModel
      VM.ItemModelBase = Mdl
      Return VM
    End Get
  End Property
#End Region

#Region "Enums"
#End Region

#Region "Strings"
  Public ReadOnly Property TypeOfReport_Label As String
    Get
      ' The language string is looked up by key, and the English text is used when no translation
      ' exists.
      Return Language.GetLanguageString("TypeOfReport_Label", "Type of Report")
    End Get
  End Property

  Public ReadOnly Property Summarycolon_Label As String
    Get
      Return Language.GetLanguageString("Summarycolon_Label", "Summary : ")
    End Get
  End Property

  Public ReadOnly Property Detailed_Label As String
    Get
      Return Language.GetLanguageString("Detailed_Label", "Detailed : ")
    End Get
  End Property

  Public ReadOnly Property Analysis_Label As String
    Get
      Return Language.GetLanguageString("Analysis_Label", "Analysis : ")
    End Get
  End Property

  Public ReadOnly Property AuditionDates_Label As String
    Get
      Return Language.GetLanguageString("AuditionDates_Label", "Auditions running between dates")
    End Get
  End Property

  Public ReadOnly Property Audition_Label As String
    Get
      Return Language.GetLanguageString("Audition_Label", "Auditions :")
    End Get
  End Property

#End Region

#Region "Accessor / Loader for Me (Only if there are children)"


#End Region

#Region "Methods to access data on the server or update the local collection"


  Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' ID is stored first because the overload below reads Me.ID for both the server request and
    ' the "not found" message.
    Me.ID = ID
    Return Await Me.GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    Dim ServerResultContext As ServerModelReplyContext(Of AcademicYearTermModel)

    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired says nothing has to change, this returns a new reply without calling the
    ' server. ItemModel, the lookups and Modified are left exactly as they were.
    If UpdateRequired() = False Then
      Return New ServerReplyContext
    End If

    ' Now get the information required from the server
    ' Get the model specific information
    If ParentCollection Is Nothing Then
      ' Only a standalone item loads its own lookups. Items in a collection rely on the parent to
      ' have loaded them.
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    BeforeGetItem()
    Dim proxy As New AcademicYearTermProxy
    ServerResultContext = Await proxy.GetAcademicYearTermAsync(ID, False)

    If ServerResultContext.Success Then
      ' The server can report success and still return no model, for example when the ID does not
      ' exist. That case is turned into a failed reply with a "not found" message, so callers only
      ' need to check Success.
      If ServerResultContext.Model Is Nothing Then
        ' If we didn't get a model, then it the ID must have been wrong
        ServerResultContext.ResultInformation = ""
        ServerResultContext.Success = False
        ServerResultContext.ErrorContext = New ErrorContext(String.Format("AcademicYearTerm with ID {0} not found", Me.ID), "", "")
        Return ServerResultContext.ToServerReplyContext
      Else
        ' Otherwise, the ItemModel will be set
        Me.ItemModel = ServerResultContext.Model

        ' We need to populate the LK information before the RaiseProperty Changed
        Me.LoadLinkedTables()

        AfterGetItem()

        ' Now tell everyone that we have loaded everything and what we have loaded
        RaisePropertyChanged("")
        ' Modified is cleared last. The refresh just above can run other handlers, and clearing it
        ' here means a record fresh from the server always starts out unmodified.
        MyBase.Modified = False
      End If
    End If
    ' On a failed server call, the reply goes back unchanged. ItemModel and Modified keep their
    ' earlier state.
    Return ServerResultContext.ToServerReplyContext
  End Function

  ' Save updates the server object using the proxy and the ItemModel
  ' The LK and Dependant children are not affected (dealt with separately)
  Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' The steps run in a fixed order: permission and error check, user code before the update,
    ' server update, user code after the update, then clear Modified and push to the sync store.
    ' Any failing step returns at once. In that case Modified stays True and the sync store is not
    ' touched.
    Dim ServerResultContext As ServerReplyContext

    ' Check if the record has errors or we need permissions to save
    ServerResultContext = OKToSave()
    If ServerResultContext.Success = False Then
      Return ServerResultContext
    End If

    ' Tell the user code that we are about to update the server
    ServerResultContext = Await BeforeUpdateUserCode()
    If ServerResultContext.Success = False Then
      Return ServerResultContext
    End If

    ' If we are saving, then do we have all the information that we need
    ' Save the ItemModel to the server - the ItemModel should understand what is needed to be saved
    Dim proxy As New AcademicYearTermProxy
    ServerResultContext = Await proxy.UpdateAcademicYearTermAsync(ItemModel, False)

    If ServerResultContext.Success = False Then
      Return ServerResultContext
    End If

    ' Tell the user code that we have updated the server
    ServerResultContext = Await AfterUpdateUserCode()
    If ServerResultContext.Success = False Then
      Return ServerResultContext
    End If

    ' If we return without error, reset to Unmodified
    Modified = False
    ' We may need to update the Parent lookup display value
    Await UpdateLKData(proxy)

    ' The reply returned on success is the one from AfterUpdateUserCode, not the one from the
    ' server update.
    Return ServerResultContext

  End Function

  Public Async Function UpdateLKData(AcademicYearTermProxy As AcademicYearTermProxy) As Threading.Tasks.Task
    Dim syncItem As syncAcademicYearTermModel

    ' A record added or modified on the server is written in full to the sync store. A deleted
    ' record is removed by its key. Any other state leaves the sync store untouched.
    If Me.ItemModel.WasAddedOrModified Then
      syncItem = New syncAcademicYearTermModel
      ' The values are read through this view model's getters. These return the ItemModel values
      ' that were just saved, because ItemModel is set at this point.
      syncItem.AcademicYearTerm = Me.AcademicYearTerm
      syncItem.AcademicYearTermDsc = Me.AcademicYearTermDsc
      syncItem.AcademicYear = Me.AcademicYear
      syncItem.TermNo = Me.TermNo
      syncItem.FromDate = Me.FromDate
      syncItem.ToDate = Me.ToDate
      syncItem.BreakFromDate = Me.BreakFromDate
      syncItem.BreakToDate = Me.BreakToDate
      syncItem.DefaultFirstSession = Me.DefaultFirstSession
      syncItem.DefaultSessions = Me.DefaultSessions
      syncItem.OpenReporting = Me.OpenReporting
      Await AcademicYearTermProxy.UpdateAcademicYearTermToSyncAsync(True, syncItem, False)
    ElseIf Me.ItemModel.WasDeleted Then
      Await AcademicYearTermProxy.DeleteAcademicYearTermToSyncAsync(True, Me.AcademicYearTerm, False)
    End If

  End Function

  Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)
    ' We only need to refresh the lookups list if not part of a parent collection.
    ' The parent function will have refreshed the child collection detail.
    With Me
      ' LookupsLoaded is set before the await, so a repeat call made while the request is still
      ' running does not start a second load. If the request fails, the flag stays True with an
      ' empty list, and later calls do not retry until the flag is cleared elsewhere.
      If .LookupsLoaded Then
      Else
        .LookupsLoaded = True
        Dim proxy As New AcademicYearProxy
        ' ConfigureAwait(False) lets the rest of this method continue on a thread-pool thread. The
        ' list assignment and the RaisePropertyChanged calls below may therefore run off the UI
        ' thread.
        Dim LookupServerResultContext As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await proxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)

        Dim tmpLK As LKAcademicYearViewModel
        Dim lst As New List(Of LKAcademicYearViewModel)
        If LookupServerResultContext.Success Then
          For Each LKMdl In LookupServerResultContext.ModelList
            tmpLK = New LKAcademicYearViewModel With {.LKAcademicYearModel = LKMdl}
            lst.Add(tmpLK)
          Next
          .AcademicYearLK = lst
        Else
          .AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If

        ' AvailableAcademicYearLK is derived from the list just assigned, so bound controls must
        ' be told to read it again.
        .RaisePropertyChanged("AvailableAcademicYearLK")
        .RaisePropertyChanged("AcademicYear_DisplayName")
        .RaisePropertyChanged("AcademicYear_DisplayName")
      End If
    End With
    ' This returns True even when the lookup request failed. GetItem stores the result in
    ' LookupsLoaded, so a failed load is still recorded as loaded.
    Return True
  End Function

#End Region

End Class
