' Wraps the Win32 ANSI profile (INI) functions as shared methods that read and write single key
' values, whole sections as lists of strings, and the list of section names. Section and name
' reads fill a 16 MiB byte buffer and split it at zero bytes into a StringCollection, and
' WriteSection builds the same zero-separated layout to write back. GetString and WriteString
' first require the file to exist. They then record file, section and key in shared fields, and
' WriteString flushes the profile cache after each write. Every such call overwrites those shared
' fields, so all callers share them.
Imports System
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Collections.Specialized
Imports Microsoft.Win32.SafeHandles
Imports System.IO


Public Class clsINIWrapper


    
    ''' <summary>
    ''' Same export as WritePrivateProfileString below, but declared with integer arguments so zeros
    ''' can be passed as null pointers; with all three null, Windows flushes its cached copy of the
    ''' named file.
    ''' </summary>
    Private Declare Function FlushPrivateProfileString Lib "kernel32.dll" Alias _
        "WritePrivateProfileStringA" (ByVal lpApplicationName As Int32, ByVal lpKeyName As _
        Int32, ByVal lpString As Int32, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName _
        As String) As Int32

    Private Declare Function GetPrivateProfileSection Lib "KERNEL32.DLL" Alias _
            "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString() _
            As Byte, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias _
        "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As  _
        String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal  _
        nSize As Int32, ByVal lpFileName As String) As Int32

    Private Declare Function WritePrivateProfileSection Lib "KERNEL32.DLL" Alias _
            "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal data() As Byte _
                                           , ByVal lpFileName As String) As Boolean

    Private Declare Function GetPrivateProfileSectionNames Lib "KERNEL32.DLL" Alias  _
        "GetPrivateProfileSectionNamesA" (ByVal lpReturnedString() As Byte, ByVal nSize  _
        As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias  _
        "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal  _
        lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As _
        Integer

    ''' <summary>
    ''' The shared fields back the private properties below; FileName, Section and Key hold the last
    ''' values handed to GetString or WriteString.
    ''' </summary>
    Private Shared m_strErrorMessage As String = String.Empty

    Private Shared m_strFileName As String = String.Empty

    Private Shared m_strKey As String = String.Empty

    Private Shared m_strSection As String = String.Empty

    ''' <summary>
    ''' Throws when the file does not exist, the same check GetString and WriteString make.
    ''' </summary>
    Private Shared Sub Flush(ByVal strFileName As String)

        If Not (File.Exists(strFileName)) Then
            Throw New Exception("Cannot find the file " & strFileName)
        End If

        FlushPrivateProfileString(0, 0, 0, strFileName)

    End Sub

    Public Shared Function GetSection(ByVal filename As String, ByVal section As String)  _
        As StringCollection

        Dim collection As New StringCollection
        Const CONST_SIZE As Integer = 16777216
        Dim buffer(0 To CONST_SIZE - 1) As Byte
        Dim iReturn As Integer = 0
        Dim intCount As Integer = 0

        ' The size passed is the upper bound, one less than the buffer length, so the last byte
        ' stays spare. A return of zero, as for a missing or empty section, yields an empty
        ' collection.
        iReturn = GetPrivateProfileSection(section, buffer, buffer.GetUpperBound(0),  _
        filename)

        If iReturn > 0 Then

            Dim sb As New StringBuilder

            ' Each zero byte ends one entry, and a run of zeros adds nothing because an empty
            ' builder is skipped. For example, bytes a=1,0,b=2,0 give "a=1" then "b=2". Each byte
            ' becomes the char with the same code, 0 to 255.
            For intCount = 0 To iReturn - 1
                If buffer(intCount) <> 0 Then
                    sb.Append(ChrW(buffer(intCount)))
                ElseIf sb.Length > 0 Then
                    collection.Add(sb.ToString)
                    sb = New StringBuilder
                End If
            Next

        End If

        Return collection

    End Function

    Public Shared Function GetSectionNames(ByVal filename As String) As StringCollection

        Dim collection As New StringCollection

        Const CONST_SIZE As Integer = 16777216      '(We're going to need lots of space.)
        Dim buffer(0 To CONST_SIZE - 1) As Byte
        Dim iReturn As Integer = 0
        Dim intCount As Integer = 0

        ' Section names come back zero-separated in the same layout as GetSection's entries and
        ' are split by the identical loop below.
        iReturn = GetPrivateProfileSectionNames(buffer, buffer.GetUpperBound(0), filename)

        If iReturn > 0 Then

            Dim sb As New StringBuilder

            For intCount = 0 To iReturn - 1
                If buffer(intCount) <> 0 Then
                    sb.Append(ChrW(buffer(intCount)))
                ElseIf sb.Length > 0 Then
                    collection.Add(sb.ToString)
                    sb = New StringBuilder
                End If
            Next

        End If

        Return collection

    End Function


    Public Shared Function GetString(ByVal strFileName As String, ByVal strSection As  _
        String, ByVal strKey As String, ByVal [Default] As String) As String

        If Not (File.Exists(strFileName)) Then
            Throw New Exception("Cannot find the file " & strFileName)
        End If

        FileName = strFileName
        Section = strSection
        Key = strKey
        Dim result As String
        Dim intLength As Int32

        ' The 256 capacity limits how long a value Windows can return; a longer value comes back
        ' cut to fit.
        Dim sb As New StringBuilder(256)

        intLength = GetPrivateProfileString(strSection, strKey, [Default], sb,  _
            sb.Capacity, strFileName)

        ' A zero length covers an empty value, and also a missing section or key when Default is
        ' empty. A missing key with a non-empty Default returns that default instead: with Default
        ' "x", the length is 1 and the result is "x".
        If intLength = 0 Then _
            Throw New Exception("An error occurred while reading file '" & FileName & "'" &  _
                    vbCrLf & _
                   "  Possible reasons:" & vbCrLf & _
                   "    1. Cannot find section [" & Section & "]" & vbCrLf & _
                   "    2. Cannot find key '" & Key & "'" & vbCrLf & _
                   "    3. The key '" & Key & "' has no value assigned to it" & vbCrLf & _
                   vbCrLf & _
                   "Error stack trace:")

        ' Left keeps exactly the intLength chars Windows reported.
        result = Left(sb.ToString, intLength)

        Return result

    End Function

    Public Shared Function WriteSection(ByVal filename As String, ByVal section As  _
        String, ByVal items As StringCollection) As Boolean


        ' The items, each with its zero terminator, plus the final zero must all fit in these
        ' 16,777,216 bytes.
        Dim data(0 To 16777216 - 1) As Byte     '(We're going to need a lot of room!)
        Dim intCount As Integer = 0
        Dim line As String = String.Empty

        Dim myEnumerator As StringEnumerator = items.GetEnumerator

        While myEnumerator.MoveNext
            line = myEnumerator.Current

            ' ASCII writes one byte per char, so advancing by line.Length lands just after the
            ' copied text; non-ASCII chars become '?'.
            Text.Encoding.ASCII.GetBytes(line, 0, line.Length, data, intCount)
            intCount += line.Length
            data(intCount) = 0                          '(Null terminated string.)
            intCount += 1
        End While

        ' A second zero after the last entry ends the list. An empty collection writes only this
        ' single zero.
        data(intCount) = 0                          '(Null terminate the array.)

        ' Returns the Win32 success flag instead of throwing, unlike WriteString.
        Return (WritePrivateProfileSection(section, data, filename))

    End Function

    Public Shared Sub WriteString(ByVal strFileName As String, ByVal strSection As  _
        String, ByVal strKey As String, ByVal strValue As String)

        If Not (File.Exists(strFileName)) Then
            Throw New Exception("Cannot find the file " & strFileName)
        End If

        FileName = strFileName
        Section = strSection
        Key = strKey

        ' The flush after this call makes sure the change reaches the file before WriteString
        ' returns. A value that cannot be written, as to a read-only file, throws.
        If WritePrivateProfileString(strSection, strKey, strValue, strFileName) = 0 Then
            Throw New Exception("Cannot write to the file " & strFileName)
        End If

        'Flush the file
        Flush(strFileName)

    End Sub

    Private Shared Property ErrorMessage() As String
        Get
            Return m_strErrorMessage
        End Get
        Set(ByVal Value As String)
            m_strErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' GetString builds its error text from FileName, Section and Key.
    ''' </summary>
    Private Shared Property FileName() As String
        Get
            Return m_strFileName
        End Get
        Set(ByVal Value As String)
            m_strFileName = Value
        End Set
    End Property

    Private Shared Property Key() As String
        Get
            Return m_strKey
        End Get
        Set(ByVal Value As String)
            m_strKey = Value
        End Set
    End Property

    Private Shared Property Section() As String
        Get
            Return m_strSection
        End Get
        Set(ByVal Value As String)
            m_strSection = Value
        End Set
    End Property

End Class
