' Adds jQuery and, when asked, jQuery UI to a Web Forms page, picking by the major version of the
' installed framework whether to write the script elements itself or ask types found by reflection
' to register them. TryGetFrameworkVersion reads that version from the assembly defining
' DotNetNuke.Common.Globals, and InjectjQueryLibary branches on its major number, handling jQuery
' first and then the UI script. The reflection route tries a library-by-field call and then a
' parameterless fallback, swallowing every failure so the page still renders. Every type, member,
' attribute and URL name comes from StringTable.
#Region " Assembly "

Imports DotNetNuke
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Localization

#End Region

Namespace My
    Partial Friend Class MyApplication
    End Class
End Namespace

Public Class Injector

    ''' <summary>
    ''' Needs page.Header, which is Nothing without a server-side head element; then the own-script
    ''' path throws NullReferenceException.
    ''' </summary>
    Public Shared Sub InjectjQueryLibary(ByVal page As Page, ByVal includejQueryUI As Boolean, ByVal uncompressed As Boolean, ByVal useSSL As Boolean)

        ' Get the version of the installed framework, since each version handles jQuery differently.

        Dim version As Integer = Nothing
        Dim minorVersion As Integer = Nothing
        Dim buildVersion As Integer = Nothing
        Dim revisionVersion As Integer = Nothing

        ' The ByRef order is version, minor, revision, build; when no version is found all four
        ' stay 0, so every version >= 7 test below is False.
        Dim versionFound As Boolean = Injector.TryGetFrameworkVersion(version, minorVersion, revisionVersion, buildVersion)

        Dim bUseSystem As Boolean = False
        Dim bSkipUI As Boolean = False

        If (versionFound) Then

            ' Major 4 writes both scripts itself, 5 leaves jQuery to the reflection path but
            ' writes the UI script itself, and any other major leaves both to reflection.
            Select Case version
                Case 4
                    bUseSystem = True
                    bSkipUI = True
                Case 5
                    bUseSystem = False
                    bSkipUI = True
                Case Else
                    bUseSystem = False
                    bSkipUI = False
            End Select

        Else ' Unknown version ... get it all.
            ' bSkipUI keeps False here, so an unknown version writes jQuery itself yet asks
            ' reflection for the UI script, and only through the fallback since version is 0.
            bUseSystem = True
        End If

        ' If enabled, insert jQuery library into page
        Dim scriptfile As String

        ' The branches pick among Text3 to Text6 by uncompressed and useSSL; for example,
        ' uncompressed without SSL gives Text4.
        If bUseSystem Then
            scriptfile = Nothing
            If uncompressed Then
                If useSSL Then
                    scriptfile = StringTable.Text3()
                Else
                    scriptfile = StringTable.Text4()
                End If
            Else
                If useSSL Then
                    scriptfile = StringTable.Text5()
                Else
                    scriptfile = StringTable.Text6()
                End If
            End If

            ' The same Text7 value is the lookup key here and the ID set below, so a second call
            ' finds the first block and adds neither block again.
            If page.Header.FindControl(StringTable.Text7()) Is Nothing Then  'Only include script once on the page

                Dim scriptBlock As New HtmlGenericControl(StringTable.Text8())
                scriptBlock.Attributes.Add(StringTable.Text9(), scriptfile)
                scriptBlock.Attributes.Add(StringTable.Text10(), StringTable.Text11())
                scriptBlock.ID = StringTable.Text7()
                page.Header.Controls.Add(scriptBlock)

                ' Added right after the library block and only together with it, so its inline
                ' text always follows the library in the head.
                Dim noConflictBlock As New HtmlGenericControl(StringTable.Text8())
                noConflictBlock.InnerText = StringTable.Text12()
                noConflictBlock.Attributes.Add(StringTable.Text10(), StringTable.Text11())
                page.Header.Controls.Add(noConflictBlock)
            End If
        Else ' Let DNN manage the jQuery thing on its own.

            Dim bDnnHandled As Boolean = False

            ' Majors below 7 go straight to the fallback.
            If (version >= 7) Then ' This API function only exists in DNN 7.0 and above.
                Try

                    Dim objJavaScriptType As Type = Type.GetType(StringTable.Text13())
                    If Not objJavaScriptType Is Nothing Then

                        Dim typJavaScriptVersionType As Type = Type.GetType(StringTable.Text14())
                        If Not typJavaScriptVersionType Is Nothing Then

                            ' Get the JavaScript library to retrieve - returns Nothing if library not found
                            Dim objJavaScriptLibraryInfo As FieldInfo = typJavaScriptVersionType.GetField(StringTable.Text15(), BindingFlags.[Public] Or BindingFlags.[Static])

                            ' Only if the JavaScript library was found
                            If Not objJavaScriptLibraryInfo Is Nothing Then

                                ' The field is static, so GetValue takes Nothing, and its value
                                ' becomes the only argument to the Text16 method.
                                Dim objJavaScriptLibraryName As Object = objJavaScriptLibraryInfo.GetValue(Nothing)

                                objJavaScriptType.InvokeMember(StringTable.Text16(), BindingFlags.[Public] Or BindingFlags.[Static] Or BindingFlags.InvokeMethod, Nothing, Nothing, New Object() {objJavaScriptLibraryName})

                                ' Set only after the invoke returns; any exception in this block
                                ' is swallowed and leaves it False, so the fallback still runs.
                                bDnnHandled = True

                            End If
                        End If
                    End If
                Catch ex As Exception ' We don't need to do anything.

                End Try
            End If

            If Not bDnnHandled Then

                Try
                    Dim objJavaScriptType As Type = Type.GetType(StringTable.Text17())
                    If ((Not objJavaScriptType Is Nothing)) Then
                        ' Check and invoke the object
                        Dim mReg As MethodInfo = objJavaScriptType.GetMethod(StringTable.Text16(), BindingFlags.[Public] Or BindingFlags.[Static])
                        ' GetMethod throws AmbiguousMatchException when several overloads share
                        ' the name; the Catch swallows that as well, so nothing is registered and
                        ' no error shows.
                        If Not mReg Is Nothing Then
                            ' Invoked with no arguments, so only a parameterless overload can
                            ' succeed; a failure here also ends silently.
                            objJavaScriptType.InvokeMember(StringTable.Text16(), BindingFlags.[Public] Or BindingFlags.[Static] Or BindingFlags.InvokeMethod, Nothing, objJavaScriptType, Nothing)
                        End If

                    End If

                Catch ex As Exception ' We don't need to do anything.

                End Try

            End If

        End If

        ' The UI step mirrors the jQuery step with other names: it writes its own script when
        ' bSkipUI is True and uses reflection otherwise.
        If includejQueryUI Then

            If bSkipUI Then
                scriptfile = Nothing
                If uncompressed Then
                    If useSSL Then
                        scriptfile = StringTable.Text18()
                    Else
                        scriptfile = StringTable.Text19()
                    End If
                Else
                    If useSSL Then
                        scriptfile = StringTable.Text20()
                    Else
                        scriptfile = StringTable.Text21()
                    End If
                End If

                ' Text22 is the include key; ClientScript registers a key once per page type, so a
                ' repeated call adds no second include.
                page.ClientScript.RegisterClientScriptInclude(StringTable.Text22(), scriptfile)
            Else
                Dim bDnnHandled As Boolean = False

                If (version >= 7) Then ' This API function only exists in DNN 7.0 and above.
                    Try

                        Dim objJavaScriptType As Type = Type.GetType(StringTable.Text13())
                        If Not objJavaScriptType Is Nothing Then

                            Dim typJavaScriptVersionType As Type = Type.GetType(StringTable.Text14())
                            If Not typJavaScriptVersionType Is Nothing Then

                                ' Get the JavaScript library to retrieve - returns Nothing if library not found
                                Dim objJavaScriptLibraryInfo As FieldInfo = typJavaScriptVersionType.GetField(StringTable.Text23(), BindingFlags.[Public] Or BindingFlags.[Static])

                                ' Only if the JavaScript library was found
                                If Not objJavaScriptLibraryInfo Is Nothing Then

                                    ' Same as the jQuery path but read from the Text23 field; its
                                    ' fallback calls Text24 instead of Text16.
                                    Dim objJavaScriptLibraryName As Object = objJavaScriptLibraryInfo.GetValue(Nothing)

                                    objJavaScriptType.InvokeMember(StringTable.Text16(), BindingFlags.[Public] Or BindingFlags.[Static] Or BindingFlags.InvokeMethod, Nothing, Nothing, New Object() {objJavaScriptLibraryName})

                                    bDnnHandled = True

                                End If
                            End If
                        End If
                    Catch ex As Exception ' We don't need to do anything.
                    End Try
                End If

                If Not bDnnHandled Then
                    Try
                        Dim objJavaScriptType As Type = Type.GetType(StringTable.Text17())
                        If ((Not objJavaScriptType Is Nothing)) Then
                            ' Check and invoke the object
                            Dim mReg As MethodInfo = objJavaScriptType.GetMethod(StringTable.Text24(), BindingFlags.[Public] Or BindingFlags.[Static])
                            If Not mReg Is Nothing Then
                                objJavaScriptType.InvokeMember(StringTable.Text24(), BindingFlags.[Public] Or BindingFlags.[Static] Or BindingFlags.InvokeMethod, Nothing, objJavaScriptType, Nothing)
                            End If

                        End If

                    Catch ex As Exception ' We don't need to do anything.
                    End Try
                End If ' If we need to add it ourselves.

            End If

        End If ' Are we adding JQuery UI?

    End Sub

    Friend Shared Function TryGetFrameworkVersion( _
       ByRef version As Integer, _
       ByRef minorVersion As Integer, _
       ByRef revision As Integer, _
       ByRef buildNumber As Integer _
     ) As Boolean

        Dim dnnVersion As Version = _
           [Assembly].GetAssembly(GetType(DotNetNuke.Common.Globals)).GetName().Version

        If (dnnVersion IsNot Nothing) Then
            version = dnnVersion.Major
            minorVersion = dnnVersion.Minor
            buildNumber = dnnVersion.Build
            revision = dnnVersion.Revision
            Return True
        Else
            version = 0
            minorVersion = 0
            buildNumber = 0
            revision = 0
            Return False
        End If
    End Function

End Class
