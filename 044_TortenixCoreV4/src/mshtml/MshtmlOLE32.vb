' These are COM interop declarations for the MSHTML document object model. ComImport with
' TypeIdentifier makes them embedded, type-equivalent interfaces, and each DispId fixes the
' dispatch member it binds to. The usual path runs from a document's selection or body to a text
' range. From the range it goes to the parent element, then to that element's inline or computed
' style. Option Strict Off lets callers late-bind the Object results, such as createRange.
Option Strict Off
Imports Tortenix.CoreV4
Imports System.Runtime.InteropServices

Namespace Global.mshtml
    ' mshtml.IHTMLDocument2
    <ComImport>
    <Guid("332C4425-26CB-11D0-B483-00C04FD90119")>
    <TypeIdentifier()>
    Public Interface IHTMLDocument2
        Inherits IHTMLDocument
        ''' <summary>
        ''' The same body object can be cast to IHTMLBodyElement for createTextRange, or to
        ''' IHTMLElement2 for currentStyle.
        ''' </summary>
        <DispId(1004)>
        ReadOnly Property body As <MarshalAs(UnmanagedType.Interface)> IHTMLElement
        ''' <summary>
        ''' MSHTML accepts "On" or "Off"; "On" makes the whole document editable.
        ''' </summary>
        <DispId(1014)>
        Property designMode As String

        <DispId(1017)>
        ReadOnly Property selection As <MarshalAs(UnmanagedType.Interface)> IHTMLSelectionObject
        ''' <summary>
        ''' Reads "complete" once loading has finished, so check it before touching body.
        ''' </summary>
        <DispId(1018)>
        ReadOnly Property readyState As String
        ''' <summary>
        ''' The queryCommand functions take an editing command name, such as "Bold".
        ''' </summary>
        <DispId(1059)>
        Function queryCommandEnabled(<[In], MarshalAs(UnmanagedType.BStr)> cmdID As String) As Boolean
        <DispId(1060)>
        Function queryCommandState(<[In], MarshalAs(UnmanagedType.BStr)> cmdID As String) As Boolean
        ''' <summary>
        ''' Marshalled as a VARIANT, so the result may be a string or a number depending on the
        ''' command.
        ''' </summary>
        <DispId(1063)>
        Function queryCommandValue(<[In], MarshalAs(UnmanagedType.BStr)> cmdID As String) As <MarshalAs(UnmanagedType.Struct)> Object
    End Interface

    ' mshtml.IHTMLBodyElement
    <ComImport()>
    <Guid("3050F1D8-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLBodyElement
        <DispId(2013)>
        Function createTextRange() As <MarshalAs(UnmanagedType.Interface)> IHTMLTxtRange
    End Interface

    ' mshtml.IHTMLCurrentStyle
    <ComImport()>
    <Guid("3050F3DB-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLCurrentStyle
        <DispId(-2147413094)>
        ReadOnly Property fontFamily As String
        ''' <summary>
        ''' This is a VARIANT because the computed size can come back as text or as a number.
        ''' </summary>
        <DispId(-2147413093)>
        ReadOnly Property fontSize As <MarshalAs(UnmanagedType.Struct)> Object
    End Interface

    ' mshtml.IHTMLElement
    <ComImport()>
    <Guid("3050F1FF-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLElement
        ''' <summary>
        ''' This is the inline style only; for the style actually in effect, use
        ''' IHTMLElement2.currentStyle.
        ''' </summary>
        <DispId(-2147418038)>
        ReadOnly Property style As <MarshalAs(UnmanagedType.Interface)> IHTMLStyle
        <DispId(-2147417086)>
        Property innerHTML As String
    End Interface

    ' mshtml.IHTMLElement2
    <ComImport()>
    <Guid("3050F434-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLElement2
        <DispId(-2147417105)>
        ReadOnly Property currentStyle As <MarshalAs(UnmanagedType.Interface)> IHTMLCurrentStyle
    End Interface

    ' mshtml.IHTMLSelectionObject
    <ComImport()>
    <Guid("3050F25A-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLSelectionObject
        ''' <summary>
        ''' Returns IDispatch because a control selection yields a control range, not IHTMLTxtRange;
        ''' check type before casting.
        ''' </summary>
        <DispId(1001)>
        Function createRange() As <MarshalAs(UnmanagedType.IDispatch)> Object
        ''' <summary>
        ''' The value is "None", "Text" or "Control".
        ''' </summary>
        <DispId(1004)>
        ReadOnly Property type As String
    End Interface

    ' mshtml.IHTMLStyle
    <ComImport()>
    <Guid("3050F25E-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLStyle
        <DispId(-501)>
        Property backgroundColor As <MarshalAs(UnmanagedType.Struct)> Object
    End Interface

    ' mshtml.IHTMLTxtRange
    <ComImport()>
    <Guid("3050F220-98B5-11CF-BB82-00AA00BDCE0B")>
    <TypeIdentifier()>
    Public Interface IHTMLTxtRange
        <DispId(1006)>
        Function parentElement() As <MarshalAs(UnmanagedType.Interface)> IHTMLElement
        ''' <summary>
        ''' Gives an independent copy, so it can be moved without disturbing the original range.
        ''' </summary>
        <DispId(1008)>
        Function duplicate() As <MarshalAs(UnmanagedType.Interface)> IHTMLTxtRange
        <DispId(1011)>
        Function isEqual(<[In], MarshalAs(UnmanagedType.Interface)> range As IHTMLTxtRange) As Boolean
        <DispId(1012)>
        Sub scrollIntoView(<[In]()> Optional fStart As Boolean = True)
        <DispId(1013)>
        Sub collapse(<[In]()> Optional Start As Boolean = True)
        ''' <summary>
        ''' Unit is a name such as "character" or "word". The return value is the distance actually
        ''' moved, which can fall short at the document's edges.
        ''' </summary>
        <DispId(1016)>
        Function moveStart(<[In], MarshalAs(UnmanagedType.BStr)> Unit As String, <[In]()> Optional Count As Integer = 1) As Integer
        <DispId(1017)>
        Function moveEnd(<[In], MarshalAs(UnmanagedType.BStr)> Unit As String, <[In]()> Optional Count As Integer = 1) As Integer
        ''' <summary>
        ''' Makes this range the document's visible selection.
        ''' </summary>
        <DispId(1024)>
        Sub [select]()
        <DispId(1026)>
        Sub pasteHTML(<[In], MarshalAs(UnmanagedType.BStr)> html As String)
        ''' <summary>
        ''' A positive Count searches forward over that many characters. On success the range is
        ''' moved onto the match.
        ''' </summary>
        <DispId(1019)>
        Function findText(<[In], MarshalAs(UnmanagedType.BStr)> [String] As String, <[In]()> Optional Count As Integer = 1073741823, <[In]()> Optional Flags As Integer = 0) As Boolean
    End Interface

    ' mshtml.IHTMLDocument, the base of IHTMLDocument2
    <ComImport()>
    <Guid("626FC520-A41E-11CF-A731-00A0C9082637")>
    <TypeIdentifier()>
    Public Interface IHTMLDocument
        ''' <summary>
        ''' Late-bound entry to the page's script, through which its functions can be called.
        ''' </summary>
        <DispId(1001)>
        ReadOnly Property Script As <MarshalAs(UnmanagedType.IDispatch)> Object
    End Interface
End Namespace
