' Exposes fields of two invoice-line lookups on the hire view model as read-only bindable values,
' each paired with a label, a visibility flag and, for the paid value, a formatted string. Every
' value is read through the lookup object with null-conditional access, so an unloaded lookup
' yields Nothing or zero rather than an exception. Labels, formatting and visibility first ask the
' user-code hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and only use
' the built-in default when the hook declines. The Term4 lookup is cached in a shared field,
' loaded lazily in the background by its getter or awaited through its Ensure method, and writing
' it copies the ID back and marks the model or its parent collection as modified.
Option Explicit On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel

#Region "Property Term3InvoiceLineID_Narrative: Narrative"



#End Region 'Property Narrative

#Region "Property Term3InvoiceLineID_LedgerCode: Ledger Code. "




#End Region 'Property LedgerCode

#Region "Property Term3InvoiceLineID_ServiceType: Service Type. "




#End Region 'Property ServiceType

#Region "Property Term3InvoiceLineID_SourceType: Source Type"





  ''' <summary>
  ''' Source-type options are shown unless the hook returns False, because UseDefault maps to True
  ''' here; any enum value not listed falls through to the final Return False.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_SourceType_Manual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Manual")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the other source-type flags: only an explicit False from the hook hides this
  ''' option.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionCharge")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_Audition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Audition")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_EventCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventCharge")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_StudyCharge")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionCharge")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembershipExtra")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_EventExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventExtra")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionAccompanist")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Like each flag in this region, the name passed to the hook is the property name without the
  ''' _Visible suffix, so renaming one without the other breaks the hook's lookup.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_DeliveryCharge")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembership")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_HireCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireCharge")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_SchoolContract")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionSubsidy")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Last of the source-type flags; none of them consult ViewMode, unlike the field flags below.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireSubsidy")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region 'Property SourceType

#Region "Property Term3InvoiceLineID_SourceID: Source ID. "

  ''' <summary>
  ''' Returns Nothing whenever the Term3 lookup is not loaded, because of the ?. access; design mode
  ''' returns a fixed Guid instead of touching the lookup.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SourceID")>
  Public ReadOnly Property Term3InvoiceLineID_SourceID As System.Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SourceID
      End If
    End Get
  End Property

  ''' <summary>
  ''' The hook fills strLabel by reference and returns True when it supplies a label; on False the
  ''' language table is asked for key "SourceID" with "Source ID" as fallback text.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_SourceID_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_SourceID", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
      End If
      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' With UseDefault, a read-only view hides the field when it has no value, while edit modes
  ''' always show it; e.g. ReadOnly with a Nothing SourceID gives False, any other mode gives True.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceID")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Dim mode As ViewModeEnum = ViewMode
          If mode = ViewModeEnum.ReadOnly Then
            ' A missing lookup and a missing SourceID both arrive here as Nothing, so both hide
            ' the field in read-only mode.
            If Me.Term3InvoiceLineID_SourceID Is Nothing Then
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

#End Region 'Property SourceID

#Region "Property Term3InvoiceLineID_ActivityRate: Activity Rate. "

  ''' <summary>
  ''' Same pattern as SourceID: Nothing when the lookup is absent, a fixed Guid in design mode.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "ActivityRate")>
  Public ReadOnly Property Term3InvoiceLineID_ActivityRate As System.Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.ActivityRate
      End If
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_ActivityRate", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
      End If
      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Hidden only in read-only mode with no ActivityRate; the hook's True or False always wins over
  ''' this default.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ActivityRate")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Dim mode As ViewModeEnum = ViewMode
          If mode = ViewModeEnum.ReadOnly Then
            If Me.Term3InvoiceLineID_ActivityRate Is Nothing Then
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

#End Region 'Property ActivityRate

#Region "Property Term3InvoiceLineID_PupilID: Pupil ID. "

  ''' <summary>
  ''' Reads PupilID through the Term3 lookup; Nothing if the lookup is not loaded.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "PupilID")>
  Public ReadOnly Property Term3InvoiceLineID_PupilID As System.Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.PupilID
      End If
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_PupilID_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_PupilID", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Same read-only-and-empty rule as the other Guid fields in this file.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_PupilID")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Dim mode As ViewModeEnum = ViewMode
          If mode = ViewModeEnum.ReadOnly Then
            If Me.Term3InvoiceLineID_PupilID Is Nothing Then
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

#End Region 'Property PupilID

#Region "Property Term3InvoiceLineID_PaidValue: Paid Value. "

  ''' <summary>
  ''' Non-nullable, so If(..., 0D) turns a missing lookup or missing value into 0; design mode
  ''' returns 1.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "PaidValue")>
  Public ReadOnly Property Term3InvoiceLineID_PaidValue As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return 1
      Else
        Return If(Me.Term3InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)
      End If
    End Get
  End Property

  ''' <summary>
  ''' The hook may supply the text; otherwise "{0:c}" formats as currency in the current culture,
  ''' e.g. 12.5 might render as "£12.50" or "$12.50" depending on culture.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_PaidValue_Formatted As String
    Get
      Dim strFormattedValue As String = ""
      If UserGetFormattedValue("Term3InvoiceLineID_PaidValue", strFormattedValue) = False Then
        ' Because PaidValue is 0 when no lookup is loaded, this shows a zero currency amount
        ' rather than an empty string.
        strFormattedValue = String.Format("{0:c}", Me.Term3InvoiceLineID_PaidValue)
      End If
      Return strFormattedValue
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_PaidValue_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_PaidValue", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
      End If
      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Zero is treated as empty here: in read-only mode a PaidValue of 0 hides the field, and this
  ''' cannot tell a genuine zero payment from an unloaded lookup.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_PaidValue")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Dim mode As ViewModeEnum = ViewMode
          If mode = ViewModeEnum.ReadOnly Then
            ' Example: ReadOnly with PaidValue 0 returns False; ReadOnly with 25.00 returns True.
            If Me.Term3InvoiceLineID_PaidValue = 0 Then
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

#End Region 'Property PaidValue

#Region "Property Term3InvoiceLineID_Reference: Reference "

  ''' <summary>
  ''' Returns Nothing when the lookup is absent; design mode returns the literal "(Reference
  ''' Value)".
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
  Public ReadOnly Property Term3InvoiceLineID_Reference As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(Reference Value)"
      Else
        Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Reference
      End If
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_Reference_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_Reference", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Reference", "Reference")
      End If
      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' In read-only mode the field is hidden when Reference is empty or Nothing.
  ''' </summary>
  Public ReadOnly Property Term3InvoiceLineID_Reference_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Reference")
        Case CheckVisibilityEnum.False
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.UseDefault
          Dim mode As ViewModeEnum = ViewMode
          If mode = ViewModeEnum.ReadOnly Then
            ' In Visual Basic, comparing a Nothing string with "" using = is True, so a missing
            ' lookup also hides the field.
            If Me.Term3InvoiceLineID_Reference = "" Then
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

#End Region 'Property Reference

  ''' <summary>
  ''' Awaitable way to make sure the Term4 lookup matches the current Term4InvoiceLineID; a cached
  ''' lookup with the same ID is kept, anything else triggers a load.
  ''' </summary>
  Public Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
    ' AndAlso stops the ID comparison from running on a Nothing cache, which would otherwise
    ' throw.
    If m_Term4InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso m_Term4InvoiceLineID_DLInvoiceLineLK.ID = Me.Term4InvoiceLineID Then
      'do nothing 
    Else
      Await LoadTerm4InvoiceLineID_DLInvoiceLineLKAsync()
    End If
  End Function


#Region "Property Term4InvoiceLineID_DLInvoiceLineLK: tblDLInvoiceLine.ID "

  ''' <summary>
  ''' The getter does not wait for loading: when the cache is missing or stale it starts a
  ''' background load with Task.Run and returns the current field value straight away, which may be
  ''' Nothing or the old lookup. Callers that need the loaded value should await
  ''' EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync first.
  ''' </summary>
  Public Property Term4InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Get
      ' When the ID is cleared, the getter also clears the cache, so later reads and the Ensure
      ' method see no stale lookup.
      If Me.Term4InvoiceLineID IsNot Nothing Then
        If m_Term4InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
          If m_Term4InvoiceLineID_DLInvoiceLineLK.ID = Me.Term4InvoiceLineID Then
            'do nothing 
          Else
            ' Fire-and-forget: the task is not awaited or observed, so this getter neither
            ' receives the loaded value nor sees any exception from the load.
            Task.Run(Async Function() As Task
                       Await LoadTerm4InvoiceLineID_DLInvoiceLineLKAsync()
                     End Function)
          End If
        Else
          Task.Run(Async Function() As Task
                     Await LoadTerm4InvoiceLineID_DLInvoiceLineLKAsync()
                   End Function)
        End If
      Else
        m_Term4InvoiceLineID_DLInvoiceLineLK = Nothing
      End If
      Return m_Term4InvoiceLineID_DLInvoiceLineLK
    End Get
    Set(value As LKDLInvoiceLineViewModel)
      ' Assigning Nothing only clears the cache; it leaves Term4InvoiceLineID unchanged and does
      ' not mark anything modified.
      m_Term4InvoiceLineID_DLInvoiceLineLK = value
      If m_Term4InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
        ' The Is Nothing test covers the case where the inequality cannot be True because the
        ' current ID is missing, so a lookup assigned to an empty ID still copies its ID across.
        If Me.Term4InvoiceLineID <> m_Term4InvoiceLineID_DLInvoiceLineLK.ID OrElse Me.Term4InvoiceLineID Is Nothing Then
          Me.Term4InvoiceLineID = m_Term4InvoiceLineID_DLInvoiceLineLK.ID
          ' An attached model reports the change on its parent collection instead of on itself, so
          ' collection-level change tracking sees edits to members.
          If Me.Attached = True Then
            Me.ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Goes through the Term4 getter, so reading it can start a background load and may return
  ''' Nothing until that load has filled the cache.
  ''' </summary>
  Public ReadOnly Property Term4InvoiceLineID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(DisplayName)"
      Else
        Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The property is a non-nullable Guid, so when no lookup is loaded the Nothing result of ?.
  ''' converts to the default Guid value rather than Nothing.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "TransID")>
  Public ReadOnly Property Term4InvoiceLineID_TransID As System.Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.TransID
      End If
    End Get
  End Property
#End Region 'LKDLInvoiceLineViewModel()

End Class
