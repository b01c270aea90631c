' Surfaces fields of two linked lookup objects, Debtor_DebtorLK and InvoiceTransID_DLInvoiceLK, as
' flat read-only properties that a view can bind to directly. Most fields come as a trio: a value
' property, a _Label property and a _Visible property, and the date and money values also have
' _Formatted strings. Values are read through null propagation and fall back to Nothing, 0, False,
' Guid.Empty or DateTime.MinValue when a lookup is absent; they return fixed placeholders while
' Bootstrapper.isDesignMode is set. Labels, formatting and visibility first ask the user-code
' hooks and only then apply the default text, format or empty-value rule. Nothing is cached, so
' every get re-reads the lookup, and each _Visible getter calls its value getter again.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    '******************************************************************************************************************************
    '*****************************************  DataLinkView Only From This Point Down ********************************************
    '******************************************************************************************************************************

    '******************************************************************************************************************************
    '*****************************************  Model Properties From This Point Down  ********************************************
    '******************************************************************************************************************************

#Region "Model Properties"

#End Region
    '******************************************************************************************************************************
    '*****************************************  LK View Links From This Point Down ************************************************
    '******************************************************************************************************************************

#Region "DLInvoiceLK"

    ''' <summary>
    ''' Display text of the linked invoice lookup; it has no _Label or _Visible companion, unlike
    ''' the fields in the DataLink region below.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            ' The design-mode test comes first, so the placeholder is returned without the lookup
            ' object ever being read.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' With no invoice lookup loaded, the null-conditional yields Nothing rather than
                ' an empty string, and bindings receive Nothing.
                Return Me.InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get
    End Property

#End Region

    '******************************************************************************************************************************
    '*****************************************  Datalink Properties From This Point Down  *****************************************
    '******************************************************************************************************************************

#Region "DataLink Properties"

    ''' <summary>
    ''' Visibility for a debtor field whose getter consults only the hook and the view mode and
    ''' never reads a value.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            ' The hook receives the field's prefixed property name; its Hidden or Visible answer
            ' decides the result outright, whatever the data holds.
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto both branches return True, so this field shows in View mode and
                    ' in every other mode alike.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                ' Any other enum value, including an undefined numeric one, hides the field, so
                ' only the three handled results can ever show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column of tblContact. The attribute carries the table and column names but no
    ''' MaxLength, unlike the text fields further down.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The design-mode value of 1 is non-zero, so under Auto the _Visible rule below keeps
            ' the field shown even in View mode.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' The ?. read yields an Integer? that is Nothing when no debtor is loaded, and
                ' If() turns it into 0, so "no debtor" and "category 0" cannot be told apart from
                ' this property.
                Return If(Me.Debtor_DebtorLK?.ContactCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            ' c starts empty, so a hook that reports True without assigning c produces an empty
            ' label rather than Nothing.
            Dim c As String = ""
            ' The override hook gets the prefixed key "Debtor_ContactCategory", but the fallback
            ' text lookup gets only the bare column key plus an English default. When the hook
            ' returns True, whatever c then holds is the label.
            If Not UserGetLabelDsc("Debtor_ContactCategory", c) Then c = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            ' The _Visible getters that follow share this shape; they differ only in the key
            ' passed and in the empty test used inside the Auto branch.
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only View mode applies the empty-value test. In any other mode the field
                    ' stays visible even when blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case: with no debtor loaded, Debtor_ContactCategory gives 0, so
                        ' under Auto in View mode the field is hidden; with category 3 it is
                        ' shown.
                        If Debtor_ContactCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 is only declared in the attribute; this getter returns the lookup's text as it
    ''' is, without trimming or checking its length.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                ' Returns Nothing, not an empty string, when the debtor lookup is missing, so
                ' callers that do string work on the result must allow for Nothing.
                Return Me.Debtor_DebtorLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim c As String = ""
            ' The label key "Debtor_Title" and the text key "Title" differ, so an override can
            ' target this field without touching the shared text entry.
            If Not UserGetLabelDsc("Debtor_Title", c) Then c = EnsembleViewModel.GetTextString("Title", "Title")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing as equal to "", so a missing debtor and
                        ' a blank title both hide the field in View mode.
                        If Debtor_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First-name column of tblContact, declared with MaxLength 30; the value flows from the debtor
    ''' lookup unchanged.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The placeholder is non-blank, so under Auto in design mode the blank test below
                ' never hides this field.
                Return "(FirstName Value)"
            Else
                Return Me.Debtor_DebtorLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim c As String = ""
            ' Default English label "First Name" is used only when the hook reports no override.
            If Not UserGetLabelDsc("Debtor_FirstName", c) Then c = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Any non-blank first name, even a single space, passes this test, because
                        ' it compares with "" rather than trimming.
                        If Debtor_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last-name column of tblContact, MaxLength 30. It is checked and labelled independently of
    ''' the first name, so either can be hidden alone.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return Me.Debtor_DebtorLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", c) Then c = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing or blank surname hides only this field in View mode; the
                        ' neighbouring name fields keep their own results.
                        If Debtor_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line of tblContact, MaxLength 50; like the other text fields, it yields
    ''' Nothing when no debtor is loaded.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return Me.Debtor_DebtorLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", c) Then c = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, also MaxLength 50, read from the same debtor lookup as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return Me.Debtor_DebtorLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim c As String = ""
            ' Each address line has its own override key and text key, so the two lines can be
            ' relabelled separately.
            If Not UserGetLabelDsc("Debtor_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The decision uses only this field's own value, so a blank AddressLine2
                        ' is hidden in View mode even when AddressLine1 is filled.
                        If Debtor_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town column of tblContact, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                Return Me.Debtor_DebtorLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_Town", c) Then c = EnsembleViewModel.GetTextString("Town", "Town")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Blank or missing towns hide the field only in View mode; in any other
                        ' mode the same blank value still shows it.
                        If Debtor_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County column of tblContact, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                Return Me.Debtor_DebtorLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_County", c) Then c = EnsembleViewModel.GetTextString("County", "County")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same blank test applies here as for Town; the two fields have no
                        ' dependency on each other.
                        If Debtor_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post-code column of tblContact, MaxLength 10, the same declared limit as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                Return Me.Debtor_DebtorLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim c As String = ""
            ' The label falls back to the text key "PostCode" with the default "Post Code" when no
            ' override is supplied.
            If Not UserGetLabelDsc("Debtor_PostCode", c) Then c = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing debtor hides the post code in View mode the same way an empty
                        ' one does.
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email column of tblContact with the longest declared limit here, MaxLength 100; this getter
    ''' does not check the format.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return Me.Debtor_DebtorLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty email hides the row in View mode; in other modes the field
                        ' stays visible so a blank value can still be seen.
                        If Debtor_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First mobile number column of tblContact, MaxLength 20, passed through as text with no
    ''' formatting.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Me.Debtor_DebtorLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", c) Then c = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or missing mobile number hides the field in View mode only.
                        If Debtor_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First landline column of tblContact, MaxLength 20, read from the same debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Me.Debtor_DebtorLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", c) Then c = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same blank rule as Mobile1; the two phone fields are judged
                        ' separately.
                        If Debtor_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column. The ?. result passes through unchanged with no default, so a missing
    ''' debtor and a null column both give Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' In design mode the literal is parsed again on every get; the result is a Guid?
                ' with a value, so HasValue below is True.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Debtor_DebtorLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", c) Then c = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility tests HasValue rather than comparing with a default, so any
                        ' stored GUID shows. In View mode only a missing debtor or a null column
                        ' hides it.
                        If Not Debtor_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag from tblContact; a missing debtor reads as False through the If() fallback.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.Debtor_DebtorLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim c As String = ""
            ' The text key and the default label follow the column name, as with the other fields.
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", c) Then c = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto does not test the value here, so a False flag stays visible in View
                    ' mode, unlike the text fields that hide when blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read from the same debtor lookup as the tblContact fields, but the attribute names
    ''' tblDebtor; a missing debtor reads as False.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.Debtor_DebtorLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Like BlockAllCommunication, the archive flag is shown under Auto in every
                    ' mode, whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Transaction number from tblDLInvoice through the invoice lookup; a missing invoice gives 0
    ''' through If().
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' The invoice lookup is read separately from the debtor lookup, so invoice fields
                ' can be filled while debtor fields are empty, and the reverse.
                Return If(Me.InvoiceTransID_DLInvoiceLK?.TransNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", c) Then c = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Return c
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a number of 0 hides the field, and 0 is also what a missing
                        ' invoice produces.
                        If InvoiceTransID_TransNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable date. DateTime.MinValue stands for "no invoice", and the _Visible getter below
    ''' compares against exactly that value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate parses this text with the current culture on each design-mode get.
                Return CDate("01-Jan-2000")
            Else
                Return If(Me.InvoiceTransID_DLInvoiceLK?.TransDate, DateTime.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim c As String = ""
            ' If the hook declines, the date is formatted as a two-digit day, the abbreviated
            ' month name and a two-digit year, using CurrentUICulture so the month name follows
            ' the UI language. The MinValue fallback is formatted too, because this getter does
            ' not check _Visible.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", c) Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            Return c
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim c As String = ""
            ' The label comes from the bare "TransDate" key unless the hook supplies one for
            ' "InvoiceTransID_TransDate".
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", c) Then c = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return c
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only the exact MinValue sentinel hides the date in View mode; any real
                        ' transaction date, however early, is shown.
                        If InvoiceTransID_TransDate = DateTime.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid of the invoice's debtor; a missing invoice gives Guid.Empty through If().
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This reads the invoice's own Debtor field and is separate from Debtor_DebtorLK,
                ' so it does not tie the two lookups together.
                Return If(Me.InvoiceTransID_DLInvoiceLK?.Debtor, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", c) Then c = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return c
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto this field is always shown; no empty test is applied, even when
                    ' the invoice is missing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount from tblDLInvoice; a missing invoice gives 0D, and the design-mode
    ''' placeholder is 1D.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Return If(Me.InvoiceTransID_DLInvoiceLK?.TransValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim c As String = ""
            ' The "c" format without a provider uses CurrentCulture, not the UI culture used for
            ' the date. For example, 1234.5 under en-US gives "$1,234.50".
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", c) Then c = String.Format("{0:c}", InvoiceTransID_TransValue)
            Return c
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim c As String = ""
            ' The override key is "InvoiceTransID_TransValue"; the fallback text key is just
            ' "TransValue" with the default "Trans Value".
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", c) Then c = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return c
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero amount hides the field, so an invoice whose value is
                        ' exactly 0 is hidden the same way as a missing one.
                        If InvoiceTransID_TransValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
