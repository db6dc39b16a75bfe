Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

''' <summary>
''' Rights on folders: for the standard users (BUILTIN\Users) and for the user who runs the program.
''' One copy for 017 TCSysInfo, 021 ExInstApp and 038 TripCon, which reference ExInstApp for it.
''' Where the platform keeps no Windows ACLs (Mono on Linux), a folder counts as writable when a
''' file can be created in it, and no rights are set.
''' </summary>
Public Module m_UserFileAccessRights

    Public Class UserFileAccessRights

        ''' <summary>
        ''' True when the rule allows the standard users to write.
        ''' </summary>
        Public Shared Function WriteAccess(ByVal Rule As FileSystemAccessRule) As Boolean
            Return Rule.AccessControlType = AccessControlType.Allow AndAlso _
                (Rule.FileSystemRights And FileSystemRights.WriteData) = FileSystemRights.WriteData AndAlso _
                IsIdentity(Rule.IdentityReference, New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing))
        End Function

        ''' <summary>
        ''' True when a rule of the folder allows the standard users to write.
        ''' </summary>
        Public Shared Function WriteAccess(ByVal Path As String) As Boolean
            Try
                For Each rule As FileSystemAccessRule In New DirectoryInfo(Path).GetAccessControl().GetAccessRules(True, True, GetType(SecurityIdentifier))
                    If WriteAccess(rule) Then Return True
                Next
            Catch ex As PlatformNotSupportedException
                Return CanCreateFile(Path)
            Catch ex As Exception
            End Try
            Return False
        End Function

        ''' <summary>
        ''' True when the rules of the folder allow the current user (or one of his groups) all the
        ''' rights asked for and deny none of them.
        ''' </summary>
        Public Shared Function IdentityHasAccess(ByVal Directory As DirectoryInfo, ByVal Rights As FileSystemRights) As Boolean
            Try
                Dim identity As WindowsIdentity = WindowsIdentity.GetCurrent()
                Dim allowed As FileSystemRights = 0
                Dim denied As FileSystemRights = 0
                For Each rule As FileSystemAccessRule In Directory.GetAccessControl().GetAccessRules(True, True, GetType(SecurityIdentifier))
                    If rule.IdentityReference.Equals(identity.User) OrElse identity.Groups.Contains(rule.IdentityReference) Then
                        If rule.AccessControlType = AccessControlType.Allow Then
                            allowed = allowed Or rule.FileSystemRights
                        Else
                            denied = denied Or rule.FileSystemRights
                        End If
                    End If
                Next
                Return (allowed And Rights) = Rights AndAlso (denied And Rights) = 0
            Catch ex As PlatformNotSupportedException
                Return CanCreateFile(Directory.FullName)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shared Function IdentityHasWriteAccess(ByVal Path As String) As Boolean
            Return IdentityHasAccess(New DirectoryInfo(Path), FileSystemRights.Write)
        End Function

        ''' <summary>
        ''' Allows the given well-known group to change the folder, its subfolders and files. True when
        ''' the rule was set.
        ''' </summary>
        Public Shared Function SetWriteAccess(ByVal Path As String, ByVal Sid As WellKnownSidType) As Boolean
            Try
                Dim d As New DirectoryInfo(Path)
                Dim security As DirectorySecurity = d.GetAccessControl()
                security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(Sid, Nothing), FileSystemRights.Modify, _
                    InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
                d.SetAccessControl(security)
                Return True
            Catch ex As PlatformNotSupportedException
                Return CanCreateFile(Path)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Shared Function IsIdentity(ByVal Identity As IdentityReference, ByVal Sid As SecurityIdentifier) As Boolean
            Try
                Return Identity.Translate(GetType(SecurityIdentifier)).Equals(Sid)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Shared Function CanCreateFile(ByVal Folder As String) As Boolean
            Try
                Using New FileStream(System.IO.Path.Combine(Folder, System.IO.Path.GetRandomFileName()), FileMode.CreateNew, FileAccess.Write, FileShare.None, 1, FileOptions.DeleteOnClose)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Module
