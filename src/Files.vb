' Splits a file path into drive, folder, file name, base name and extension, and also adds a
' trailing backslash to a folder path. SplitPath finds the last separator, then the last dot after
' it, and finally derives Drive from the folder part.
Option Strict Off
Option Explicit On

Module Files
    ''' <summary>
    ''' Drive is only assigned when one is found and otherwise keeps the caller's value.
    ''' "C:\dir\a.b.txt" gives path "C:\dir", File "a.b", Extension "txt" and Drive "C:".
    ''' "\\srv\share\x.txt" gives Drive "\\srv". "/" separates too: "/home/a.b.txt" gives path "/home".
    ''' </summary>
    Public Sub SplitPath(ByVal FullPath As String, Optional ByRef Drive As String = "", Optional ByRef path As String = "", Optional ByRef FileName As String = "", Optional ByRef File As String = "", Optional ByRef Extension As String = "")
        Dim tmp As Integer

        tmp = Math.Max(InStrRev(FullPath, "\"), InStrRev(FullPath, "/"))
        If tmp > 0 Then
            ' File is available
            If Left(FullPath, 2) = "\\" And tmp = 2 Then
                Drive = FullPath
                path = ""
                FileName = ""
                File = ""
                Extension = ""
                Exit Sub
            Else
                path = Left(FullPath, tmp - 1)
                FileName = Mid(FullPath, tmp + 1)
                tmp = InStrRev(FileName, ".")
                If tmp > 0 Then
                    File = Left(FileName, tmp - 1)
                    Extension = Mid(FileName, tmp + 1)
                Else
                    File = FileName
                    Extension = ""
                End If
            End If
        Else
            ' With no separator at all, the whole text is taken as the folder, so "a.txt" gives
            ' path "a.txt" and an empty FileName.
            path = FullPath
            FileName = ""
            File = ""
            Extension = ""
        End If

        If Left(path, 2) = "\\" Then
            tmp = InStr(3, path, "\")
            If tmp > 0 Then
                Drive = Left(path, tmp - 1)
            Else
                Drive = path
            End If
        Else
            If Len(path) = 2 Then
                If Right(path, 1) = ":" Then
                    ' A bare drive such as "C:" (from "C:\x.txt") becomes "C:\", so it still names
                    ' the root and passes the drive test below.
                    path = path & "\"
                End If
            End If
            If Mid(path, 2, 2) = ":\" Then
                Drive = Left(path, 2)
            End If
        End If
    End Sub


    ''' <summary>
    ''' An empty path gives "\", and a path ending in "/" still gets a backslash added; the argument
    ''' itself is left as it is.
    ''' </summary>
    Public Function PathPlusBS(ByRef path As String) As String
        Dim tmp As String
        tmp = Right(path, 1)
        If tmp = "\" Then
            PathPlusBS = path
        Else
            PathPlusBS = path & "\"
        End If
    End Function
End Module
