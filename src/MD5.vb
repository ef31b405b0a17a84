' Computes an MD5 digest of a string through the Windows CE CryptoAPI in coredll.dll and returns
' it as hex text. HashString acquires a provider context, creates an MD5 hash object, feeds it the
' string's ASCII bytes, and reads back the size and then the 16-byte value. It formats that value
' and finally destroys the hash and releases the context. Each step runs only if the one before it
' succeeded. On any failure the returned string is still Nothing.
Imports System.Runtime.InteropServices

Public Class MD5

    Public Enum HashAlgorithm
        ''' <summary>
        ''' Each algorithm ID is the hash class, any type and a sub-ID ORed together; for MD5 that
        ''' is 32768 Or 0 Or 3 = 32771 (&amp;H8003).
        ''' </summary>
        MD2 = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD2)
        MD4 = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD4)
        MD5 = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD5)
        SHA1 = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_SHA1)
    End Enum

    Private Const PROV_RSA_FULL As Integer = 1
    Private Const ALG_CLASS_HASH As Integer = (4 << 13)
    Private Const ALG_TYPE_ANY As Integer = (0)
    Private Const ALG_SID_MD2 As Integer = 1
    Private Const ALG_SID_MD4 As Integer = 2
    Private Const ALG_SID_MD5 As Integer = 3
    Private Const ALG_SID_SHA1 As Integer = 4

    Private Const HP_HASHVAL As Integer = &H2
    Private Const HP_HASHSIZE As Integer = &H4

    ' Declare for Windows CE
    Private Const CryptDll As String = "coredll.dll"
    Private Const KernelDll As String = "coredll.dll"

    <DllImport(CryptDll, EntryPoint:="CryptAcquireContext")> _
    Public Shared Function CryptAcquireContext(ByRef hProv As Integer, ByVal pszContainer As String, _
    ByVal pszProvider As String, ByVal dwProvType As Integer, _
    ByVal dwFlags As Integer) As Boolean
    End Function

    Private Declare Function CryptReleaseContext Lib "coredll.dll" _
        (ByVal hProv As Integer, ByVal dwFlags As Integer) As Integer

    <DllImport(CryptDll, EntryPoint:="CryptCreateHash")> _
    Public Shared Function CryptCreateHash(ByVal hProv As Integer, ByVal Algid As Integer, _
    ByVal hKey As Integer, ByVal dwFlags As Integer, _
    ByRef phHash As Integer) As Boolean
    End Function

    <DllImport(CryptDll, EntryPoint:="CryptHashData")> _
    Public Shared Function CryptHashData(ByVal hHash As Integer, ByVal pbData As Byte(), _
    ByVal dwDataLen As Integer, ByVal dwFlags As Integer) As Boolean
    End Function

    Private Declare Function CryptDestroyHash Lib "coredll.dll" Alias "CryptDestroyHash" _
                (ByVal hHash As Integer) As Integer

    <DllImport(CryptDll, EntryPoint:="CryptGetHashParam", SetLastError:=True)> _
    Public Shared Function CryptGetHashParam(ByVal hHash As Integer, ByVal dwParam As Integer, _
                ByVal pbData As Integer, _
                    ByRef pdwDataLen As Integer, ByVal dwFlags As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Two overloads share one entry point; the call passing the Integer buffer binds to the first,
    ''' and the call passing the Byte array binds to the second, which receives the digest.
    ''' </summary>
    <DllImport(CryptDll, EntryPoint:="CryptGetHashParam", SetLastError:=True)> _
    Public Shared Function CryptGetHashParam(ByVal hHash As Integer, ByVal dwParam As Integer, _
            ByVal pbData As Byte(), _
                ByRef pdwDataLen As Integer, ByVal dwFlags As Integer) As Boolean
    End Function


    Function HashString(ByVal Str As String) As String
        Dim hProv As Integer
        Dim hHash As Integer
        Dim bData As Byte()
        Dim r As Boolean
        Dim result As String
        Dim i As Integer
        Const ret As Integer = 0
        Dim buffer As Integer

        r = CryptAcquireContext(hProv, _
                Nothing, Nothing, PROV_RSA_FULL, ret)
        If r Then
            r = CryptCreateHash(hProv, HashAlgorithm.MD5, 0, 0, hHash)

            If r Then
                Dim pbData As Byte() = System.Text.Encoding.ASCII.GetBytes(Str)

                ' Len(Str) equals the byte count here because ASCII encoding gives one byte per
                ' character.
                r = CryptHashData(hHash, pbData, Len(Str), ret)
                If r Then
                    r = CryptGetHashParam(hHash, _
                            HP_HASHSIZE, _
                            buffer, 4, _
                            0)

                    If r Then
                        ' ReDim bData(15) gives 16 bytes, the fixed MD5 digest length that the
                        ' call below passes as the buffer size.
                        ReDim bData(15)

                        r = CryptGetHashParam(hHash, HP_HASHVAL, _
                                    bData, 16, ret)

                        If r Then
                            ' Hex drops leading zeros, so "0" is prefixed and the last two
                            ' characters are kept: byte 10 gives "A", then "0A"; byte 255 gives
                            ' "0FF", then "FF". The 16 bytes produce 32 uppercase hex characters.
                            For i = 0 To UBound(bData)
                                result = result + _
                                    Right$("0" + Hex(bData(i)), 2)
                            Next
                        End If

                    End If
                End If
                ' The hash object is destroyed only on paths where CryptCreateHash succeeded,
                ' while the context is released after every attempt.
                CryptDestroyHash(hHash)
            End If

        End If
        CryptReleaseContext(hProv, ret)

        Return (result)
    End Function

End Class
