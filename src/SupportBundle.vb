''' <summary>
''' Builds diagnostic text: quoted comma-separated access-rule rows for one or more folders and all
''' their subfolders, plus recursive file listings of the game's data and mods directories.
''' GetFolderPermissions clears a shared StringBuilder, then for each root reads its rules and walks
''' its children. Each rule becomes one row of path, account, account type, inheritance, inherited
''' flag, allow or deny, rights and owner. Account types come from the domain part of the identity,
''' with a cached directory lookup for accounts in the user's own domain. Because the builder and
''' cache are instance fields, calls on one instance must not overlap.
''' </summary>
Public Class SupportBundle
    ''' <summary>
    ''' Holds the type found for each domain account name, compared case-insensitively, for the
    ''' instance's lifetime, so an identity repeated across many folders costs one directory lookup.
    ''' </summary>
    Private ReadOnly accountTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Collects rows for the current GetFolderPermissions call; AppendPermission writes here and
    ''' that method clears it first.
    ''' </summary>
    Private ReadOnly permissionResults As New Text.StringBuilder()

    Public Function GetFolderPermissions(installPath As String) As String
        permissionResults.Clear()

        ' Several roots may be separated by semicolons; blank entries, as between ;;, are skipped.
        ' A missing root throws out of ReadPermissions uncaught, unlike a failing subfolder.
        For Each folderPath In installPath.Split(";"c)
            If Not String.IsNullOrWhiteSpace(folderPath) Then
                ReadPermissions(folderPath)
                ReadChildPermissions(folderPath)
            End If
        Next

        Return permissionResults.ToString
    End Function

    Private Sub ReadPermissions(folderPath As String)
        Dim folderInfo As New IO.DirectoryInfo(folderPath)

        If Not folderInfo.Exists Then Throw New IO.DirectoryNotFoundException($"Folder not found: {folderPath}")

        Dim accessControl = folderInfo.GetAccessControl()
        ' Includes explicit and inherited rules, with identities translated to account names where
        ' possible; one that cannot be translated stays a SID string, which ResolveIdentity
        ' recognises by its S- prefix.
        Dim rules = accessControl.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
        ' The owner is read once per folder and repeated on each of that folder's rows.
        Dim owner = GetOwner(accessControl)

        For Each record In rules
            Dim accessRule = DirectCast(record, Security.AccessControl.FileSystemAccessRule)
            Dim identity = accessRule.IdentityReference.ToString()
            Dim accountName As String = Nothing
            Dim accountType As String = Nothing

            ResolveIdentity(identity, accountName, accountType)
            AppendPermission(folderInfo.FullName, accountName, accountType, accessRule.InheritanceFlags.ToString(), accessRule.IsInherited.ToString(), accessRule.AccessControlType.ToString(), accessRule.FileSystemRights.ToString(), owner)
        Next
    End Sub

    Private Shared Function GetOwner(folderSecurity As Security.AccessControl.DirectorySecurity) As String
        ' A failed owner lookup is reported as unknown instead of stopping the folder's rows.
        Try
            Return folderSecurity.GetOwner(GetType(Security.Principal.NTAccount)).ToString()
        Catch
            Return "unknown"
        End Try
    End Function

    Private Sub ResolveIdentity(identity As String, ByRef accountName As String, ByRef accountType As String)
        ' An untranslated SID keeps its raw string as the name and gets the type Unknown.
        If identity.StartsWith("S-", StringComparison.OrdinalIgnoreCase) Then
            accountName = identity
            accountType = "Unknown"
            Return
        End If

        Dim identityParts = identity.Split("\"c)

        ' A name with no backslash, such as Everyone, is used whole as both name and type.
        If identityParts.Length < 2 Then
            accountName = identity
            accountType = identity
            Return
        End If

        Dim domainOrHost = identityParts(0)
        accountName = identityParts(1)

        ' Cases are tested in order, so a well-known authority wins over the machine name, and the
        ' machine name wins over the user's domain when they are equal. For example, NT
        ' AUTHORITY\SYSTEM gives name SYSTEM and type NT AUTHORITY, while HOST\admin on machine
        ' HOST gives type Local.
        Select Case domainOrHost.ToUpperInvariant()
            Case "BUILTIN", "CREATOR OWNER", "EVERYONE", "NT AUTHORITY"
                accountType = domainOrHost
            Case Environment.MachineName.ToUpperInvariant()
                accountType = "Local"
            Case Environment.UserDomainName.ToUpperInvariant()
                accountType = GetDirectoryAccountType(accountName, domainOrHost)
            Case Else
                ' Any other domain is reported by its own name.
                accountType = domainOrHost
        End Select
    End Sub

    Private Function GetDirectoryAccountType(accountName As String, fallback As String) As String
        Dim cachedType As String = Nothing

        If accountTypes.TryGetValue(accountName, cachedType) Then
            Return cachedType
        End If

        Dim result As String = Nothing

        Try
            Using searcher As New DirectoryServices.DirectorySearcher()
                ' The name is escaped so characters such as *, ( or ) in it match literally
                ' instead of changing the filter.
                searcher.Filter = $"(&(SAMAccountName={EscapeLdapFilterValue(accountName)}))"

                Dim found = searcher.FindOne

                ' A search with no match returns the fallback without caching it, so that name is
                ' searched again next time; a search that throws caches the fallback instead.
                If found Is Nothing Then
                    Return fallback
                End If

                Using entry = found.GetDirectoryEntry()
                    ' The directory object's schema class, such as user or group, becomes the
                    ' type.
                    result = entry.SchemaClassName
                End Using
            End Using
        Catch
            result = fallback
        End Try

        accountTypes(accountName) = result

        Return result
    End Function

    Private Shared Function EscapeLdapFilterValue(value As String) As String
        If value Is Nothing Then Return ""
        ' The backslash is replaced first so the backslashes added by later replacements are not
        ' escaped again; for example, a*b becomes a\2ab.
        Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
    End Function

    Private Sub ReadChildPermissions(folderPath As String)
        ' Walks depth-first. A failure on a child, such as access denied, becomes a row with the
        ' message and source in the name and type columns, that child's subtree is skipped, and
        ' its siblings continue.
        For Each childFolderPath In IO.Directory.GetDirectories(folderPath)
            Try
                ReadPermissions(childFolderPath)
                ReadChildPermissions(childFolderPath)
            Catch ex As Exception
                AppendPermission(childFolderPath, $"Message: {ex.Message}", $"Source: {ex.Source}", "", "", "", "", "")
            End Try
        Next
    End Sub

    Private Sub AppendPermission(folderPath As String, accountName As String, accountType As String, inheritance As String, isInherited As String, accessControlType As String, rights As String, owner As String)
        Dim values As String() = {folderPath, accountName, accountType, inheritance, isInherited, accessControlType, rights, owner}

        ' Every field is quoted, so commas inside paths or in rights lists such as ReadAndExecute,
        ' Synchronize do not split columns.
        permissionResults.AppendLine(String.Join(",", values.Select(Function(value) Csv(value))))

        ' Processes pending window messages after each row so the interface stays responsive
        ' during a long walk.
        Application.DoEvents()
    End Sub

    Private Shared Function Csv(value As String) As String
        ' Doubles embedded quotes and wraps the value in quotes; null becomes an empty quoted
        ' field. For example, a"b becomes "a""b".
        Return """" & (If(value, "")).Replace("""", """""") & """"
    End Function

    Friend Function GetDataDirectoryContents(gamePath As String) As String
        Return GetDirectoryContents(IO.Path.Combine(gamePath, "data"))
    End Function

    Friend Function GetModDirectoryContents(gamePath As String) As String
        Return GetDirectoryContents(GamePaths.ModsDirectory(gamePath))
    End Function

    Private Shared Function GetDirectoryContents(directoryPath As String) As String
        Try
            ' Lists every file in all subfolders, one full path per line. Any failure, such as a
            ' missing folder, is returned as text instead of thrown, so the bundle can still be
            ' assembled.
            Return String.Join(vbCrLf, IO.Directory.GetFiles(directoryPath, "*.*", IO.SearchOption.AllDirectories))
        Catch ex As Exception
            Return "Unable to enumerate directory: " & ex.Message
        End Try
    End Function
End Class
