''' <summary>
''' Reads values in GetValue by scanning the file as plain text; the other members go through the
''' kernel32 ANSI profile functions instead.
''' </summary>
Public Class clsIniFile

    ' All of the API calls we will need'
    Private Declare Function GetPrivateProfileString Lib _
       "kernel32" Alias "GetPrivateProfileStringA" _
       (ByVal lpApplicationName As String, _
       ByVal lpKeyName As String, ByVal lpDefault As String, _
       ByVal lpReturnedString As String, ByVal nSize As Integer, _
       ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib _
       "kernel32" Alias "GetPrivateProfileSectionA" _
       (ByVal lpAppName As String, ByVal lpReturnedString As String, _
       ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib _
       "kernel32" Alias "WritePrivateProfileStringA" _
       (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
       ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileSection Lib _
       "kernel32" Alias "WritePrivateProfileSectionA" _
       (ByVal lpAppName As String, ByVal lpString As String, _
       ByVal lpFileName As String) As Integer

    ' The maximum number of characters in a section string'
    Private Const BufferSize As Long = 4096

    ' Privately manipulated properties'
    Private strIniFile As String
    Private strIniFolder As String
    Private Sections As New ArrayList

    ' Publicly manipulated properties'
    Public CommentString As String = ";"

    'Get and Set the name Of the INI -- can be passed with the path'
    Public Property INIFileName() As String
        Get
            INIFileName = strIniFile
        End Get

        Set(ByVal Value As String)
            strIniFile = Value
        End Set
    End Property

    'Get and Set the path Of the INI'
    Public Property INIFolderName() As String
        Get
            INIFolderName = strIniFolder
        End Get

        Set(ByVal strFolderName As String)
            strIniFolder = strFolderName
        End Set
    End Property

    ' Retrieve a specific value by section and key'
    Public Function GetValue(ByVal strSection As String, ByVal _
      strKey As String)

        ' Check for the existence of the file'
        Dim bolFound As Boolean = False
        Dim strPath As String = strIniFile
        Dim fi As New System.IO.FileInfo(strPath)

        ' Default'
        Dim arrRetStrings() As String = {}

        ' Any read error is swallowed here, so callers get an empty string rather than an
        ' exception.
        Try
            ' Verify Existing file'
            If fi.Exists = False Then
                ' A missing file gives an empty string, the same result as a missing key.
                Return ""
            End If

            ' File Reading'
            Dim aFile As New System.IO.FileStream(strPath, _
              IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Dim sr As New System.IO.StreamReader(aFile)

            ' Loop Until Appropriate Section and Key Found'
            Do While sr.Peek > -1
                Dim strText As String = sr.ReadLine()

                ' The key search starts at the section's header line, "[strSection]" in any case.
                If StrComp(Trim(strText), "[" & strSection & "]", CompareMethod.Text) = 0 Then
                    Do
                        strText = sr.ReadLine
                        ' The line whose name before its first "=" is strKey, in any case.
                        If InStr(strText, "=") <> 0 AndAlso StrComp(Trim(Left(strText, InStr(strText, "=") - 1)), strKey, CompareMethod.Text) = 0 Then
                            ' Only the text between the first and second "=" is returned:
                            ' "NAME=A=B" gives "A", and spaces around "=" are kept.
                            arrRetStrings = Split(strText, "=")
                            bolFound = True
                            Exit Do
                        End If

                        ' A blank line, the next section's header, or end of file (ReadLine gives
                        ' Nothing, which compares equal to vbNullString), ends the search in this
                        ' section.
                        If strText = vbNullString OrElse Left(LTrim(strText), 1) = "[" Then
                            Exit Do
                        End If
                    Loop
                    ' Only the first matching section is searched; later ones are never read.
                    Exit Do
                End If
            Loop

            ' Close the Stream Reader and File Stream'
            sr.Close()
            aFile.Close()
        Catch ex As Exception
        End Try

        If bolFound = True Then
            Return (arrRetStrings(1))
        End If

        Return ("")
    End Function

    ' WriteValue example'
    Public Sub WriteValue(ByVal strSection As String, ByVal _
      strKey As String, ByVal vntValue As Object)

        ' Convert to string'
        Dim vntTemp As String = vntValue
        ' Write value'
        Call _
          WritePrivateProfileString(strSection, strKey, vntTemp, _
          strIniFile)
    End Sub

    ' Get all of the key = value for a section'
    Public Function GetSection(ByVal strSection As String)

        Dim lngReturn As Long = 0
        ' The buffer length must match the BufferSize passed to the API; Left keeps only the
        ' characters the API reports, dropping the space padding.
        Dim strTemp As String = Space(BufferSize)

        ' Determine the results'
        lngReturn = GetPrivateProfileSection(strSection, _
          strTemp, BufferSize, strIniFile)

        ' Return all of the section string with linefeeds'
        Return Split((Microsoft.VisualBasic.Left(strTemp, _
          lngReturn)), vbNullChar)
    End Function

    ' Get all of the keys in a given section'
    Public Function GetSectionKeys(ByVal strSection As String)

        Dim lngReturn As Long = 0
        Dim strTemp As String = Space(BufferSize)
        ' A Nothing key makes the API return every key name in the section, each ended by a null
        ' character.
        Dim strKey As String = Nothing
        Dim strDefault As String = Nothing

        ' Determine the results'
        lngReturn = GetPrivateProfileString(strSection, _
          strKey, strDefault, strTemp, BufferSize, strIniFile)

        ' Return all of the keys separated by linefeeds'
        Return Split(Microsoft.VisualBasic.Left(strTemp, _
        lngReturn), vbNullChar)
    End Function
End Class
