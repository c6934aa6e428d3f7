' Converts between a report server base address and its SOAP endpoint address. GetReportServer
' strips a trailing .asmx segment, and GetReportService appends one, choosing the file name from
' the version string. Each returns the input unchanged when it is already in the target form.
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Common

Public Class ReportServerURI

    Public Function GetReportServer(ByVal uriIn As Uri) As Uri
        Dim uriOut As Uri = uriIn
        Dim isASMX As Boolean = False
        ' The test is case-sensitive and looks only at the last path segment, so ".ASMX" is not
        ' detected.
        If uriIn.Segments(uriIn.Segments.Length - 1).Contains(".asmx") Then isASMX = True

        If isASMX Then
            ' Rebuilds scheme and authority plus every segment but the last. Example: segments
            ' "/", "ReportServer/" and "ReportService2005.asmx" yield authority +
            ' "/ReportServer/". Any query or fragment is dropped.
            Dim retVal As String = uriIn.GetLeftPart(UriPartial.Authority)
            For i As Integer = 0 To uriIn.Segments.Length - 2
                retVal += uriIn.Segments(i)
            Next
            uriOut = New Uri(retVal)
        End If
        Return uriOut
    End Function

    Public Function GetReportService(ByVal uriIn As Uri, Optional ByVal strVersion As String = "") As Uri
        Dim uriOut As Uri = uriIn
        Dim isASMX As Boolean = False
        If uriIn.Segments(uriIn.Segments.Length - 1).Contains(".asmx") Then isASMX = True

        If isASMX = False Then
            ' Only the exact string "RS2005" picks reportservice.asmx. Any other value, including
            ' the empty default, picks reportservice2005.asmx, and a slash is added only when the
            ' address does not already end in one.
            If strVersion = "RS2005" Then
                If uriIn.ToString.Substring(uriIn.ToString.Length - 1, 1) = "/" Then
                    uriOut = New Uri(uriIn.ToString + "reportservice.asmx")
                Else
                    uriOut = New Uri(uriIn.ToString + "/reportservice.asmx")
                End If
            Else
                If uriIn.ToString.Substring(uriIn.ToString.Length - 1, 1) = "/" Then
                    uriOut = New Uri(uriIn.ToString + "reportservice2005.asmx")
                Else
                    uriOut = New Uri(uriIn.ToString + "/reportservice2005.asmx")
                End If
            End If
        End If
        Return uriOut
    End Function
End Class
