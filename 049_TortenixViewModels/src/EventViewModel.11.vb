' Exposes on EventViewModel read-only values from two linked lookup records, a VAT code and a
' primary teacher, with a caption, a visibility flag and sometimes display text for each field.
' Every value property first resolves its linked record through VATCode_VATCodeLK or
' PrimaryTeacherID_TeacherLK, returns placeholder data in design mode, and returns the type's
' default when no record is linked. The teacher record is found by matching PrimaryTeacherID
' against the TeacherLK list and is cached, and assigning a teacher writes its ID back and marks
' the record modified. Label properties try UserGetLabelDsc before
' EnsembleViewModel.GetTextString. Visible properties combine UserCodeCheckVisibility with the
' view mode, so empty values can be hidden when the card is read-only.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Ensembles = Tortenix.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Ensemble = Tortenix.Models

Partial Public Class EventViewModel
  Inherits RecordCardBaseViewModel(Of EventModel)

#Region " VATCode_VATCodeLK "

  ''' <summary>
  ''' The attribute carries the source table and column strings and a MaxLength of 30 for this
  ''' value; the property itself only reads through the linked VAT code record and never writes to
  ''' it.
  ''' </summary>
  <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)> _
  Public ReadOnly Property VATCode_VATCodeDsc() As String
    Get
      ' In design mode a fixed placeholder string is returned, so a designer shows text without
      ' needing a loaded VAT code record or its lookup data.
      If Bootstrapper.isDesignMode Then
        Return "(VATCodeDsc Value)"
      End If
      ' The linked VAT code record is read once into a local, so the null check and the field read
      ' use the same instance.
      Dim record As Tortenix.ViewModels.LKVATCodeViewModel = Me.VATCode_VATCodeLK
      ' With no linked VAT code the result is Nothing. VB treats Nothing as equal to "", so
      ' VATCode_VATCodeDsc_Visible counts it as empty.
      If (record Is Nothing) Then Return Nothing
      Return record.VATCodeDsc
    End Get
  End Property

  ''' <summary>
  ''' The caption is resolved on every read and is not cached, so a change in the override hook or
  ''' the text source shows on the next binding refresh.
  ''' </summary>
  Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
    Get
      Dim label As String = ""
      ' UserGetLabelDsc is asked first with the property's own name as key. Only when it returns
      ' False is the text looked up through EnsembleViewModel.GetTextString, passing the field
      ' name and a caption string.
      If (Me.UserGetLabelDsc("VATCode_VATCodeDsc", label) = False) Then
        label = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility is decided per read: the user-code hook's answer is checked first, and the view
  ''' mode and current value only matter when that answer is Maybe.
  ''' </summary>
  Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
    Get
      ' The hook is keyed by the same name as the value property, which is the name the Label
      ' property passes to UserGetLabelDsc.
      Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
        ' A Yes answer from the hook makes this property return False, and a No answer makes it
        ' return True. Every Visible property in this file keeps that same mapping.
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        ' For Maybe, the field is hidden only when the view mode is ReadOnly and there is nothing
        ' to show. In any other view mode it stays visible even when empty, so a value can be
        ' entered.
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            ' The comparison uses VB string semantics, so both Nothing (no linked VAT code) and an
            ' empty description hide the field in read-only mode.
            If (Me.VATCode_VATCodeDsc = "") Then Return False
          End If
          Return True
      End Select
      ' Reached only when the hook returns a value other than Yes, No or Maybe, and the field is
      ' then hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Single cannot hold Nothing, so a missing record gives 0 here. The design-mode placeholder is
  ''' 1.
  ''' </summary>
  <VSEditor("tblVATCode", "VATRate")> _
  Public ReadOnly Property VATCode_VATRate() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      Dim record As Tortenix.ViewModels.LKVATCodeViewModel = Me.VATCode_VATCodeLK
      ' Return Nothing in a Single property gives 0. Because of this, a missing VAT code and a
      ' genuine zero rate look the same to VATCode_VATRate_Visible.
      If (record Is Nothing) Then Return Nothing
      Return record.VATRate
    End Get
  End Property

  Public ReadOnly Property VATCode_VATRate_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("VATCode_VATRate", label) = False) Then
        label = EnsembleViewModel.GetTextString("VATRate", "VATRate")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' For a numeric field, "empty" means zero: under Maybe in read-only mode, a rate of 0 hides the
  ''' field, whether that 0 came from the record or from the lack of one.
  ''' </summary>
  Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            ' For example, a linked code with rate 0 in ReadOnly mode returns False, while the
            ' same code in any other view mode falls through to True.
            If (Me.VATCode_VATRate = 0) Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Boolean cannot hold Nothing, so an unlinked VAT code reads as False here, the same as an
  ''' unarchived one.
  ''' </summary>
  <VSEditor("tblVATCode", "Archive")> _
  Public ReadOnly Property VATCode_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim record As Tortenix.ViewModels.LKVATCodeViewModel = Me.VATCode_VATCodeLK
      ' Return Nothing in a Boolean property yields False.
      If (record Is Nothing) Then Return Nothing
      Return record.Archive
    End Get
  End Property

  Public ReadOnly Property VATCode_Archive_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("VATCode_Archive", label) = False) Then
        label = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' A Boolean has no empty state, so this property does not test the value for Maybe.
  ''' </summary>
  Public ReadOnly Property VATCode_Archive_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          ' Both branches return True, so a Maybe answer always shows the field, whatever the view
          ' mode.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region " PrimaryTeacherID_TeacherLK "

  ''' <summary>
  ''' Resolves PrimaryTeacherID to a teacher record from the TeacherLK list and caches the match.
  ''' Every PrimaryTeacherID_* value property below reads through this getter.
  ''' </summary>
  Public Property PrimaryTeacherID_TeacherLK() As Tortenix.ViewModels.LKTeacherViewModel
    Get
      ' With no PrimaryTeacherID the result is always Nothing, and the cached record is neither
      ' read nor cleared.
      If (Me.PrimaryTeacherID.HasValue = True) Then
        ' If the lookup list is not available yet, Nothing is returned and the cache is left as it
        ' is, so a later read can still use it or search again.
        If (Me.TeacherLK Is Nothing) Then Return Nothing
        ' The list is searched again only when nothing is cached or the cached record's ID no
        ' longer matches PrimaryTeacherID. After an ID change, the next read therefore picks up
        ' the new teacher.
        If (m_PrimaryTeacherID_TeacherLK Is Nothing OrElse m_PrimaryTeacherID_TeacherLK.ID <> Me.PrimaryTeacherID) Then
          m_PrimaryTeacherID_TeacherLK = Nothing
          ' A linear scan that keeps the first record whose ID matches. When none match, the cache
          ' stays Nothing, and every later read scans the list again until a match appears.
          For Each record As Tortenix.ViewModels.LKTeacherViewModel In Me.TeacherLK
            If (record.ID = Me.PrimaryTeacherID) Then
              m_PrimaryTeacherID_TeacherLK = record
              Exit For
            End If
          Next
        End If
        ' Returns the cached record, which may be Nothing when the ID is not in the list.
        Return m_PrimaryTeacherID_TeacherLK
      End If
      ' Reached only when PrimaryTeacherID is empty.
      Return Nothing
    End Get
    Set(ByVal value As Tortenix.ViewModels.LKTeacherViewModel)
      ' The cache is replaced before the ID comparison, so the next getter call returns this
      ' record as long as its ID matches PrimaryTeacherID.
      m_PrimaryTeacherID_TeacherLK = value
      ' The ID is written back only for a non-null record whose ID differs from PrimaryTeacherID
      ' or when PrimaryTeacherID is empty. Assigning the teacher already linked does not mark the
      ' record modified. Assigning Nothing only clears the cache, and the getter then finds the
      ' teacher again from the unchanged ID.
      If (Not (m_PrimaryTeacherID_TeacherLK Is Nothing) AndAlso (Me.PrimaryTeacherID <> m_PrimaryTeacherID_TeacherLK.ID OrElse Not Me.PrimaryTeacherID.HasValue)) Then
        Me.PrimaryTeacherID = m_PrimaryTeacherID_TeacherLK.ID
        ' Modified is set only when the ID actually changes, so reselecting the current teacher
        ' leaves the record unmodified.
        Me.Modified = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' Unlike the other teacher fields, this one has no VSEditor attribute and no Label or Visible
  ''' companion in this file. It returns Nothing when no teacher resolves.
  ''' </summary>
  Public ReadOnly Property PrimaryTeacherID_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' Each PrimaryTeacherID_* string field uses the same steps: a placeholder in design mode,
  ''' Nothing without a resolved teacher, and otherwise the teacher record's own value.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)> _
  Public ReadOnly Property PrimaryTeacherID_LastName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      ' A missing teacher gives Nothing, which the Visible check below treats as equal to "".
      If (record Is Nothing) Then Return Nothing
      Return record.LastName
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_LastName_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_LastName", label) = False) Then
        label = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Follows the same Yes/No/Maybe rules as the VAT fields, testing the last name against "".
  ''' </summary>
  Public ReadOnly Property PrimaryTeacherID_LastName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            ' In read-only mode this hides the field both when no teacher is linked and when the
            ' linked teacher has an empty last name.
            If (Me.PrimaryTeacherID_LastName = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable(Of Date) keeps "no teacher" and "no start date" apart from any real date: both give a
  ''' value without HasValue.
  ''' </summary>
  <VSEditor("tblTeacher", "DateStarted")> _
  Public ReadOnly Property PrimaryTeacherID_DateStarted() As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return #1/1/2000#
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      ' Here Return Nothing gives an empty Nullable(Of Date), not a default date, so HasValue
      ' stays False.
      If (record Is Nothing) Then Return Nothing
      Return record.DateStarted
    End Get
  End Property

  ''' <summary>
  ''' Returns "" whenever there is no date to show, never Nothing, so bound text controls receive an
  ''' empty string.
  ''' </summary>
  Public ReadOnly Property PrimaryTeacherID_DateStarted_Formatted() As String
    Get
      Dim formatted As String = ""
      ' UserGetFormattedValue can supply the display text itself. The built-in formatting runs
      ' only when it returns False.
      If (Me.UserGetFormattedValue("PrimaryTeacherID_DateStarted", formatted) = False) Then
        ' An empty date leaves formatted as "".
        If (Me.PrimaryTeacherID_DateStarted.HasValue = True) Then
          ' The pattern gives a two-digit day, the month name abbreviated in the current UI
          ' culture, and a two-digit year, so month text changes with the user's UI language and
          ' not with the thread's formatting culture.
          formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DateStarted)
        End If
      End If
      Return formatted
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_DateStarted_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_DateStarted", label) = False) Then
        label = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_DateStarted_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_DateStarted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            ' Dates are tested with HasValue instead of "" or 0, so in read-only mode a missing
            ' date, or a missing teacher, hides the field.
            If (Me.PrimaryTeacherID_DateStarted.HasValue = False) Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "DateFinished")> _
  Public ReadOnly Property PrimaryTeacherID_DateFinished() As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return #1/1/2000#
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.DateFinished
    End Get
  End Property

  ''' <summary>
  ''' Same formatting path as PrimaryTeacherID_DateStarted_Formatted, applied to the finish date.
  ''' </summary>
  Public ReadOnly Property PrimaryTeacherID_DateFinished_Formatted() As String
    Get
      Dim formatted As String = ""
      If (Me.UserGetFormattedValue("PrimaryTeacherID_DateFinished", formatted) = False) Then
        If (Me.PrimaryTeacherID_DateFinished.HasValue = True) Then
          formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DateFinished)
        End If
      End If
      Return formatted
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_DateFinished_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_DateFinished", label) = False) Then
        label = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_DateFinished_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_DateFinished")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_DateFinished.HasValue = False) Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength in the attribute is 20 here. The value is still read straight from the linked
  ''' teacher record.
  ''' </summary>
  <VSEditor("tblTeacher", "PayReference", MaxLength:=20)> _
  Public ReadOnly Property PrimaryTeacherID_PayReference() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PayReference Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.PayReference
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_PayReference_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_PayReference", label) = False) Then
        label = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_PayReference_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_PayReference")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_PayReference = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' An Integer cannot hold Nothing, so without a resolved teacher this reads 0, the same as a
  ''' stored 0.
  ''' </summary>
  <VSEditor("tblTeacher", "ContractBasis")> _
  Public ReadOnly Property PrimaryTeacherID_ContractBasis() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 0
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      ' Return Nothing in an Integer property gives 0.
      If (record Is Nothing) Then Return Nothing
      Return record.ContractBasis
    End Get
  End Property

  ''' <summary>
  ''' Maps the stored integer to fixed text unless UserGetFormattedValue supplies the text first.
  ''' </summary>
  Public ReadOnly Property PrimaryTeacherID_ContractBasis_Formatted() As String
    Get
      Dim formatted As String = ""
      If (Me.UserGetFormattedValue("PrimaryTeacherID_ContractBasis", formatted) = False) Then
        ' Codes 0, 1 and 2 each map to a fixed string. Because an unlinked teacher reads as 0,
        ' this text is also "Claims" when no teacher resolves.
        Select Case Me.PrimaryTeacherID_ContractBasis
          Case 0 : formatted = "Claims"
          Case 1 : formatted = "Contract"
          Case 2 : formatted = "Sub Contract"
          ' Any code outside 0 to 2 gives "", so new codes display as blank until a case is added
          ' here.
          Case Else : formatted = ""
        End Select
      End If
      Return formatted
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_ContractBasis_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_ContractBasis", label) = False) Then
        label = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_ContractBasis_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_ContractBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            ' Because 0 is the "empty" test, in read-only mode a teacher whose basis is code 0 has
            ' this field hidden, just like a missing teacher.
            If (Me.PrimaryTeacherID_ContractBasis = 0) Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A missing teacher reads as False, the same as an unqualified one.
  ''' </summary>
  <VSEditor("tblTeacher", "QualifiedTeacher")> _
  Public ReadOnly Property PrimaryTeacherID_QualifiedTeacher() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      ' Return Nothing in a Boolean property yields False.
      If (record Is Nothing) Then Return Nothing
      Return record.QualifiedTeacher
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_QualifiedTeacher_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_QualifiedTeacher", label) = False) Then
        label = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_QualifiedTeacher_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_QualifiedTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          ' As with VATCode_Archive_Visible, a Maybe answer shows the field in every view mode,
          ' since a Boolean is never treated as empty.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 12. The value is taken as-is from the teacher record.
  ''' </summary>
  <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)> _
  Public ReadOnly Property PrimaryTeacherID_DfEENo() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DfEENo Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.DfEENo
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_DfEENo_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_DfEENo", label) = False) Then
        label = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_DfEENo_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_DfEENo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_DfEENo = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as the other teacher string fields, with MaxLength 30.
  ''' </summary>
  <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)> _
  Public ReadOnly Property PrimaryTeacherID_TravelBase() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TravelBase Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.TravelBase
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_TravelBase_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_TravelBase", label) = False) Then
        label = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_TravelBase_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_TravelBase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_TravelBase = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as the other teacher string fields, with MaxLength 10.
  ''' </summary>
  <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)> _
  Public ReadOnly Property PrimaryTeacherID_StdPayCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(StdPayCode Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.StdPayCode
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_StdPayCode_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_StdPayCode", label) = False) Then
        label = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_StdPayCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_StdPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_StdPayCode = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as the other teacher string fields, with MaxLength 10.
  ''' </summary>
  <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)> _
  Public ReadOnly Property PrimaryTeacherID_BackPayCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(BackPayCode Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.BackPayCode
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_BackPayCode_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_BackPayCode", label) = False) Then
        label = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_BackPayCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_BackPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_BackPayCode = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as the other teacher string fields, with MaxLength 10.
  ''' </summary>
  <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)> _
  Public ReadOnly Property PrimaryTeacherID_SickPayCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SickPayCode Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.SickPayCode
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_SickPayCode_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_SickPayCode", label) = False) Then
        label = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_SickPayCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_SickPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_SickPayCode = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as the other teacher string fields, with MaxLength 10.
  ''' </summary>
  <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)> _
  Public ReadOnly Property PrimaryTeacherID_ExpensesCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExpensesCode Value)"
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.ExpensesCode
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_ExpensesCode_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_ExpensesCode", label) = False) Then
        label = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_ExpensesCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_ExpensesCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_ExpensesCode = "") Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid, so "no teacher" and "no value on the teacher" both come back without
  ''' HasValue.
  ''' </summary>
  <VSEditor("tblTeacher", "Area")> _
  Public ReadOnly Property PrimaryTeacherID_Area() As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed parsed Guid, so a designer always receives a value with
        ' HasValue set.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.Area
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_Area_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_Area", label) = False) Then
        label = EnsembleViewModel.GetTextString("Area", "Area")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_Area_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            ' The visibility test is HasValue, so in read-only mode a Guid field is hidden when no
            ' teacher is linked or the teacher has no value for it.
            If (Me.PrimaryTeacherID_Area.HasValue = False) Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as PrimaryTeacherID_Area: design placeholder, then no value or the teacher record's
  ''' own value.
  ''' </summary>
  <VSEditor("tblTeacher", "Faculty")> _
  Public ReadOnly Property PrimaryTeacherID_Faculty() As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      Return record.Faculty
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_Faculty_Label() As String
    Get
      Dim label As String = ""
      If (Me.UserGetLabelDsc("PrimaryTeacherID_Faculty", label) = False) Then
        label = EnsembleViewModel.GetTextString("Faculty", "Faculty")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property PrimaryTeacherID_Faculty_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
            If (Me.PrimaryTeacherID_Faculty.HasValue = False) Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same steps as PrimaryTeacherID_Area. This field has no Label or Visible companion here.
  ''' </summary>
  <VSEditor("tblTeacher", "TeacherContract")> _
  Public ReadOnly Property PrimaryTeacherID_TeacherContract() As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim record As Tortenix.ViewModels.LKTeacherViewModel = Me.PrimaryTeacherID_TeacherLK
      If (record Is Nothing) Then Return Nothing
      ' Returned as stored on the teacher record; no lookup or formatting is applied to the Guid.
      Return record.TeacherContract
    End Get
  End Property

#End Region

End Class
