Imports System.Runtime.Serialization
''' <summary>
''' Base class for a row of a lookup list (the ID and the columns a screen shows in a drop down).
''' </summary>
<Serializable()>
<DataContract()>
Public MustInherit Class DataObjectLookupRowBase

    ''' <summary>
    ''' How a filter added to a lookup list compares a column with its value; callers spell the
    ''' comparison for equality several ways, all of them are the one comparison.
    ''' </summary>
    Public Enum FilterOperator
        [Equals] = 0
        Equal = 0
        EqualTo = 0
        isEqualTo = 0
        eEquals = 0
        cEquals = 0
        UserDefined = 0
        NotEqual = 1
        NotEquals = 1
        GreaterThanOrEqual = 2
        ''' <summary>The column's text contains the value.</summary>
        Contains = 3
        ''' <summary>The column's text is one of the comma separated values.</summary>
        LikeMultiple = 4
        ''' <summary>The column's text holds at least one of the characters of the value.</summary>
        BitMask = 5
    End Enum

    <DataMember()>
    Public Overridable Property ID As Guid?

End Class
