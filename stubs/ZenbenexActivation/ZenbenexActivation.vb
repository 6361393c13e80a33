' Stand-in for ZenbenexActivation, the maker's licensing and update library, which can't be had.
' It holds only the members the program calls. The licence always refuses, and the update check
' answers from a list of released versions kept in a file on this machine, in place of the
' maker's update server.
Imports System.IO

Public Class ZenbenexActivation

    ''' <summary>
    ''' The list of released versions: one line each, the version, a tab, then its change notes.
    ''' The environment variable ZENBENEX_VERSION_LIST names it; by default it is versions.txt
    ''' beside the program.
    ''' </summary>
    Public Shared Function VersionListPath() As String
        Dim setting As String = Environment.GetEnvironmentVariable("ZENBENEX_VERSION_LIST")
        If setting <> "" Then Return setting
        Return AppDomain.CurrentDomain.BaseDirectory & "versions.txt"
    End Function

    ''' <summary>
    ''' Always refuses: slot 1 is "invalid" and slots 0 to 9 otherwise hold empty strings.
    ''' </summary>
    Public Function checkLicense(ByVal productNumber As String, ByVal version As String) As String()
        Return Answer("invalid")
    End Function

    ''' <summary>
    ''' Always refuses whatever serial is given: slot 1 is "invalidserial".
    ''' </summary>
    Public Function UpdateLicense(ByVal serial As String, ByVal productNumber As String, ByVal version As String) As String()
        Return Answer("invalidserial")
    End Function

    Public Function StringToDateTime(ByVal text As String) As Date
        If text = "" Then Return Nothing
        Return Date.Parse(text, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' True when version is beyond limit, comparing the dotted numbers part by part.
    ''' </summary>
    Public Function CheckVersionLimit(ByVal limit As String, ByVal version As String) As Boolean
        Return CompareVersions(version, limit) > 0
    End Function

    ''' <summary>
    ''' Slot 1 "available", "current" or "error", 2 "CheckForUpdate", 3 the error message, 4 the
    ''' newest version newer than the installed one that the limit covers (else the installed
    ''' one), 5 the newest version, 6 the change notes of the versions newer than the installed one.
    ''' A limit of "0" covers every version.
    ''' </summary>
    Public Function CheckForUpdate(ByVal productNumber As String, ByVal installedVersion As String, ByVal versionLimit As String) As String()
        Dim result As String() = Answer("current")
        result(2) = "CheckForUpdate"
        Try
            Dim newest As String = installedVersion
            Dim available As String = installedVersion
            Dim changes As String = ""
            For Each line As String In File.ReadAllLines(VersionListPath())
                Dim parts As String() = line.Split(New Char() {ControlChars.Tab}, 2)
                Dim version As String = parts(0).Trim()
                If version = "" Then Continue For
                If CompareVersions(version, newest) > 0 Then newest = version
                If CompareVersions(version, installedVersion) > 0 Then
                    If parts.Length > 1 Then changes &= version & ": " & parts(1) & Environment.NewLine
                    If (versionLimit = "0" OrElse Not CheckVersionLimit(versionLimit, version)) AndAlso CompareVersions(version, available) > 0 Then available = version
                End If
            Next
            If available <> installedVersion Then result(1) = "available"
            result(4) = available
            result(5) = newest
            result(6) = changes
        Catch ex As Exception
            result(1) = "error"
            result(3) = ex.Message
        End Try
        Return result
    End Function

    Private Shared Function Answer(ByVal status As String) As String()
        Dim result(9) As String
        For i As Integer = 0 To result.Length - 1
            result(i) = ""
        Next
        result(1) = status
        Return result
    End Function

    ''' <summary>
    ''' Compares dotted version numbers part by part; a missing or non-numeric part counts as 0.
    ''' </summary>
    Private Shared Function CompareVersions(ByVal first As String, ByVal second As String) As Integer
        Dim a As String() = If(first, "").Split("."c)
        Dim b As String() = If(second, "").Split("."c)
        For i As Integer = 0 To Math.Max(a.Length, b.Length) - 1
            Dim x As Integer = If(i < a.Length, CInt(Val(a(i))), 0)
            Dim y As Integer = If(i < b.Length, CInt(Val(b(i))), 0)
            If x <> y Then Return x.CompareTo(y)
        Next
        Return 0
    End Function

End Class
