Option Strict Off
Option Explicit On 
Public Class clsIniFile

    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Const BufferSize As Long = 4096

    Private strIniFile As String
    Private strIniFolder As String

    Private Sections As New ArrayList
    Public CommentString As String = ";"

    Public Property INIFileName() As String
        Get
            INIFileName = strIniFile
        End Get
        Set(ByVal value As String)
            strIniFile = value
        End Set
    End Property

    Public Property INIFolderName() As String
        Get
            INIFolderName = strIniFolder
        End Get
        Set(ByVal value As String)
            strIniFolder = value
        End Set
    End Property


    ''' <summary>
    ''' Ignores case. The header line "[strSection]" starts the search, then the first later line
    ''' whose name before its first "=" is strKey is taken. Returns "" when the file is missing,
    ''' nothing matches, or reading throws.
    ''' </summary>
    Public Function GetValue(ByVal strSection As String, ByVal strKey As String) As Object
        Dim Found As Boolean = False
        Dim strFile As String = strIniFile
        Dim objIniFile As System.IO.FileInfo = New System.IO.FileInfo(strFile)
        Dim objStream As System.IO.FileStream
        Dim objReader As System.IO.StreamReader
        Dim Parts() As String = {}
        Dim strLine As String

        Try

            If objIniFile.Exists = False Then
                Return "" 'Do nothing, the file doesn't exist.
            End If


            objStream = New System.IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            objReader = New System.IO.StreamReader(objStream)

            Do While objReader.Peek() > -1
                strLine = objReader.ReadLine()
                If StrComp(Trim(strLine), "[" & strSection & "]", CompareMethod.Text) = 0 Then
                    ' The next section header, a blank line or the end of the file ends the scan
                    ' (both "" and the Nothing from ReadLine compare equal to Nothing here).
                    While True ' Read the entire section
                        strLine = objReader.ReadLine()
                        If InStr(strLine, "=") <> 0 AndAlso StrComp(Trim(Left(strLine, InStr(strLine, "=") - 1)), strKey, CompareMethod.Text) = 0 Then
                            Parts = Split(strLine, "=")
                            Found = True
                            Exit Do
                        ElseIf strLine = Nothing OrElse Left(LTrim(strLine), 1) = "[" Then
                            Exit Do
                        End If
                    End While
                End If

            Loop
            objReader.Close()
            objStream.Close()
        Catch ex As Exception
        End Try

        If Found Then
            ' Returns the text between the first and second "=", untrimmed. For example "IIS=1"
            ' gives "1", and "IIS = 1" gives " 1".
            Return Parts(1)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' The API creates the file, section or key when it is absent.
    ''' </summary>
    Public Sub WriteValue(ByVal strSection As String, ByVal strKey As String, ByVal vntValue As Object)
        Dim strValue As String
        strValue = CType(vntValue, String)
        Call WritePrivateProfileString(strSection, strKey, strValue, strIniFile)
    End Sub
    ''' <summary>
    ''' Returns the section's "key=value" entries as a string array. Anything past 4096 characters
    ''' is cut off.
    ''' </summary>
    Public Function GetSection(ByVal strSection As String) As Object
        Dim lngLength As Long
        Dim strTmp As String

        ' Create string of nulls.
        strTmp = Space(BufferSize)
        ' Save number of characters returned.
        lngLength = GetPrivateProfileSection(strSection, strTmp, BufferSize, strIniFile)
        ' Remove nulls, convert to array, store in return variable.
        GetSection = Split(Left(strTmp, lngLength), Chr(0))
    End Function

    ''' <summary>
    ''' Passing vbNullString as the key makes the API return the section's key names rather than a
    ''' value.
    ''' </summary>
    Public Function GetSectionKeys(ByVal strSection As String) As Object
        Dim lngLength As Long
        Dim strTmp As String

        ' Create string with enough nulls to store return data.
        strTmp = Space(BufferSize)
        ' Save number of characters returned.
        lngLength = GetPrivateProfileString(strSection, vbNullString, vbNullString, strTmp, BufferSize, strIniFile)
        ' Remove nulls, convert to array, store in return var.
        GetSectionKeys = Split(Left(strTmp, lngLength), Chr(0))
    End Function
End Class
