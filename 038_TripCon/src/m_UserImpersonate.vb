' Impersonates another Windows account on the calling thread through advapi32 LogonUser, keeping
' the impersonation context in a module field until LogoffUser reverts it. LogonUser and
' LogoffUser are meant to be called as a pair. The module also reports the current identity's name
' and whether it is in the Administrators role.
Imports System.Runtime.InteropServices
Imports System.Security.Principal

Module m_UserImpersonate
    'win32 pinvoke needed for impersonation
    Private Declare Function LogonUser Lib "advapi32.dll" ( _
     ByVal lpszUsername As String, _
     ByVal lpszDomain As String, _
     ByVal lpszPassword As String, _
     ByVal dwLogonType As Integer, _
     ByVal dwLogonProvider As Integer, _
     ByRef phToken As IntPtr) As Boolean

    Public Declare Function FormatMessage Lib "kernel32.dll" Alias "FormatMessage" _
     (ByVal dwFlags As Integer, ByRef lpSource As IntPtr, _
     ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, _
     ByRef lpBuffer As [String], ByVal nSize As Integer, _
     ByRef Arguments As IntPtr) As Integer

    Public Declare Function CloseHandle Lib "kernel32.dll" Alias "CloseHandle" _
    (ByVal handle As IntPtr) As Boolean

    Public Declare Function DuplicateToken Lib "advapi32.dll" Alias "DuplicateToken" (ByVal ExistingTokenHandle As IntPtr, ByVal SECURITY_IMPERSONATION_LEVEL As Int32, ByRef DuplicateTokenHandle As IntPtr) As Boolean

    ''' <summary>
    ''' Only the most recent impersonation context is kept here; LogoffUser undoes, disposes and
    ''' clears it.
    ''' </summary>
    Private impersonatedUser As WindowsImpersonationContext = Nothing


    ''' <summary>
    ''' Returns True once impersonation has started. Any exception is absorbed, and the function
    ''' then ends without a Return, giving False. The raw token handle is closed right after the
    ''' WindowsIdentity is built from it.
    ''' </summary>
    Friend Function LogonUser(ByVal Username As String, ByVal Password As String, Optional ByVal Domain As String = "") As Boolean
        Dim token As New IntPtr(0)
        Dim tokenDuplicate As New IntPtr(0)
        Dim tempWindowsIdentity As WindowsIdentity
        Dim newWindowsPrincipal As WindowsPrincipal
        Try
            token = IntPtr.Zero
            ' The API's Boolean result is not checked. A failed logon leaves the token at zero,
            ' and the WindowsIdentity constructor then throws, which leads to the False result.
            LogonUser(Username, Domain, Password, 2, 0, token)
            tempWindowsIdentity = New WindowsIdentity(token)
            If (Not token = IntPtr.Zero) Then
                CloseHandle(token)
            End If

            newWindowsPrincipal = New WindowsPrincipal(tempWindowsIdentity)
            impersonatedUser = tempWindowsIdentity.Impersonate()
            Return True

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Does nothing when no context is held. Otherwise Undo restores the thread's previous identity
    ''' before the context is disposed.
    ''' </summary>
    Friend Sub LogoffUser()
        If Not impersonatedUser Is Nothing Then
            impersonatedUser.Undo()
            impersonatedUser.Dispose()
            impersonatedUser = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Checks whatever identity is current, so during impersonation it tests the impersonated
    ''' account.
    ''' </summary>
    Friend Function CurrentUserIsAdmin() As Boolean
        Dim currentWindowsIdentity = WindowsIdentity.GetCurrent()
        Dim newWindowsPrincipal = New WindowsPrincipal(currentWindowsIdentity)

        If newWindowsPrincipal.IsInRole(WindowsBuiltInRole.Administrator) Then
            Return True
        End If

        Return False
    End Function

    Friend Function GetUsername() As String
        Return WindowsIdentity.GetCurrent.Name
    End Function
End Module
