Imports Tortenix.Core
Imports System.ComponentModel

Partial Public Class ZendevioContactModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Values are single bits, so several roles combine with Or into the Integer ZendevioRole.
    ''' For example, Administrator plus Translator is 5.
    ''' </summary>
    Public Enum ZendevioRoleEnum As Integer
        <Description("None")>
        None = 0
        <Description("Administrator")>
        Administrator = 1
        <Description("Moderator")>
        Moderator = 2
        <Description("Translator")>
        Translator = 4
        <Description("Organisation")>
        Organisation = 8192
    End Enum

    ''' <summary>
    ''' Each language is a separate bit, combined with Or into ZendevioLanguage. French plus
    ''' German is 6. A new language needs an unused bit, such as 131072.
    ''' </summary>
    Public Enum ZendevioLanguageEnum As Integer
        <Description("None")>
        None = 0
        <Description("Spanish")>
        Spanish = 1
        <Description("French")>
        French = 2
        <Description("German")>
        German = 4
        <Description("Danish")>
        Danish = 16
        <Description("Dutch")>
        Dutch = 32
        <Description("Estonian")>
        Estonian = 64
        <Description("Finnish")>
        Finnish = 128
        <Description("Hindi")>
        Hindi = 256
        <Description("Icelandic")>
        Icelandic = 512
        <Description("Italian")>
        Italian = 1024
        <Description("Japanese")>
        Japanese = 2048
        <Description("Norwegian")>
        Norwegian = 4096
        <Description("Punjabi")>
        Punjabi = 8192
        <Description("Russian")>
        Russian = 16384
        <Description("Swedish")>
        Swedish = 32768
        <Description("Welsh")>
        Welsh = 65536
        ''' <summary>
        ''' Chinese sits last but holds bit 8, so it fills the gap between German and Danish.
        ''' </summary>
        <Description("Chinese")>
        Chinese = 8
    End Enum

End Class
