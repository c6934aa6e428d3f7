' Stand-in for the module's hidden string table: it holds none of the hidden text; each member returns its own name.
Namespace Global.Localization
    ''' <summary>
    ''' Every member is Shared and takes no arguments, so callers write StringTable.TextN() without
    ''' an instance. Each call returns the same literal, with no lookup, culture or resource file
    ''' involved.
    ''' </summary>
    Public Class StringTable
        ''' <summary>
        ''' The text equals the member name, so a value such as "Text5" seen in output leads
        ''' straight back to the member that produced it.
        ''' </summary>
        Public Shared Function Text3() As String
            Return "Text3"
        End Function
        Public Shared Function Text4() As String
            Return "Text4"
        End Function
        Public Shared Function Text5() As String
            Return "Text5"
        End Function
        Public Shared Function Text6() As String
            Return "Text6"
        End Function
        Public Shared Function Text7() As String
            Return "Text7"
        End Function
        Public Shared Function Text8() As String
            Return "Text8"
        End Function
        Public Shared Function Text9() As String
            Return "Text9"
        End Function
        Public Shared Function Text10() As String
            Return "Text10"
        End Function
        Public Shared Function Text11() As String
            Return "Text11"
        End Function
        Public Shared Function Text12() As String
            Return "Text12"
        End Function
        Public Shared Function Text13() As String
            Return "Text13"
        End Function
        Public Shared Function Text14() As String
            Return "Text14"
        End Function
        Public Shared Function Text15() As String
            Return "Text15"
        End Function
        Public Shared Function Text16() As String
            Return "Text16"
        End Function
        Public Shared Function Text17() As String
            Return "Text17"
        End Function
        Public Shared Function Text18() As String
            Return "Text18"
        End Function
        Public Shared Function Text19() As String
            Return "Text19"
        End Function
        Public Shared Function Text20() As String
            Return "Text20"
        End Function
        Public Shared Function Text21() As String
            Return "Text21"
        End Function
        Public Shared Function Text22() As String
            Return "Text22"
        End Function
        Public Shared Function Text23() As String
            Return "Text23"
        End Function
        Public Shared Function Text24() As String
            Return "Text24"
        End Function
        Public Shared Function Text33() As String
            Return "Text33"
        End Function
        Public Shared Function Text34() As String
            Return "Text34"
        End Function
        Public Shared Function Text35() As String
            Return "Text35"
        End Function
        Public Shared Function Text36() As String
            Return "Text36"
        End Function
        Public Shared Function Text37() As String
            Return "Text37"
        End Function
        Public Shared Function Text38() As String
            Return "Text38"
        End Function
        ''' <summary>The report service proxy's default Url: its name as an absolute URI, which a proxy accepts.</summary>
        Public Shared Function Text242() As String
            ' A bare name such as "Text3" does not parse as an absolute Uri; new Uri throws
            ' UriFormatException for it. "urn:Text242" parses with scheme urn and path Text242, so
            ' this value alone carries a scheme prefix.
            Return "urn:Text242"
        End Function
        Public Shared Function Text346() As String
            Return "Text346"
        End Function
    End Class
End Namespace
