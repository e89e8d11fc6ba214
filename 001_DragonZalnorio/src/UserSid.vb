' Reads the user SID from a Windows access token and returns it in string form, using P/Invoke
' calls into advapi32. GetUserSid first asks the token for the size it needs. It then copies the
' TOKEN_USER record into unmanaged memory and converts the SID pointer found there.
Imports System.Runtime.InteropServices

Public Class UserSid
    ''' <summary>
    ''' Numbering starts at 1 and each later member counts up by one, so the order must match the
    ''' native enumeration; only TokenUser is used here.
    ''' </summary>
    Public Enum TOKEN_INFORMATION_CLASS
        TokenUser = 1
        TokenGroups
        TokenPrivileges
        TokenOwner
        TokenPrimaryGroup
        TokenDefaultDacl
        TokenSource
        TokenType
        TokenImpersonationLevel
        TokenStatistics
        TokenRestrictedSids
        TokenSessionId
        TokenGroupsAndPrivileges
        TokenSessionReference
        TokenSandBoxInert
        TokenAuditPolicy
        TokenOrigin
    End Enum


    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TOKEN_USER
        Dim User As SID_AND_ATTRIBUTES
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SID_AND_ATTRIBUTES
        Dim Sid As IntPtr
        Dim Attributes As Int32
    End Structure

    <DllImport("advapi32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function GetTokenInformation(ByVal TokenHandle As IntPtr, ByVal TokenInformationClass As TOKEN_INFORMATION_CLASS, ByVal TokenInformation As IntPtr, ByVal TokenInformationLength As Integer, ByRef ReturnLength As Integer) As Boolean
    End Function

    <DllImport("advapi32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function ConvertSidToStringSid(ByVal psid As IntPtr, <[In](), Out(), MarshalAs(UnmanagedType.LPTStr)> ByRef pStringSid As String) As Boolean
    End Function

    Public Function GetUserSid(ByVal userToken As IntPtr) As String
        Try
            Dim RequiredLen As Integer = 0
            Dim result As Boolean
            Dim strSid As String = ""

            ' With a null buffer and length 0, this call only reports the needed size in
            ' RequiredLen; the second call fills the buffer.
            result = GetTokenInformation(userToken, TOKEN_INFORMATION_CLASS.TokenUser, IntPtr.Zero, RequiredLen, RequiredLen)

            Dim ptrInfo As IntPtr = Marshal.AllocHGlobal(RequiredLen)
            result = GetTokenInformation(userToken, TOKEN_INFORMATION_CLASS.TokenUser, ptrInfo, RequiredLen, RequiredLen)

            Dim tokenUsers As TOKEN_USER
            tokenUsers = Marshal.PtrToStructure(ptrInfo, tokenUsers.GetType())

            ' The Sid pointer points into ptrInfo, so the conversion has to happen before the
            ' buffer is freed. Any exception returns "ERROR" instead of a SID.
            result = ConvertSidToStringSid(tokenUsers.User.Sid, strSid)
            Marshal.FreeHGlobal(ptrInfo)

            Return strSid
        Catch ex As Exception
            Return "ERROR"
        End Try
    End Function


End Class
