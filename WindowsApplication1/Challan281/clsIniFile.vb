Public Class clsIniFile

    ''' <summary>
    ''' Caps what GetSection and GetSectionKeys can return. Entries beyond 4096 characters are cut
    ''' off.
    ''' </summary>
    Private Const BufferSize As Long = 4096

    ' Other Private Declarations
    Private strIniFile As String
    Private strIniFolder As String
    Private Sections As New ArrayList

#Region " DllImports "

    ' Retrieves the value for given key from given section in given INI file
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
                                                                            ByVal lpKeyName As String, _
                                                                            ByVal lpDefault As String, _
                                                                            ByVal lpReturnedString As String, _
                                                                            ByVal nSize As Integer, _
                                                                            ByVal lpFileName As String) As Integer

    ' Retrieves the values for all keys in given section from given INI file
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, _
                                                                            ByVal lpReturnedString As String, _
                                                                            ByVal nSize As Integer, _
                                                                            ByVal lpFileName As String) As Integer

    ' Writes the given key / value pair into the given section in the given INI file
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
                                                                            ByVal lpKeyName As String, _
                                                                            ByVal lpString As String, _
                                                                            ByVal lpFileName As String) As Integer

    ' Writes the given section in the given INI file
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, _
                                                                            ByVal lpString As String, _
                                                                            ByVal lpFileName As String) As Integer

#End Region

#Region " Public Properties "

    ' INI file name
    Public Property INIFileName() As String
        Get
            INIFileName = strIniFile
        End Get
        Set(ByVal Value As String)
            strIniFile = Value
        End Set
    End Property

    ' INI file folder
    Public Property INIFolderName() As String
        Get
            INIFolderName = strIniFolder
        End Get
        Set(ByVal Value As String)
            strIniFolder = Value
        End Set
    End Property

#End Region

#Region " Public Methods "

    ' Returns value for given key and section
    Public Function GetValue(ByVal strSection As String, ByVal strKey As String)
        Dim fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        Dim strVal As String = ""
        Dim parts() As String = New String(-1) {}
        Dim bFound As Boolean = False
        Dim strLine As String
        Dim strFullPath As String = strIniFile

        Dim oFile As New System.IO.FileInfo(strFullPath)

        ' Read INI file
        ' Use streamreader for better reading
        Try
            ' Check if INI file exists
            If (oFile.Exists = False) Then
                ' A missing file gives "", the same result as a missing key.
                Return ""
            End If
            ' Any I/O error falls into the Catch below, and the method then returns "" unless the
            ' key was already found.
            fs = New System.IO.FileStream(strFullPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            sr = New System.IO.StreamReader(fs)
            ' Read till end of file
            Do While (sr.Peek() > -1)
                strLine = sr.ReadLine
                ' Look for the required section's header line, "[strSection]" in any case
                If StrComp(Trim(strLine), "[" & strSection & "]", CompareMethod.Text) = 0 Then
                    ' Section found
                    ' Read keys till end of Section
                    Do
                        strLine = sr.ReadLine
                        ' Look for required key: the name before the line's first "=", in any case
                        If InStr(strLine, "=") <> 0 AndAlso StrComp(Trim(Left(strLine, InStr(strLine, "=") - 1)), strKey, CompareMethod.Text) = 0 Then
                            ' Required key found
                            ' Split the string and get value
                            parts = Split(strLine, "=")
                            bFound = True
                            Exit Do

                            ' We might have reached end of section (a blank line or the next
                            ' section's header) without finding the required key
                        ElseIf strLine = Nothing OrElse Left(LTrim(strLine), 1) = "[" Then
                            Exit Do
                        End If

                    Loop
                    Exit Do
                End If
            Loop
            ' Close reader
            sr.Close()
            ' Close file stream
            fs.Close()
        Catch ex As Exception

        End Try
        If bFound Then
            ' The value is the text between the first and second "=", with no trimming. For
            ' example, "NAME = x" yields " x".
            GetValue = parts(1)
        Else
            GetValue = ""
        End If
    End Function
    ' Writes the given key / value into the given section
    Public Sub WriteValue(ByVal strSection As String, ByVal strKey As String, ByVal vntValue As Object)
        Dim strValue As String = vntValue
        WritePrivateProfileString(strSection, strKey, strValue, strIniFile)
    End Sub

    ' Returns the given section as an array
    Public Function GetSection(ByVal strSection As String)
        Dim lLength As Long
        Dim strBuffer As String

        strBuffer = Space(BufferSize)

        lLength = GetPrivateProfileSection(strSection, strBuffer, BufferSize, strIniFile)

        ' The API separates entries with Chr(0), and the count it returns includes the last
        ' entry's terminator. So "A=1\0B=2\0" splits into "A=1", "B=2" and "". A missing section
        ' returns 0 characters and a one-element array holding "".
        GetSection = Split(Left(strBuffer, CInt(lLength)), Chr(0))
    End Function

    ' Returns keys of given section as an array
    Public Function GetSectionKeys(ByVal strSection As String)
        Dim lLength As Long
        Dim strBuffer As String

        strBuffer = Space(BufferSize)

        ' Passing a null key name makes the API list every key name in the section. The result is
        ' split the same way as in GetSection.
        lLength = GetPrivateProfileString(strSection, vbNullString, vbNullString, strBuffer, BufferSize, strIniFile)

        ' Returns array of keys, ignoring values
        GetSectionKeys = Split(Left(strBuffer, CInt(lLength)), Chr(0))
    End Function

#End Region

#Region " Class Specific Declarations "

    Public CommentString As String = ";"

#End Region

End Class
