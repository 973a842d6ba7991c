''' <summary>
''' Keeps the license file's full text in sLicenseXML, loading it from and saving it to a fixed file
''' name in the application directory. Both methods show a localized error and return False on
''' failure, so the language strings should be loaded first or the message shows the "#" key form.
''' </summary>
Module modLicense

    ' License file for PBTestmaster
    Public sLicenseXML As String

    Private Const LicenseFile As String = "license.dat"
    Private Const RegPath As String = "Software\Pridatra GmbH\PBTestMaster"
    Private Const MyProductName As String = "ProfibusTestmaster"

    Public Function GetLicenseFileName() As String
        Return My.Application.Info.DirectoryPath + "\" + LicenseFile
    End Function

    Public Function LoadLicenseData() As Boolean

        Try

            Dim sr As New System.IO.StreamReader(GetLicenseFileName)
            sLicenseXML = sr.ReadToEnd
            sr.Close()

        Catch ex As Exception

            MsgBox(GetNLSString("ERRORLICENSEFILEREAD"), MsgBoxStyle.Critical)
            Return False

        End Try

        Return True

    End Function

    Public Function SaveLicenseData() As Boolean

        Try

            Dim sw As New System.IO.StreamWriter(GetLicenseFileName)
            sw.Write(sLicenseXML)
            sw.Flush()
            sw.Close()

        Catch ex As Exception

            MsgBox(GetNLSString("ERRORLICENSEFILEWRITE"), MsgBoxStyle.Critical)
            Return False

        End Try

        Return True

    End Function

End Module
