' Uses System.IO.Packaging to add single files to a zip package and to extract its parts.
' AddFileToZip opens or creates the package and replaces any part with the same file name. It
' copies the file in with maximum compression and, by default, deletes the source afterwards.
' ExtractZipFile writes every part into the destination folder under the zip's own base name.
#Region " Imports "

Imports System.IO
Imports System.IO.Packaging

#End Region ' Imports

Module Zip

    Public Sub AddFileToZip(ByVal zipFilename As String, ByVal fileToAdd As String, Optional ByVal DeleteFileAfterCompressing As Boolean = True)

        Using zipPackage As System.IO.Packaging.Package = Package.Open(zipFilename, FileMode.OpenOrCreate)
            Dim destFilename As [String] = Path.GetFileName(fileToAdd)
            ' Turns the bare file name into a package part URI, so "a.txt" becomes "/a.txt".
            Dim partUri As Uri = PackUriHelper.CreatePartUri(New Uri(destFilename, UriKind.Relative))
            If zipPackage.PartExists(partUri) Then
                zipPackage.DeletePart(partUri)
            End If

            Dim part As PackagePart = zipPackage.CreatePart(partUri, "", CompressionOption.Maximum)
            Using sourceStream As New FileStream(fileToAdd, FileMode.Open, FileAccess.Read)
                Using dest As Stream = part.GetStream()
                    sourceStream.CopyTo(dest)
                End Using
            End Using
        End Using

        ' Runs only after the package is closed; if the copy throws, the exception leaves the
        ' method before the source file is deleted.
        If DeleteFileAfterCompressing Then
            File.Delete(fileToAdd)
        End If

    End Sub

    Public Sub ExtractZipFile(ByVal zipFilename As String, ByVal Destinationfolder As String)

        Using zipPackage As System.IO.Packaging.Package = Package.Open(zipFilename, FileMode.Open, FileAccess.Read)
            For Each part As PackagePart In zipPackage.GetParts()
                ' For "job.zip" with part "/plan.cnc", the target is Destinationfolder &
                ' "\job.cnc". Parts that share an extension therefore overwrite each other.
                Dim partPath As String = "\" & Path.GetFileNameWithoutExtension(zipFilename) & Path.GetExtension(part.Uri.OriginalString)
                Using targetStream As New FileStream(Destinationfolder + partPath, FileMode.Create)
                    part.GetStream().CopyTo(targetStream)
                End Using
            Next
        End Using

    End Sub

End Module
