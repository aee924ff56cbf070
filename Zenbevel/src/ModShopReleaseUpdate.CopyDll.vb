' Copies a named file from the Release subfolder of the startup folder into the startup folder,
' returning True only on success.
Imports DAL.DBTypeEnum
Imports DAL.Base.DBFieldTypeEnum
Imports Model
Imports Model.Action
Imports DAL
Imports Model.Base
Partial Module ModShopReleaseUpdate

    Private Function funCopydLL(ByVal strFileName As String) As Boolean
        Try
            Dim dir As String
            ' Adds a trailing backslash only when missing, so "C:\App" and "C:\App\" both yield
            ' "C:\App\Release\name".
            If Right(Application.StartupPath, 1) = "\" Then
                dir = Application.StartupPath
            Else
                dir = Application.StartupPath & "\"
            End If
            Dim filePatchFrom, FilePatchTo As String
            filePatchFrom = dir & "Release\" & strFileName
            FilePatchTo = dir & strFileName
            ' Without a Release copy, nothing changes and the default False is returned.
            If System.IO.File.Exists(filePatchFrom) Then
                If System.IO.File.Exists(FilePatchTo) Then
                    ' Staging as .tmp means the existing file is deleted only after the new copy
                    ' is written.
                    System.IO.File.Copy(filePatchFrom, FilePatchTo & ".tmp", True)
                    System.IO.File.Delete(FilePatchTo)
                    System.IO.File.Move(FilePatchTo & ".tmp", FilePatchTo)
                Else
                    System.IO.File.Copy(filePatchFrom, FilePatchTo, True)
                End If
                funCopydLL = True
            End If
        Catch ex As Exception
            ' A failed copy leaves the old file in place.
            funCopydLL = False
        End Try
    End Function
End Module
