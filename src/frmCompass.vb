Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' The start of the program: reads a compass.txt into tblMaster, then shows frmMenu for it. It has
''' no window of its own; when shown it reads, runs and closes.
''' </summary>
Public Class frmCompass
    Inherits Form

    Public cn As OleDbConnection
    Public compassPath As String
    Public compassDir As String
    Public compassTitle As String
    Public licenceLevel As Integer = 0
    Public licenceNumber As String = ""
    Public debug As Boolean = False

    '設定（最初の[タイトル]より前の行）
    Private settings As New Dictionary(Of String, String)

    ''' <summary>
    ''' Command line: the compass.txt path, then its title (the rest of the line), as frmMenu's
    ''' restart writes it. Without a path, compass.txt beside the exe; without a title, its folder's name.
    ''' </summary>
    Public Shared Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Dim path As String = If(args.Length > 0, args(0), System.IO.Path.Combine(Application.StartupPath, "compass.txt"))
        Dim title As String = If(args.Length > 1, String.Join(" ", args, 1, args.Length - 1), New DirectoryInfo(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path))).Name)
        Using f As New frmCompass(path, title)
            f.ShowDialog()
        End Using
    End Sub

    Public Sub New(ByVal compassPath As String, ByVal title As String)
        Me.compassPath = compassPath
        Me.compassDir = Path.GetDirectoryName(Path.GetFullPath(compassPath))
        Me.compassTitle = title
        Me.ShowInTaskbar = False
        Me.Opacity = 0
        Me.Size = New Size(1, 1)
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(-100, -100)
        Dim db As String = Path.Combine(Path.GetDirectoryName(GetType(frmCompass).Assembly.Location), "compass.db")
        cn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & db)
    End Sub

    Private Sub frmCompass_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ReadCompass()
        runCompass()
        Me.Close()
    End Sub

    Public Function getCompassValue(ByVal key As String) As String
        Return If(settings.ContainsKey(key), settings(key), "")
    End Function

    ''' <summary>
    ''' Reads compassPath (Shift_JIS, or UTF-8 with a byte-order mark) into tblMaster anew, and the
    ''' licence from tblSetting.
    ''' </summary>
    Public Sub ReadCompass()
        Dim lines() As String
        Using sr As New StreamReader(compassPath, Encoding.GetEncoding("shift_jis"), True)
            lines = sr.ReadToEnd().Replace(vbCrLf, vbLf).Split(CChar(vbLf))
        End Using

        settings.Clear()
        For Each line As String In lines
            If line.StartsWith("[") Then Exit For
            If line.Trim() <> "" AndAlso Not line.StartsWith("'") Then
                Dim pair() As String = line.Split(New Char() {" "c}, 2)
                settings(pair(0)) = If(pair.Length > 1, pair(1), "")
            End If
        Next
        debug = getCompassValue("デバッグ") = "○" Or getCompassValue("debug") = "yes"
        Dim titleBunrui As String = If(getCompassValue("モード") = "目次", "compass", "exe")

        cn.Open()
        Try
            Using tr As OleDbTransaction = cn.BeginTransaction()
                executeCommand("DELETE FROM tblMaster", cn)
                Dim title As String = Nothing
                Dim variables As New List(Of String)
                For i As Integer = 0 To lines.Length - 1
                    Dim line As String = lines(i).TrimEnd()
                    If line.Trim() = "" Then Continue For
                    Dim m As Match = Regex.Match(line, "^\[(.*?)\]\s?(.*)$")
                    If m.Success Then
                        title = m.Groups(1).Value
                        insertRow(tr, i + 1, titleBunrui, title, m.Groups(2).Value, line)
                    ElseIf title IsNot Nothing Then
                        If line.StartsWith("'") Then
                            insertRow(tr, i + 1, "comment", title, line, line)
                        Else
                            insertRow(tr, i + 1, "code", title, line.Replace("""", vbTab), line)
                            For Each v As Match In Regex.Matches(line, "\$[^\s""()+\-*/^&,=<>$]+")
                                If Not variables.Contains(v.Value) Then variables.Add(v.Value)
                            Next
                        End If
                    End If
                Next
                For Each v As String In variables
                    insertRow(tr, 0, "val", v, "", "")
                Next
                tr.Commit()
            End Using
            readLicence()
        Finally
            cn.Close()
        End Try
    End Sub

    Private Sub insertRow(ByVal tr As OleDbTransaction, ByVal masterID As Integer, ByVal bunrui As String, ByVal title As String, ByVal detail As String, ByVal external As String)
        Using dbcmd As New OleDbCommand("INSERT INTO tblMaster (masterID, bunrui, title, detail, external) VALUES (?, ?, ?, ?, ?)", cn)
            dbcmd.Transaction = tr
            dbcmd.Parameters.AddWithValue("@masterID", masterID)
            dbcmd.Parameters.AddWithValue("@bunrui", bunrui)
            dbcmd.Parameters.AddWithValue("@title", title)
            dbcmd.Parameters.AddWithValue("@detail", detail)
            dbcmd.Parameters.AddWithValue("@external", external)
            dbcmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The stored key is checked as frmMenu checks a key it is given, and must belong to this
    ''' computer; any other key, or none, leaves level 0.
    ''' </summary>
    Private Sub readLicence()
        licenceLevel = 0
        licenceNumber = ""
        Dim key As String = queryCommand("SELECT content FROM tblSetting WHERE title = 'licence_key'", cn)
        Dim licenceVer As String = queryCommand("SELECT content FROM tblSetting WHERE title = 'licence_ver'", cn)
        Dim pcName As String = queryCommand("SELECT content FROM tblSetting WHERE title = 'pcname'", cn)
        If key.Length < 15 OrElse HashFromText(Mid(key, 1, 6) & "-compass" & licenceVer) <> Mid(key, 8, 8) Then Exit Sub
        If Not IsNumeric(Mid(key, 3, 4)) OrElse New DateTime(CInt(Mid(key, 3, 4)) + 1, 3, 31) < Today Then Exit Sub
        If pcName <> My.Computer.Name Then Exit Sub
        licenceNumber = Mid(key, 1, 6)
        licenceLevel = CInt(Val(Mid(key, 1, 2)))
    End Sub

    ''' <summary>
    ''' Shows frmMenu modally: the menu of entries in 目次 mode, the titles to run otherwise.
    ''' </summary>
    Public Sub runCompass()
        Dim target As String = If(getCompassValue("モード") = "目次", "menu", "TBasic")
        Using m As New frmMenu(Me, target, compassTitle)
            ' frmMenu's Load places itself; Mono centres a CenterScreen form after Load, .NET before it.
            If getCompassValue("表示位置") <> "" Or getCompassValue("display_position") <> "" Then m.StartPosition = FormStartPosition.Manual
            m.ShowDialog()
        End Using
    End Sub

End Class
