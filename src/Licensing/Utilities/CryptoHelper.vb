' Helpers for license checks and folder permission checks over module settings and permission
' entries. LicenseUtil scans settings dictionaries and collects the distinct license keys they
' name. For each key it derives setting names by TripleDES-encrypting through CryptoHelper, then
' decrypts and parses any stored dates and keeps the latest. The outcome is returned as a
' LicenseDates. FolderPaths normalizes slash-delimited paths and decides access by checking
' PermissionEntry items at the path and at each of its ancestors.
Imports MELVANIA.Modules.SSRS
#Region "Assemblies"
Imports System.Globalization
Imports System.Text
Imports System.Security.Cryptography
Imports Localization
#End Region

Namespace Global.Licensing.Utilities
Friend Class CryptoHelper

    ''' <summary>
    ''' Hashes the ASCII bytes of the text; characters outside ASCII encode as '?', so different
    ''' non-ASCII keys can hash alike. The 16-byte digest is used as a two-key TripleDES key.
    ''' </summary>
    Public Shared Function HashMd5(text As String) As Byte()
        Dim result As Byte()
        Using md5 As New MD5CryptoServiceProvider()
            result = md5.ComputeHash(Encoding.ASCII.GetBytes(text))
        End Using
        Return result
    End Function

    ''' <summary>
    ''' ECB mode with no IV and the provider's default padding is deterministic: the same text and
    ''' key always yield the same Base64 output. LicenseUtil depends on this to rebuild setting
    ''' names.
    ''' </summary>
    Public Shared Function EncryptTripleDes(text As String, key As String) As String
        Dim result As String
        Using deSP As New TripleDESCryptoServiceProvider()
            deSP.Key = HashMd5(key)
            deSP.Mode = CipherMode.ECB
            Dim bytes As Byte() = Encoding.ASCII.GetBytes(text)
            result = Convert.ToBase64String(deSP.CreateEncryptor().TransformFinalBlock(bytes, 0, bytes.Length))
        End Using
        Return result
    End Function

    ''' <summary>
    ''' A bad Base64 input, a wrong key or bad padding throws inside the Try. The exception is
    ''' caught, so callers never see it.
    ''' </summary>
    Public Shared Function DecryptTripleDes(cipherText As String, key As String) As String
        Dim result As String

        Try

            Using deSP As New TripleDESCryptoServiceProvider()
                deSP.Key = HashMd5(key)
                deSP.Mode = CipherMode.ECB

                Dim bytes As Byte() = Convert.FromBase64String(cipherText)
                result = Encoding.ASCII.GetString(deSP.CreateDecryptor().TransformFinalBlock(bytes, 0, bytes.Length))

            End Using
        Catch ex As Exception
            ' A failure yields the StringTable.Text2 value rather than an exception; callers must
            ' treat that value as "not decryptable".
            result = StringTable.Text2()
        End Try

        Return result

    End Function
End Class

''' <summary>
''' Result of BuildLicenseInfo. A license date overrides any trial date: both trial checks return
''' False whenever LicenseExpiry has a value. On a check date equal to the expiry, the date still
''' counts as within.
''' </summary>
Friend Class LicenseDates
    Public SelectedKey As String = StringTable.Text2()
    Public LicenseExpiry As Nullable(Of DateTime)
    Public TrialExpiry As Nullable(Of DateTime)

    Public Function IsWithinLicense(checkDate As DateTime) As Boolean
        ' Compare > 0 means checkDate is after the expiry, so a checkDate equal to LicenseExpiry
        ' counts as within the license.
        Return LicenseExpiry.HasValue AndAlso Not (DateTime.Compare(checkDate, LicenseExpiry.Value) > 0)
    End Function

    Public Function IsLicenseExpired(checkDate As DateTime) As Boolean
        Return LicenseExpiry.HasValue AndAlso DateTime.Compare(checkDate, LicenseExpiry.Value) > 0
    End Function

    Public Function IsWithinTrial(checkDate As DateTime) As Boolean
        ' Checks only the trial; when a license date exists, this returns False even if the trial
        ' has not ended.
        Return Not LicenseExpiry.HasValue AndAlso TrialExpiry.HasValue AndAlso Not (DateTime.Compare(checkDate, TrialExpiry.Value) > 0)
    End Function

    Public Function IsTrialExpired(checkDate As DateTime) As Boolean
        Return Not LicenseExpiry.HasValue AndAlso TrialExpiry.HasValue AndAlso DateTime.Compare(checkDate, TrialExpiry.Value) > 0
    End Function

    Public Function HasNoDates() As Boolean
        ' True when the settings produced neither a readable license date nor a readable trial
        ' date.
        Return Not LicenseExpiry.HasValue AndAlso Not TrialExpiry.HasValue
    End Function
End Class

Friend Class LicenseUtil
    Public Const DefaultDateSettingName As String = "ModuleDefaultDate"
    Public Const DateFormat As String = "MM/dd/yyyy"

    Public Shared Function AppendEncryptKey(text As String) As String
        Return text & RSCommon.AppEncryptKey
    End Function

    'Create a working key based on the given key
    Public Shared Function EncryptWithAppKey(key As String) As String
        ' The key serves as both plaintext and cipher key. Because encryption is deterministic,
        ' this yields a stable setting name under which that key's license date is stored.
        Return CryptoHelper.EncryptTripleDes(AppendEncryptKey(key), AppendEncryptKey(key))
    End Function

    Public Shared Function EncryptTrialSetting(key As String) As String
        ' Yields the stable setting name under which the trial date for this key is stored.
        Return CryptoHelper.EncryptTripleDes(RSCommon.AppTrialSetting, AppendEncryptKey(key))
    End Function

    Public Shared Function FormatDate(value As DateTime) As String
        ' Formatting uses the invariant culture so the stored text does not depend on the
        ' machine's locale; TryReadDate must parse with the same StringTable.Text25 format.
        Return value.ToString(StringTable.Text25(), CultureInfo.InvariantCulture)
    End Function

    Public Shared Function EncryptDate(value As DateTime, key As String) As String
        ' Must use the same key later passed to TryReadDate as et, or decryption will not yield a
        ' parseable date.
        Return CryptoHelper.EncryptTripleDes(FormatDate(value), AppendEncryptKey(key))
    End Function

    Public Shared Function TryReadDate(tet As String, et As String, ByRef dte As DateTime) As Boolean
        ' Returns False for a missing setting; otherwise it returns False when the decrypted text
        ' does not parse exactly in the StringTable.Text25 format.
        If [String].IsNullOrEmpty(tet) Then Return False
        Return DateTime.TryParseExact(CryptoHelper.DecryptTripleDes(tet, AppendEncryptKey(et)), StringTable.Text25(), CultureInfo.InvariantCulture, DateTimeStyles.None, dte)
    End Function

    ''' <summary>
    ''' First pass collects the distinct license keys, in first-seen order. Second pass tries every
    ''' key against every settings dictionary. The latest license date wins along with its key; the
    ''' latest trial date is kept separately. Example: module 1 holds a license date for key A and
    ''' module 2 a later one for key B, so LicenseExpiry gets B's date and SelectedKey becomes B.
    ''' </summary>
    Public Shared Function BuildLicenseInfo(allModuleSettings As IEnumerable(Of IDictionary)) As LicenseDates
        Dim allName As New List(Of [String])()
        Dim [final] As Nullable(Of DateTime) = Nothing
        For Each hub As IDictionary In allModuleSettings
            Dim settingKey As String = GetSettingValue(hub, StringTable.Text26())
            ' Dictionaries with no key setting, or a duplicate key, add nothing to the list.
            If settingKey <> StringTable.Text2() AndAlso Not allName.Contains(settingKey) Then
                allName.Add(settingKey)
            End If
        Next

        Dim hubName As New LicenseDates()
        ' With no readable dates at all, the first key found remains selected.
        If allName.Count > 0 Then hubName.SelectedKey = allName(0)
        Dim finalKey As [String] = StringTable.Text2()
        ' Reused for each parse; TryParseExact overwrites it on every call, so it is read only
        ' after a True result.
        Dim withKey As DateTime
        For Each key As [String] In allName

            Dim licenseKey As String = EncryptWithAppKey(key)
            Dim finalTrialKey As String = EncryptTrialSetting(key)
            For Each item As IDictionary In allModuleSettings
                If TryReadDate(GetSettingValue(item, licenseKey), key, withKey) Then
                    ' Only a strictly later date replaces the current one, so on a tie the key
                    ' reached first is kept.
                    If Not hubName.LicenseExpiry.HasValue OrElse DateTime.Compare(withKey, hubName.LicenseExpiry.Value) > 0 Then
                        hubName.LicenseExpiry = New Nullable(Of DateTime)(withKey)
                        hubName.SelectedKey = key
                    End If
                End If
                If TryReadDate(GetSettingValue(item, finalTrialKey), key, withKey) Then
                    If Not [final].HasValue OrElse DateTime.Compare(withKey, [final].Value) > 0 Then
                        [final] = New Nullable(Of DateTime)(withKey)
                        finalKey = key
                    End If
                End If
            Next
        Next
        ' A trial date is applied only when no license date was read for any key; the key of the
        ' latest trial then becomes selected.
        If Not hubName.LicenseExpiry.HasValue AndAlso [final].HasValue Then
            hubName.TrialExpiry = [final]
            hubName.SelectedKey = finalKey
        End If

        Return hubName

    End Function

    Public Shared Function IsLocalDomain(hostSponsor As String) As Boolean
        If [String].IsNullOrEmpty(hostSponsor) Then Return False

        ' Trimming, dropping one trailing dot and lowercasing make forms such as a padded or
        ' dot-terminated host compare equal.
        Dim host As String = hostSponsor.Trim().TrimEnd("."c).ToLowerInvariant()
        Dim hostArray As String() = { _
         StringTable.Text27(), _
         StringTable.Text28(), _
         StringTable.Text29()}

        For Each hostText As String In hostArray
            ' A host matches when it equals a listed name exactly, or when it ends with
            ' StringTable.Text30 followed by that name.
            If host = hostText OrElse host.EndsWith(StringTable.Text30() & hostText, StringComparison.Ordinal) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the StringTable.Text2 value for a null dictionary, an absent key or a null value, so
    ''' callers compare against one sentinel.
    ''' </summary>
    Private Shared Function GetSettingValue(allModuleSettings As IDictionary, key As String) As String
        If allModuleSettings Is Nothing OrElse Not allModuleSettings.Contains(key) Then
            Return StringTable.Text2()
        End If

        Dim result As Object = allModuleSettings(key)

        If result Is Nothing Then
            Return StringTable.Text2()
        Else
            Return result.ToString()
        End If

    End Function
End Class

Friend Structure PermissionEntry
    Public Path As [String]
    Public Name As [String]
    Public Level As Integer

    Public Sub New(entryPath As [String], entryName As [String], entryLevel As Integer)
        Path = entryPath
        Name = entryName
        Level = entryLevel
    End Sub

End Structure

Friend Class FolderPaths

    Private Const FolderType As String = "Folder"

    'compare two paths, case insensitive
    Private Shared Function PathsEqual(first As [String], second As [String]) As Boolean
        Return [String].Equals(NormalizePath(first), NormalizePath(second), System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Trims whitespace and trailing slashes, but a single-character value is left as is. Example:
    ''' " /Reports/ " becomes "/Reports". A value that ends up equal to StringTable.Text2 is
    ''' replaced by StringTable.Text31.
    ''' </summary>
    Public Shared Function NormalizePath(value As [String]) As [String]
        If value Is Nothing Then
            Return StringTable.Text2()
        End If
        Dim result As [String] = value.Trim()
        If result.Length > 1 Then
            result = result.TrimEnd("/"c)
        End If
        If result = StringTable.Text2() Then
            result = StringTable.Text31()
        End If
        Return result
    End Function

    ''' <summary>
    ''' Blank inputs are never under anything. Otherwise the sub path must start with
    ''' StringTable.Text31, then matches a root of Text31, an equal path ignoring case, or any path
    ''' below root &amp; Text31.
    ''' </summary>
    Public Shared Function IsUnderPath(subPath As String, rootPath As String) As Boolean
        If [String].IsNullOrWhiteSpace(subPath) OrElse [String].IsNullOrWhiteSpace(rootPath) Then
            Return False
        End If

        Dim fullSub As String = NormalizePath(subPath)
        Dim fullRoot As String = NormalizePath(rootPath)

        'part one compare: the sub folder must start at the root.
        If Not fullSub.StartsWith(StringTable.Text31(), System.StringComparison.Ordinal) Then
            Return False
        End If

        'First: Root folder, so just return true
        If fullRoot = StringTable.Text31() Then Return True
        'Second: the sub folder and root folder are identical
        If [String].Equals(fullSub, fullRoot, System.StringComparison.OrdinalIgnoreCase) Then Return True

        'Third: the sub folder is an item below the root folder
        Return fullSub.StartsWith(fullRoot & StringTable.Text31(), System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Walks up by cutting at the last slash. Example: "/A/B/C" gives "/A/B" then "/A". The loop
    ''' stops at index 0, so the top level is excluded, and a path without any slash yields an empty
    ''' list.
    ''' </summary>
    Public Shared Function GetParentPaths(value As [String]) As List(Of [String])
        Dim result As New List(Of [String])()
        Dim path As [String] = NormalizePath(value)
        Dim index As Integer = path.LastIndexOf("/"c)
        While index > 0
            path = path.Substring(0, index)
            result.Add(path)
            index = path.LastIndexOf("/"c)
        End While
        Return result

    End Function

    Private Shared Function HasEntry(entries As IEnumerable(Of PermissionEntry), path As String, name As [String]) As Boolean
        For Each item As PermissionEntry In entries
            ' Names compare case-sensitively and paths case-insensitively after normalization.
            If item.Name = name AndAlso PathsEqual(item.Path, path) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Shared Function HasEntryAtLevel(entries As IEnumerable(Of PermissionEntry), path As String, name As String, level As Integer) As Boolean
        For Each item As PermissionEntry In entries
            If item.Name = name AndAlso
               item.Level = level AndAlso
               PathsEqual(item.Path, path) Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' First, when requireLevel is set or the name already has an entry on the path, that entry
    ''' must exist at the requested level. Then each ancestor carrying a StringTable.Text32 entry
    ''' must carry one at the same level. Example: with requireLevel False and no entries at all,
    ''' access is granted.
    ''' </summary>
    Public Shared Function HasFolderAccess(entries As IEnumerable(Of PermissionEntry), path As String, name As String, level As Integer, requireLevel As Boolean) As Boolean

        ' If the path is empty nothing else matters.
        If [String].IsNullOrWhiteSpace(path) Then Return False

        If entries Is Nothing Then
            ' A null entry list is treated as empty, so the checks below run without null tests.
            entries = New List(Of PermissionEntry)()
        End If

        If requireLevel OrElse HasEntry(entries, path, name) Then
            If Not HasEntryAtLevel(entries, path, name, level) Then Return False
        End If

        Dim folders As List(Of [String]) = GetParentPaths(path)

        For Each item As String In folders
            If HasEntry(entries, item, StringTable.Text32()) AndAlso Not HasEntryAtLevel(entries, item, StringTable.Text32(), level) Then Return False
        Next
        Return True

    End Function

End Class
End Namespace
