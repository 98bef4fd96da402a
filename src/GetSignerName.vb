' Finds the name of whoever signed a file and returns it as a company name. GetCompanyName first
' reads the Authenticode certificate embedded in the file. If that gives nothing, it hashes the
' file through the Windows catalog API, finds a system catalog that lists the hash, and reads that
' catalog's certificate instead. Both paths end in GetSignerFromCertificate, which takes the
' subject's CN value, or the issuer's O value when the CN looks like a generated identifier.
' Failures along the way come back as an empty string rather than an exception.
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' Declarations for the Wintrust.dll catalog functions. The admin context from
''' CryptCATAdminAcquireContext must be passed to the hash lookup and to both release calls.
''' </summary>
Friend NotInheritable Class WinTrust
    <DllImport("Wintrust.dll", EntryPoint:="CryptCATAdminAcquireContext")>
    Public Shared Function CryptCATAdminAcquireContext(
        ByRef Context As IntPtr,
        GUID As Integer,
        dwFlags As Integer) As Boolean
    End Function

    <DllImport("Wintrust.dll", EntryPoint:="CryptCATAdminCalcHashFromFileHandle")>
    Public Shared Function CryptCATAdminCalcHashFromFileHandle(
        fileHandle As IntPtr,
        ByRef hashSize As Integer,
        hash As Byte(),
        dwFlags As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Passing a zero prevContext starts the enumeration at the first catalog that holds the hash.
    ''' The result is zero when no catalog holds it.
    ''' </summary>
    <DllImport("Wintrust.dll", EntryPoint:="CryptCATAdminEnumCatalogFromHash")>
    Public Shared Function CryptCATAdminEnumCatalogFromHash(
        context As IntPtr,
        hash As Byte(),
        hashSize As Integer,
        dwFlags As Integer,
        ByRef prevContext As IntPtr) As IntPtr
    End Function

    <DllImport("Wintrust.dll", EntryPoint:="CryptCATCatalogInfoFromContext")>
    Public Shared Function CryptCATCatalogInfoFromContext(
        catalogContext As IntPtr,
        ByRef catalogInfo As CATALOG_INFO,
        dwFlags As Integer) As Boolean
    End Function

    <DllImport("Wintrust.dll", EntryPoint:="CryptCATAdminReleaseCatalogContext")>
    Public Shared Function CryptCATAdminReleaseCatalogContext(
        context As IntPtr,
        catalogContext As IntPtr,
        dwFlags As Integer) As Boolean
    End Function

    <DllImport("Wintrust.dll", EntryPoint:="CryptCATAdminReleaseContext")>
    Public Shared Function CryptCATAdminReleaseContext(
        context As IntPtr,
        dwFlags As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Sequential Unicode layout with a fixed 260-character buffer, so the native function can
    ''' write the catalog path straight into the structure.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure CATALOG_INFO
        Public cbStruct As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public wszCatalogFile As String
    End Structure
End Class

Public NotInheritable Class GetSignerName
    ''' <summary>
    ''' Returns the signer of the first catalog that lists the file's hash. Returns an empty string
    ''' when acquiring the context, hashing, the catalog lookup or the info step fails, or when
    ''' anything throws.
    ''' </summary>
    Private Shared Function GetSignerNameFromCatalog(filePath As String) As String
        Try
            Dim context As IntPtr = IntPtr.Zero
            If Not WinTrust.CryptCATAdminAcquireContext(context, 0, 0) Then
                Return String.Empty
            End If
            Dim catalogContext As IntPtr = IntPtr.Zero

            ' Both contexts are released on every way out, the early returns included.
            Try
                Using fileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    ' The raw handle is valid only while the Using block keeps the stream open, so
                    ' every native call that reads it sits inside that block.
                    Dim fileHandle As IntPtr = fileStream.SafeFileHandle.DangerousGetHandle()
                    ' hashSize goes in as the 256-byte capacity and comes back as the number of
                    ' bytes actually written, which the catalog lookup then uses.
                    Dim hash(255) As Byte
                    Dim hashSize As Integer = hash.Length
                    If Not WinTrust.CryptCATAdminCalcHashFromFileHandle(fileHandle, hashSize, hash, 0) Then
                        Return String.Empty
                    End If

                    Dim prevContext As IntPtr = IntPtr.Zero
                    catalogContext = WinTrust.CryptCATAdminEnumCatalogFromHash(context, hash, hashSize, 0, prevContext)
                    If catalogContext = IntPtr.Zero Then
                        Return String.Empty
                    End If

                    Dim catalogInfo As New WinTrust.CATALOG_INFO()
                    ' The API rejects the structure unless cbStruct holds its size.
                    catalogInfo.cbStruct = CUInt(Marshal.SizeOf(catalogInfo))
                    If Not WinTrust.CryptCATCatalogInfoFromContext(catalogContext, catalogInfo, 0) Then
                        Return String.Empty
                    End If

                    ' The catalog file's own embedded signature names the signer.
                    Return GetSignerFromCertificate(catalogInfo.wszCatalogFile)
                End Using
            Finally
                ' The catalog context is released against the admin context, so it has to go
                ' before the admin context does.
                If catalogContext <> IntPtr.Zero Then WinTrust.CryptCATAdminReleaseCatalogContext(context, catalogContext, 0)
                WinTrust.CryptCATAdminReleaseContext(context, 0)
            End Try
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Any exception from reading the embedded signature becomes an empty string, which makes
    ''' GetCompanyName fall back to the catalog lookup.
    ''' </summary>
    Private Shared Function GetSignerNameFromEmbedded(filePath As String) As String
        Try
            Return GetSignerFromCertificate(filePath)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns empty when the path is missing, the file has no signature, or reading it throws. A
    ''' subject with no "CN=" is returned whole.
    ''' </summary>
    Private Shared Function GetSignerFromCertificate(certPath As String) As String
        If Not File.Exists(certPath) Then Return String.Empty

        Try
            Using certificate = New X509Certificate2(X509Certificate.CreateFromSignedFile(certPath))
                Dim subjectName As String = certificate.Subject

                If subjectName.Contains("CN=") Then
                    ' The value starts three characters after "CN=" and runs to the next comma or
                    ' the end. Example: "CN=AB, O=C" gives start 3, end 5, name "AB". A quoted
                    ' value runs to the first comma after its closing quote.
                    Dim startIndex As Integer = subjectName.IndexOf("CN=") + 3
                    Dim endIndex As Integer = subjectName.IndexOf(",", If(subjectName.IndexOf("""", startIndex) = startIndex, subjectName.IndexOf("""", startIndex + 1), startIndex))

                    If endIndex = -1 Then
                        endIndex = subjectName.Length
                    End If

                    Dim commonName As String = subjectName.Substring(startIndex, endIndex - startIndex).Trim()

                    ' Check if the common name contains a hyphen and its length is > 30 characters
                    If commonName.Contains("-") AndAlso commonName.Length > 30 Then
                        Dim issuerName As String = certificate.Issuer

                        If issuerName.Contains("O=") Then
                            Dim orgStartIndex As Integer = issuerName.IndexOf("O=") + 2
                            Dim orgEndIndex As Integer = issuerName.IndexOf(",", orgStartIndex)

                            If orgEndIndex = -1 Then
                                orgEndIndex = issuerName.Length
                            End If

                            Return issuerName.Substring(orgStartIndex, orgEndIndex - orgStartIndex).Trim()
                        End If
                    End If

                    ' Also reached when the issuer has no "O=", so the long CN is kept.
                    Return commonName
                End If

                Return subjectName
            End Using
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' A null, empty or nonexistent path returns empty without trying either lookup.
    ''' </summary>
    Public Shared Function GetCompanyName(filePath As String) As String
        If String.IsNullOrEmpty(filePath) OrElse Not File.Exists(filePath) Then
            Return String.Empty
        End If

        Dim signerName As String = GetSignerNameFromEmbedded(filePath)

        If String.IsNullOrEmpty(signerName) Then
            signerName = GetSignerNameFromCatalog(filePath)
        End If

        ' Quote marks kept from a quoted CN value are stripped here.
        Return If(String.IsNullOrEmpty(signerName), String.Empty, signerName.Replace("""", "").Trim())
    End Function
End Class

Public Class clsSigner
    Public Shared Function GetSigner(ByVal FileName As String) As String
        ' A name containing this fixed string anywhere, in any letter case, gets no signer lookup
        ' at all.
        If FileName.ToLower.Contains("bitcasa.exe") Then Return ""
        Dim Signer As String = ""
        Try
            Signer = GetSignerName.GetCompanyName(FileName)
        Catch : End Try
        Return Signer
    End Function
End Class
