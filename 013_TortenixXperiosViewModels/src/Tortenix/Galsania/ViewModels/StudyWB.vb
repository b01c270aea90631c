' Holds one row of a study import as a flat record: the pupil, the parent and their address, the
' study item with its cost, bursaries and discount, term week counts, and the lesson slot. Each
' value lives in a private field behind a property whose getter and setter only pass it through,
' so nothing is computed, checked or linked between properties. Import attributes on most
' properties carry per-column options such as Mandatory, pipe-separated allowed codes and Y/N
' mappings. A later group is flagged InternalColumn and holds Guid keys, some descriptions, a flag
' and a count. A private helper splits a list into fixed-size batches.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Client
Imports Tortenix.Galsania.Core
Imports System.Text.Json
Imports Tortenix.Galsania.Core.Mapping
Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class StudyWB
    Inherits ImportModelBase

#Region "Class Variables"

    ''' <summary>
    ''' Backing fields, one for each property of the same name below. Until set, each holds its
    ''' type's default: Nothing for strings, 0 for Integer and Decimal, False for Boolean, and
    ''' Nothing for the two nullable dates.
    ''' </summary>
    Private _StudyName As String
    Private _StudyCode As String
    Private _PupilNo As Integer
    Private _UPID As String
    Private _FirstName As String
    Private _LastName As String
    Private _Gender As String
    Private _FSM As Boolean
    Private _SEN As Boolean
    Private _Adult As Boolean
    Private _Mature As Boolean
    ''' <summary>
    ''' Nullable, so an absent date of birth stays Nothing instead of taking the Date default of 1
    ''' January of year 1.
    ''' </summary>
    Private _DOB As Date?
    Private _DietaryNeeds As String
    Private _MedicalNotes As String
    Private _SchoolDFENumber As String
    Private _AccountNo As String
    Private _Relationship As String
    Private _ParentTitle As String
    Private _ParentFirstName As String
    Private _ParentLastName As String
    Private _PrivateEmail As String
    Private _AddressLine1 As String
    Private _AddressLine2 As String
    Private _Town As String
    Private _County As String
    Private _PostCode As String
    Private _LandLine As String
    Private _Mobile As String
    Private _StudyItemDsc As String
    Private _StudyItemType As String
    Private _LedgerCode As String
    ''' <summary>
    ''' Money amounts are Decimal, so the exact base-10 values are kept without binary rounding.
    ''' </summary>
    Private _Cost As Decimal
    Private _Bursary1Name As String
    Private _Bursary1Amt As Decimal
    Private _Bursary2Name As String
    Private _Bursary2Amt As Decimal
    Private _DiscountDsc As String
    Private _DiscountAmt As Decimal
    Private _OutstandingBalance As Decimal
    Private _CentreName As String
    ''' <summary>
    ''' Six separate week counts, one per term. Term1 to Term3 are mandatory on their properties,
    ''' and Term4 to Term6 are not.
    ''' </summary>
    Private _Term1Weeks As Integer
    Private _Term2Weeks As Integer
    Private _Term3Weeks As Integer
    Private _Term4Weeks As Integer
    Private _Term5Weeks As Integer
    Private _Term6Weeks As Integer
    Private _TeacherNo As String
    Private _Day As String
    ''' <summary>
    ''' Nullable like _DOB, so a slot with no time can be told apart from midnight.
    ''' </summary>
    Private _Time As Date?
    Private _Duration As Integer
    Private _LessonType As String
    Private _LessonGroup As String
    ''' <summary>
    ''' From here down, the fields back the InternalColumn properties. Most are Guid keys that sit
    ''' alongside the readable values above, such as _LedgerCodeID next to _LedgerCode.
    ''' </summary>
    Private _TeacherID As Guid
    Private _ParentID As Guid
    Private _PupilID As Guid
    Private _GroupID As Guid
    Private _StudyID As Guid
    Private _StudyItemID As Guid
    Private _PupilSchoolID As Guid
    Private _RelationshipType As Guid
    Private _Package As Guid
    Private _InvoiceTransID As Guid
    Private _DebtorID As Guid
    Private _LedgerCodeID As Guid
    Private _Bursary1ID As Guid
    Private _Bursary2ID As Guid
    Private _ActivityPlan As Guid
    Private _ActivityPlanDsc As String
    Private _ActivityDsc As String
    Private _ServiceTypeID As Guid
    ''' <summary>
    ''' The only Boolean among the internal fields. It is False until something sets it.
    ''' </summary>
    Private _ServiceTypeAdded As Boolean
    Private _ActivityID As Guid
    Private _CentreID As Guid
    ''' <summary>
    ''' The only Integer among the internal fields. It starts at 0.
    ''' </summary>
    Private _StartCount As Integer
    Private _StudyMemberID As Guid

#End Region


#Region "Class Properties"
    ''' <summary>
    ''' The attribute marks the property Mandatory, but the setter stores whatever it is given. An
    ''' empty or Nothing name is therefore not rejected here.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property StudyName As String
        Get
            Return _StudyName
        End Get
        Set(value As String)
            _StudyName = value
        End Set
    End Property
    ''' <summary>
    ''' StudyCode has no Import attribute, unlike StudyName.
    ''' </summary>
    Public Property StudyCode As String
        Get
            Return _StudyCode
        End Get
        Set(value As String)
            _StudyCode = value
        End Set
    End Property

    ''' <summary>
    ''' Typed Integer, so a value reaches this setter only after it has been converted to a whole
    ''' number.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property PupilNo As Integer
        Get
            Return _PupilNo
        End Get
        Set(value As Integer)
            _PupilNo = value
        End Set
    End Property
    ''' <summary>
    ''' There is no Import attribute, so UPID carries no Mandatory flag, unlike PupilNo.
    ''' </summary>
    Public Property UPID As String
        Get
            Return _UPID
        End Get
        Set(value As String)
            _UPID = value
        End Set
    End Property

    <Import(Mandatory:=True)>
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    <Import(Mandatory:=True)>
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

    ''' <summary>
    ''' MustBeValues lists five single-letter codes separated by pipes. The setter does not compare
    ''' against them, so a value such as "X" assigned directly is stored unchanged.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|T|R|U")>
    Public Property Gender As String
        Get
            Return _Gender
        End Get
        Set(value As String)
            _Gender = value
        End Set
    End Property

    ''' <summary>
    ''' MapValues pairs the text "Y" with True and "N" with False, separated by a pipe. The property
    ''' itself is a plain Boolean that defaults to False.
    ''' </summary>
    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean
        Get
            Return _FSM
        End Get
        Set(value As Boolean)
            _FSM = value
        End Set
    End Property

    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property SEN As Boolean
        Get
            Return _SEN
        End Get
        Set(value As Boolean)
            _SEN = value
        End Set
    End Property

    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean
        Get
            Return _Adult
        End Get
        Set(value As Boolean)
            _Adult = value
        End Set
    End Property
    ''' <summary>
    ''' Same Y/N mapping and optional flag as FSM, SEN and Adult. The four Booleans are independent,
    ''' so Adult and Mature can both be True at once.
    ''' </summary>
    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Mature As Boolean
        Get
            Return _Mature
        End Get
        Set(value As Boolean)
            _Mature = value
        End Set
    End Property

    ''' <summary>
    ''' This property and the next several have no Import attribute. DOB is nullable, so Nothing
    ''' survives assignment.
    ''' </summary>
    Public Property DOB As Date?
        Get
            Return _DOB
        End Get
        Set(value As Date?)
            _DOB = value
        End Set
    End Property

    Public Property DietaryNeeds As String
        Get
            Return _DietaryNeeds
        End Get
        Set(value As String)
            _DietaryNeeds = value
        End Set
    End Property

    Public Property MedicalNotes As String
        Get
            Return _MedicalNotes
        End Get
        Set(value As String)
            _MedicalNotes = value
        End Set
    End Property

    Public Property SchoolDFENumber As String
        Get
            Return _SchoolDFENumber
        End Get
        Set(value As String)
            _SchoolDFENumber = value
        End Set
    End Property

    Public Property AccountNo As String
        Get
            Return _AccountNo
        End Get
        Set(value As String)
            _AccountNo = value
        End Set
    End Property

    ''' <summary>
    ''' The relationship is mandatory here as text. RelationshipType further down holds a Guid
    ''' alongside it, and neither setter updates the other.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property Relationship As String
        Get
            Return _Relationship
        End Get
        Set(value As String)
            _Relationship = value
        End Set
    End Property

    Public Property ParentTitle As String
        Get
            Return _ParentTitle
        End Get
        Set(value As String)
            _ParentTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Parent first and last names are mandatory, while ParentTitle above has no attribute.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property ParentFirstName As String
        Get
            Return _ParentFirstName
        End Get
        Set(value As String)
            _ParentFirstName = value
        End Set
    End Property

    <Import(Mandatory:=True)>
    Public Property ParentLastName As String
        Get
            Return _ParentLastName
        End Get
        Set(value As String)
            _ParentLastName = value
        End Set
    End Property

    ''' <summary>
    ''' The email, address and phone properties have no Import attribute and are stored exactly as
    ''' assigned.
    ''' </summary>
    Public Property PrivateEmail As String
        Get
            Return _PrivateEmail
        End Get
        Set(value As String)
            _PrivateEmail = value
        End Set
    End Property

    Public Property AddressLine1 As String
        Get
            Return _AddressLine1
        End Get
        Set(value As String)
            _AddressLine1 = value
        End Set
    End Property

    Public Property AddressLine2 As String
        Get
            Return _AddressLine2
        End Get
        Set(value As String)
            _AddressLine2 = value
        End Set
    End Property

    Public Property Town As String
        Get
            Return _Town
        End Get
        Set(value As String)
            _Town = value
        End Set
    End Property

    Public Property County As String
        Get
            Return _County
        End Get
        Set(value As String)
            _County = value
        End Set
    End Property

    Public Property PostCode As String
        Get
            Return _PostCode
        End Get
        Set(value As String)
            _PostCode = value
        End Set
    End Property

    Public Property LandLine As String
        Get
            Return _LandLine
        End Get
        Set(value As String)
            _LandLine = value
        End Set
    End Property

    Public Property Mobile As String
        Get
            Return _Mobile
        End Get
        Set(value As String)
            _Mobile = value
        End Set
    End Property

    <Import(Mandatory:=True)>
    Public Property StudyItemDsc As String
        Get
            Return _StudyItemDsc
        End Get
        Set(value As String)
            _StudyItemDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Allows only the two codes "C" and "E". As with Gender, the setter itself enforces nothing.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="C|E")>
    Public Property StudyItemType As String
        Get
            Return _StudyItemType
        End Get
        Set(value As String)
            _StudyItemType = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only property here that spells out Mandatory:=False without any other option.
    ''' LedgerCodeID later is a separate Guid with no tie to this text.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property LedgerCode As String
        Get
            Return _LedgerCode
        End Get
        Set(value As String)
            _LedgerCode = value
        End Set
    End Property

    ''' <summary>
    ''' Mandatory Decimal. The bursary and discount amounts below are held separately and never
    ''' subtracted from it here.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property Cost As Decimal
        Get
            Return _Cost
        End Get
        Set(value As Decimal)
            _Cost = value
        End Set
    End Property

    ''' <summary>
    ''' There are two fixed bursary slots, each a name plus an amount, with matching Bursary1ID and
    ''' Bursary2ID further down. There is no attribute on any of them.
    ''' </summary>
    Public Property Bursary1Name As String
        Get
            Return _Bursary1Name
        End Get
        Set(value As String)
            _Bursary1Name = value
        End Set
    End Property

    Public Property Bursary1Amt As Decimal
        Get
            Return _Bursary1Amt
        End Get
        Set(value As Decimal)
            _Bursary1Amt = value
        End Set
    End Property

    Public Property Bursary2Name As String
        Get
            Return _Bursary2Name
        End Get
        Set(value As String)
            _Bursary2Name = value
        End Set
    End Property

    Public Property Bursary2Amt As Decimal
        Get
            Return _Bursary2Amt
        End Get
        Set(value As Decimal)
            _Bursary2Amt = value
        End Set
    End Property

    ''' <summary>
    ''' A discount is a description plus an amount, in a single slot, unlike the two bursary slots.
    ''' </summary>
    Public Property DiscountDsc As String
        Get
            Return _DiscountDsc
        End Get
        Set(value As String)
            _DiscountDsc = value
        End Set
    End Property

    Public Property DiscountAmt As Decimal
        Get
            Return _DiscountAmt
        End Get
        Set(value As Decimal)
            _DiscountAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Not derived from the other amounts. With Cost 100, Bursary1Amt 20 and DiscountAmt 10, this
    ''' still returns whatever was last assigned, not 70.
    ''' </summary>
    Public Property OutstandingBalance As Decimal
        Get
            Return _OutstandingBalance
        End Get
        Set(value As Decimal)
            _OutstandingBalance = value
        End Set
    End Property

    ''' <summary>
    ''' CentreName is text only. CentreID below is a separate Guid that this setter does not touch.
    ''' </summary>
    Public Property CentreName As String
        Get
            Return _CentreName
        End Get
        Set(value As String)
            _CentreName = value
        End Set
    End Property

    ''' <summary>
    ''' Term1Weeks, Term2Weeks and Term3Weeks are the mandatory week counts. An unset count reads as
    ''' 0.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property Term1Weeks As Integer
        Get
            Return _Term1Weeks
        End Get
        Set(value As Integer)
            _Term1Weeks = value
        End Set
    End Property

    <Import(Mandatory:=True)>
    Public Property Term2Weeks As Integer
        Get
            Return _Term2Weeks
        End Get
        Set(value As Integer)
            _Term2Weeks = value
        End Set
    End Property

    <Import(Mandatory:=True)>
    Public Property Term3Weeks As Integer
        Get
            Return _Term3Weeks
        End Get
        Set(value As Integer)
            _Term3Weeks = value
        End Set
    End Property

    ''' <summary>
    ''' Term4Weeks to Term6Weeks have no Import attribute.
    ''' </summary>
    Public Property Term4Weeks As Integer
        Get
            Return _Term4Weeks
        End Get
        Set(value As Integer)
            _Term4Weeks = value
        End Set
    End Property

    Public Property Term5Weeks As Integer
        Get
            Return _Term5Weeks
        End Get
        Set(value As Integer)
            _Term5Weeks = value
        End Set
    End Property

    Public Property Term6Weeks As Integer
        Get
            Return _Term6Weeks
        End Get
        Set(value As Integer)
            _Term6Weeks = value
        End Set
    End Property

    ''' <summary>
    ''' TeacherNo is a String, not a number, and TeacherID later holds a Guid independently.
    ''' </summary>
    Public Property TeacherNo As String
        Get
            Return _TeacherNo
        End Get
        Set(value As String)
            _TeacherNo = value
        End Set
    End Property

    ''' <summary>
    ''' Day is free text with no allowed-value list, unlike LessonType.
    ''' </summary>
    Public Property Day As String
        Get
            Return _Day
        End Get
        Set(value As String)
            _Day = value
        End Set
    End Property

    Public Property Time As Date?
        Get
            Return _Time
        End Get
        Set(value As Date?)
            _Time = value
        End Set
    End Property

    ''' <summary>
    ''' A plain Integer with no attribute. The unit is not stated anywhere in this class.
    ''' </summary>
    Public Property Duration As Integer
        Get
            Return _Duration
        End Get
        Set(value As Integer)
            _Duration = value
        End Set
    End Property

    ''' <summary>
    ''' Allows four single-letter codes separated by pipes. LessonGroup below is a separate
    ''' free-text value with no link to this code.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="S|C|G|I")>
    Public Property LessonType As String
        Get
            Return _LessonType
        End Get
        Set(value As String)
            _LessonType = value
        End Set
    End Property

    Public Property LessonGroup As String
        Get
            Return _LessonGroup
        End Get
        Set(value As String)
            _LessonGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Every property from here to the end of the region carries only InternalColumn, with no
    ''' Mandatory or value options.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property TeacherID As Guid
        Get
            Return _TeacherID
        End Get
        Set(value As Guid)
            _TeacherID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid
        Get
            Return _ParentID
        End Get
        Set(value As Guid)
            _ParentID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid
        Get
            Return _PupilID
        End Get
        Set(value As Guid)
            _PupilID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property GroupID As Guid
        Get
            Return _GroupID
        End Get
        Set(value As Guid)
            _GroupID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property StudyID As Guid
        Get
            Return _StudyID
        End Get
        Set(value As Guid)
            _StudyID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property StudyItemID As Guid
        Get
            Return _StudyItemID
        End Get
        Set(value As Guid)
            _StudyItemID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property PupilSchoolID As Guid
        Get
            Return _PupilSchoolID
        End Get
        Set(value As Guid)
            _PupilSchoolID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid
        Get
            Return _RelationshipType
        End Get
        Set(value As Guid)
            _RelationshipType = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property Package As Guid
        Get
            Return _Package
        End Get
        Set(value As Guid)
            _Package = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid
        Get
            Return _InvoiceTransID
        End Get
        Set(value As Guid)
            _InvoiceTransID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property DebtorID As Guid
        Get
            Return _DebtorID
        End Get
        Set(value As Guid)
            _DebtorID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property LedgerCodeID As Guid
        Get
            Return _LedgerCodeID
        End Get
        Set(value As Guid)
            _LedgerCodeID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property Bursary1ID As Guid
        Get
            Return _Bursary1ID
        End Get
        Set(value As Guid)
            _Bursary1ID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property Bursary2ID As Guid
        Get
            Return _Bursary2ID
        End Get
        Set(value As Guid)
            _Bursary2ID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property ActivityPlan As Guid
        Get
            Return _ActivityPlan
        End Get
        Set(value As Guid)
            _ActivityPlan = value
        End Set
    End Property

    ''' <summary>
    ''' One of two InternalColumn properties typed String rather than Guid. The other is
    ''' ActivityDsc.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ActivityPlanDsc As String
        Get
            Return _ActivityPlanDsc
        End Get
        Set(value As String)
            _ActivityPlanDsc = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property ActivityDsc As String
        Get
            Return _ActivityDsc
        End Get
        Set(value As String)
            _ActivityDsc = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property ServiceTypeID As Guid
        Get
            Return _ServiceTypeID
        End Get
        Set(value As Guid)
            _ServiceTypeID = value
        End Set
    End Property

    ''' <summary>
    ''' The only InternalColumn Boolean.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ServiceTypeAdded As Boolean
        Get
            Return _ServiceTypeAdded
        End Get
        Set(value As Boolean)
            _ServiceTypeAdded = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property ActivityID As Guid
        Get
            Return _ActivityID
        End Get
        Set(value As Guid)
            _ActivityID = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property CentreID As Guid
        Get
            Return _CentreID
        End Get
        Set(value As Guid)
            _CentreID = value
        End Set
    End Property

    ''' <summary>
    ''' The only InternalColumn Integer.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property StartCount As Integer
        Get
            Return _StartCount
        End Get
        Set(value As Integer)
            _StartCount = value
        End Set
    End Property

    <Import(InternalColumn:=True)>
    Public Property StudyMemberID As Guid
        Get
            Return _StudyMemberID
        End Get
        Set(value As Guid)
            _StudyMemberID = value
        End Set
    End Property

#End Region


#Region "Helper Functions"

    ''' <summary>
    ''' Splits List into consecutive batches of Size items, keeping order. With 10 items and Size 3,
    ''' it returns [0-2], [3-5], [6-8], then [9]. A Nothing List throws on List.Count, and a Size of
    ''' 0 throws DivideByZeroException on the Mod.
    ''' </summary>
    Private Function CreateSubLists(Of T)(List As List(Of T), Size As Integer) As List(Of List(Of T))
        Dim result As New List(Of List(Of T))
        ' The count of leftover items that do not fill a whole batch. For 10 items and Size 3 this
        ' is 1.
        Dim remaining As Integer = List.Count Mod Size
        Dim i As Integer = 0
        ' Stops at the last full batch boundary. For 10 items and Size 3 that bound is 9, so i
        ' takes the values 0, 3 and 6, and GetRange never reads past the end.
        While i < List.Count - remaining
            Dim subList As New List(Of T)
            subList.AddRange(List.GetRange(i, Size))
            result.Add(subList)
            i += Size
        End While
        ' The leftover batch is added even when remaining is 0. With 9 items and Size 3, the
        ' result is three full lists plus one empty list, and an empty input yields a single empty
        ' list.
        Dim final As New List(Of T)
        final.AddRange(List.GetRange(i, remaining))
        result.Add(final)
        Return result
    End Function

#End Region

End Class
End Namespace
