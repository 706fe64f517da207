''' <summary>
''' Runs as a headless startup task that copies a point balance from a SQL Server users table into a
''' local dBASE SysPar table, then terminates without showing the form. Command-line arguments
''' switch it into a configuration mode instead, which stores the data folder or the
''' READPOINT_STARTED flag in My.Settings and exits. Form1_Load drives everything: it opens two Jet
''' connections built by dbf_cnstr and dbf_cnstr1 against the PUBDATA folder under PubDatapath,
''' reads the account and password from SysPar, looks them up through cnstr, and writes the point
''' value back. Failures can clear READPOINT_STARTED so later launches exit at once.
''' </summary>
Public Class Form1
    Dim returnStr As String

    Dim returnStrkk As String

    Dim sqlcn As New OleDb.OleDbConnection
    Dim sqlcmd As New OleDb.OleDbCommand
    Dim sqldr As OleDb.OleDbDataReader
    Dim timestr As String
    Dim sqlstring As String

    Dim sqlcn1 As New OleDb.OleDbConnection
    Dim sqlcmd1 As New OleDb.OleDbCommand
    Dim sqldr1 As OleDb.OleDbDataReader


    Dim mssqlcn As New SqlClient.SqlConnection
    Dim mssqlcmd As New SqlClient.SqlCommand
    Dim mssqldr As SqlClient.SqlDataReader



    Dim comportflag As String

    Dim connectstring As String

    ''' <summary>
    ''' Every path through this handler reaches End, so the process terminates and the form is never
    ''' shown; the settings check and all database work happen here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any argument makes this a configuration run: recognised keywords are handled,
            ' unknown ones do nothing, and End follows in every case.
            If My.Application.CommandLineArgs.Count > 0 Then
                Select Case My.Application.CommandLineArgs(0).ToString.ToUpper
                    Case "PATH"
                        If My.Application.CommandLineArgs.Count = 2 Then
                            If My.Computer.FileSystem.DirectoryExists(My.Application.CommandLineArgs(1).ToString.Trim) = False Then
                                MsgBox("Path incorrect '" & My.Application.CommandLineArgs(1).ToString.Trim & "'")
                                End
                            Else
                                ' Example: slepoint PATH C:\vd20\education05 stores that folder,
                                ' so dbf_cnstr later points at C:\vd20\education05\PUBDATA\.
                                My.Settings.PubDatapath = My.Application.CommandLineArgs(1).ToString.Trim
                                My.Settings.Save()
                                MsgBox("Path Set to '" & My.Settings.PubDatapath & "'", MsgBoxStyle.Information)
                            End If
                        Else
                            MsgBox("Required Format: slepoint Path <Path Name eg C:\vd20\education05 >", MsgBoxStyle.Critical)
                        End If
                    Case "START_READPOINT"
                        If My.Application.CommandLineArgs.Count = 2 Then
                            ' The value is compared case-sensitively and without the ToUpper used
                            ' for the keyword, so only the exact text FALSE disables reading;
                            ' false or any other value enables it.
                            If My.Application.CommandLineArgs(1) = "FALSE" Then
                                My.Settings.READPOINT_STARTED = False
                            Else
                                My.Settings.READPOINT_STARTED = True
                            End If
                            My.Settings.Save()
                        Else
                            MsgBox("格式錯誤 正確格式為 :slepoint START_READPOINT TRUE/FALSE EG: Slepoint START_READPOINT TRUE")
                        End If
                    Case "HELP"
                        MsgBox("1. Slepoint Path PathName [eg: Slepoint Path C:\vd20\education05]. (Present path = " & My.Settings.PubDatapath & ")" & _
                         "2. slepoint START_READPOINT TRUE/FALSE EG: Slepoint START_READPOINT TRUE")
                End Select

                End
            End If
            ' A False flag, set by START_READPOINT FALSE or by answering Yes in an error prompt,
            ' makes every normal launch exit here.
            If My.Settings.READPOINT_STARTED = False Then End

            Try
                sqlcn.ConnectionString = dbf_cnstr()
                sqlcmd.Connection = sqlcn
                ' Closing and reopening when the state is not Closed gives a freshly opened
                ' connection either way.
                If sqlcmd.Connection.State = ConnectionState.Closed Then
                    sqlcmd.Connection.Open()
                Else
                    sqlcmd.Connection.Close()
                    sqlcmd.Connection.Open()
                End If
            Catch ex As Exception
                MsgBox("無法連接資料庫，請確認！！" + vbCrLf + "錯誤訊息：" + vbCrLf + ex.Message)
                End
            End Try
            ' A second connection to the same folder is needed because the SysPar reader opened on
            ' it stays open while the update later runs on sqlcn.
            Try
                sqlcn1.ConnectionString = dbf_cnstr1()
                sqlcmd1.Connection = sqlcn1
                If sqlcmd1.Connection.State = ConnectionState.Closed Then
                    sqlcmd1.Connection.Open()
                Else
                    sqlcmd1.Connection.Close()
                    sqlcmd1.Connection.Open()
                End If
            Catch ex As Exception
                MsgBox("無法連接資料庫，請確認！！" + vbCrLf + "錯誤訊息：" + vbCrLf + ex.Message)
                End
            End Try
            sqlstring = "select * from SysPar "
            sqlcmd1.CommandText = sqlstring
            sqldr1 = sqlcmd1.ExecuteReader
            If sqldr1.HasRows Then
                sqldr1.Read()
                Dim tempaccount As String = ""
                Dim temppw As String = ""
                ' ToString turns a DBNull field into an empty string, so a missing account skips
                ' the lookup below.
                tempaccount = sqldr1.GetValue(23).ToString
                temppw = sqldr1.GetValue(24).ToString

                If tempaccount <> "" Then

                    Dim tpoint As String
                    Dim updatestr As String
                    ' If no users row matches, this default is written back, so the stored balance
                    ' becomes 0.
                    tpoint = "0"
                    Try
                        mssqlcn.ConnectionString = cnstr()
                        mssqlcmd.Connection = mssqlcn
                        If mssqlcmd.Connection.State = ConnectionState.Closed Then
                            mssqlcmd.Connection.Open()
                        Else
                            mssqlcmd.Connection.Close()
                            mssqlcmd.Connection.Open()
                        End If
                    Catch ex As Exception
                        MsgBox("簡訊網資料庫路徑錯誤，請確認！！")
                    End Try
                    sqlstring = "select * from users where account = @account and pw = @pw "
                    mssqlcmd.CommandText = sqlstring
                    mssqlcmd.Parameters.AddWithValue("@account", tempaccount)
                    mssqlcmd.Parameters.AddWithValue("@pw", temppw)
                    mssqldr = mssqlcmd.ExecuteReader
                    If mssqldr.HasRows Then
                        mssqldr.Read()
                        ' The point column is converted to String implicitly; only the first
                        ' matching row is read.
                        tpoint = mssqldr("point")

                    End If
                    mssqlcmd.Connection.Close()

                    If sqlcmd.Connection.State = ConnectionState.Closed Then
                        sqlcmd.Connection.Open()
                    Else
                        sqlcmd.Connection.Close()
                        sqlcmd.Connection.Open()
                    End If
                    ' OleDb ignores parameter names and binds ? placeholders by position, so the
                    ' values must be added in the order point, account, password.
                    updatestr = " SYSF11 = ? " & _
                                    "where SYSF24 = ? and SYSF25 = ? "
                    sqlcmd.CommandText = "UPDATE SysPar SET " & updatestr & " "
                    sqlcmd.Parameters.AddWithValue("?", tpoint)
                    sqlcmd.Parameters.AddWithValue("?", tempaccount)
                    sqlcmd.Parameters.AddWithValue("?", temppw)
                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Connection.Close()

                End If

            End If
            sqlcmd1.Connection.Close()
        Catch ex As Exception
            ' Answering Yes saves READPOINT_STARTED as False, so later launches stop at the
            ' settings check; No leaves it set, and the process ends either way.
            If MsgBox("讀簡訊點數時發生錯誤(有可能是系統資源分配的問題)。 您要取消讀取簡訊點數嗎(不會影響到發送簡訊)？" + vbCrLf + ex.Message, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                My.Settings.READPOINT_STARTED = False
                My.Settings.Save()
                MsgBox("設定成功", MsgBoxStyle.Exclamation)

            End If

        End Try
        End
    End Sub

	''' <summary>
	''' Builds a Jet connection to the dBASE IV tables in the PUBDATA subfolder of PubDatapath;
	''' dbf_cnstr1 returns the same string for the second connection.
	''' </summary>
	Public Function dbf_cnstr() As String
		Dim retstr As String
		retstr = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=dBASE IV;Data Source=" + My.Settings.PubDatapath + "\PUBDATA\;User ID=;Password="
		dbf_cnstr = retstr
    End Function
	Public Function dbf_cnstr1() As String
		Dim retstr As String
		retstr = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=dBASE IV;Data Source=" + My.Settings.PubDatapath + "\PUBDATA\;User ID=;Password="
		dbf_cnstr1 = retstr
    End Function
    ''' <summary>
    ''' Returns a fixed connection string for the SQL Server database holding the users table;
    ''' unlike the dBASE strings it does not depend on settings.
    ''' </summary>
    Public Function cnstr() As String
        Dim retstr As String

        retstr = "Data Source=sqlserver.example;Initial Catalog=<database>;Persist Security Info=True;User ID=<db-user>;Password=<db-password>"

        cnstr = retstr
    End Function

End Class
