Imports System.Data.OleDb

''' <summary>
''' The program's start and the globals that its screens share.
''' Started as: Welmevo.exe pos|report|settings USERID
''' </summary>
Module modMain

    ' The signed-in user and the connection string of the data file.
    Public fappuserid As String = ""
    Public appServer As String = ""

    ' The lookup list (s_lov): the table to list, and the name or id it hands back.
    Public myTable As String = ""
    Public pdtName As String = ""

    ' The office profile (tbOFFICE, f_id 100) and the name shown in the screens' captions.
    Public Pridatro_POS_Client As String = ""
    Public f_name, f_towncity, f_telephone, f_owner, f_website, f_email, f_emailpass As String
    Public f_login_no, f_time_login As Integer
    Public floggingstatus As String = "No"
    Public cyberOption As String = "Off"

    ' The user's privileges, "Yes" or "No" each, from tbUSER.
    Public f_myshop, f_report, f_offx, f_log, f_curr, f_stock, f_discount, f_tax, f_myshoptype As String
    Public ft_cyber, ft_prtbw, ft_prtc, ft_scan, ft_ts, ft_bind, ft_lam, ft_pc, ft_misc, ft_exp As String

    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        If args.Length < 2 Then
            MsgBox("Start the program as: Welmevo.exe pos|report|settings USERID", MsgBoxStyle.Exclamation, "Welmevo")
            Exit Sub
        End If
        If Not StartSession(args(1)) Then Exit Sub
        Dim screen As Form
        Select Case LCase(args(0))
            Case "report"
                screen = New frmReport
            Case "settings"
                screen = New frmSettings
            Case "pos"
                screen = New frmPOS
            Case Else
                MsgBox("The screen '" & args(0) & "' is not available.", MsgBoxStyle.Exclamation, "Welmevo")
                Exit Sub
        End Select
        Application.Run(screen)
    End Sub

    ''' <summary>
    ''' Opens the data file (made from the schema when missing), loads the office profile and the
    ''' cyber option, and the user's privileges. False when the user id is unknown.
    ''' </summary>
    Public Function StartSession(ByVal userID As String) As Boolean
        appServer = My.Settings._dbcon
        Dim conn As New OleDbConnection
        conn.ConnectionString = appServer
        Dim dataFile As String = ""
        For Each part As String In appServer.Split(";"c)
            If part.Trim.StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then dataFile = part.Trim.Substring(12)
        Next
        Dim cmd As New OleDbCommand
        cmd.Connection = conn
        If Not IO.File.Exists(dataFile) Then
            cmd.CommandText = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Welmevo.sql"))
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        End If

        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter
        da.SelectCommand = cmd
        cmd.CommandText = "SELECT f_name, f_towncity, f_telephone, f_owner, f_website, f_email, f_emailpass, f_login_no, floggingstatus, f_time_login FROM tbOFFICE WHERE f_id = 100"
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                f_name = .Item("f_name") & ""
                Pridatro_POS_Client = f_name
                f_towncity = .Item("f_towncity") & ""
                f_telephone = .Item("f_telephone") & ""
                f_owner = .Item("f_owner") & ""
                f_website = .Item("f_website") & ""
                f_email = .Item("f_email") & ""
                f_emailpass = .Item("f_emailpass") & ""
                f_login_no = Val(.Item("f_login_no") & "")
                floggingstatus = .Item("floggingstatus") & ""
                f_time_login = Val(.Item("f_time_login") & "")
            End With
        End If
        ds.Reset()
        cmd.CommandText = "SELECT fCyberOption FROM tbCYBEROPTION"
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then cyberOption = ds.Tables(0).Rows(0).Item(0) & ""

        ds.Reset()
        cmd.CommandText = "SELECT * FROM tbUSER WHERE fuserid = ?"
        cmd.Parameters.AddWithValue("?", userID)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count = 0 Then
            MsgBox("The user ID '" & userID & "' is not known.", MsgBoxStyle.Critical, "Access denied")
            Return False
        End If
        fappuserid = userID
        With ds.Tables(0).Rows(0)
            f_myshop = .Item("f_myshop") & "" : f_report = .Item("f_report") & "" : f_offx = .Item("f_offx") & ""
            f_log = .Item("f_log") & "" : f_curr = .Item("f_curr") & "" : f_stock = .Item("f_stock") & ""
            f_discount = .Item("f_discount") & "" : f_tax = .Item("f_tax") & "" : f_myshoptype = .Item("f_myshoptype") & ""
            ft_cyber = .Item("ft_cyber") & "" : ft_prtbw = .Item("ft_prtbw") & "" : ft_prtc = .Item("ft_prtc") & ""
            ft_scan = .Item("ft_scan") & "" : ft_ts = .Item("ft_ts") & "" : ft_bind = .Item("ft_bind") & ""
            ft_lam = .Item("ft_lam") & "" : ft_pc = .Item("ft_pc") & "" : ft_misc = .Item("ft_misc") & ""
            ft_exp = .Item("ft_exp") & ""
        End With
        Return True
    End Function

End Module
