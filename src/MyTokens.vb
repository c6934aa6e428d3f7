' Fills tokens in content by calling a public static method found by reflection on a type loaded
' by name. Whether that lookup succeeded, and the MethodInfo it found, are cached in
' HttpRuntime.Cache. The lookup runs under a lock on the TokenReplace type, and later calls read
' the cached flag instead. On success the cached method is invoked with the content, current user,
' debug flag and module. Otherwise the content is returned as it is or passed to the built-in
' TokenReplace, depending on bRevertToDnn.
Imports DotNetNuke.Common
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Framework.Reflection
Imports DotNetNuke.Framework
Imports DotNetNuke.Services.Tokens
Imports System.Reflection
Imports System.Web
Imports Localization

Public Class MyTokens
    Public Shared Function Tokenize(strContent As String, modInfo As ModuleInfo, forceDebug As Boolean, bRevertToDnn As Boolean) As String

        Dim cacheKeyHasTokens As String = StringTable.Text33()
        Dim cacheKeyTokenReplaceMethod As String = StringTable.Text34()
        ' Text35 marks the lookup as failed and Text37 marks it as succeeded; only these two
        ' values are compared below.
        Dim hasTokens As String = StringTable.Text35()
        Dim tokenizeMethod As MethodInfo = Nothing
        Dim bDebug As Boolean = forceDebug

        SyncLock GetType(TokenReplace)
            If HttpRuntime.Cache.Get(cacheKeyHasTokens) Is Nothing Then

                If HttpRuntime.Cache.Get(cacheKeyHasTokens) Is Nothing Then

                    Try
                        ' A failure to load the type or find the method, including the bare
                        ' exceptions thrown below, lands in the Catch and caches the failed flag,
                        ' so later calls skip the lookup.
                        Dim TokenReplaceType As Type = CreateType(StringTable.Text36(), True)

                        If TokenReplaceType Is Nothing Then
                            Throw New Exception()
                        End If

                        hasTokens = StringTable.Text37()

                        ' The target must be public, static and take exactly (String, UserInfo,
                        ' Boolean, ModuleInfo), the order of the argument array built when it is
                        ' invoked.
                        tokenizeMethod = TokenReplaceType.GetMethod(StringTable.Text38(), BindingFlags.Static Or BindingFlags.[Public], Nothing, CallingConventions.Any, New Type() {GetType(String), GetType(UserInfo), GetType(Boolean), GetType(ModuleInfo)}, Nothing)
                        If tokenizeMethod Is Nothing Then
                            Throw New Exception()
                        End If

                    Catch
                        hasTokens = StringTable.Text35()
                    End Try

                    HttpRuntime.Cache.Insert(cacheKeyHasTokens, hasTokens)
                    If hasTokens = StringTable.Text37() Then
                        ' The MethodInfo is cached under its own key, and only on success.
                        HttpRuntime.Cache.Insert(cacheKeyTokenReplaceMethod, tokenizeMethod)
                    End If
                End If
            End If
        End SyncLock

        hasTokens = CStr(HttpRuntime.Cache.Get(cacheKeyHasTokens))
        If hasTokens = StringTable.Text37() Then
            tokenizeMethod = CType(HttpRuntime.Cache.Get(cacheKeyTokenReplaceMethod), MethodInfo)
            ' If the method entry has left the cache while the flag stays, the flag is removed and
            ' the recursive call redoes the lookup.
            If tokenizeMethod Is Nothing Then
                HttpRuntime.Cache.Remove(cacheKeyHasTokens)
                Return Tokenize(strContent, modInfo, forceDebug, bRevertToDnn)
            End If
            Return CStr(tokenizeMethod.Invoke(Nothing, New Object() {strContent, UserController.Instance.GetCurrentUserInfo(), bDebug, modInfo}))
        Else
            If Not bRevertToDnn Then
                'we don't have to revert to DNN tokens 
                'so lets just return the string unparsed
                Return strContent

            Else
                'let's revert back to manual token parsing
                Dim tr As New TokenReplace
                tr.AccessingUser = UserController.Instance.GetCurrentUserInfo
                tr.DebugMessages = bDebug
                ' A Nothing module leaves TokenReplace's own ModuleInfo unchanged.
                If Not modInfo Is Nothing Then
                    tr.ModuleInfo = modInfo
                End If

                Return tr.ReplaceEnvironmentTokens(strContent)
            End If
        End If

    End Function

End Class
