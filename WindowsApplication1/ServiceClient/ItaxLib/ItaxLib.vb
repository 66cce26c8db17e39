Imports System.IO

Namespace ItaxLib
    ''' <summary>Opens the files the service sends: password-protected PDFs and zips. Answers "OK", else the error.</summary>
    Public Class ItaxLib
        ''' <summary>Writes the PDF src, opened with password, to dst without its protection.</summary>
        Public Function DecryptFile(ByVal src As String, ByVal dst As String, ByVal password As String) As String
            Try
                Dim reader As New iTextSharp.text.pdf.PdfReader(src, System.Text.Encoding.ASCII.GetBytes(password))
                Using output As New FileStream(dst, FileMode.Create)
                    Dim stamper As New iTextSharp.text.pdf.PdfStamper(reader, output)
                    stamper.Close()
                End Using
                reader.Close()
                Return "OK"
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>Extracts every entry of the zip, opened with password, into folder.</summary>
        Public Function UnZipFiles(ByVal zip As String, ByVal folder As String, ByVal password As String, ByVal overWrite As Boolean) As String
            Try
                Using archive As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(zip)
                    For Each entry As Ionic.Zip.ZipEntry In archive
                        entry.ExtractWithPassword(folder, If(overWrite, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently, Ionic.Zip.ExtractExistingFileAction.Throw), password)
                    Next
                End Using
                Return "OK"
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function
    End Class
End Namespace
