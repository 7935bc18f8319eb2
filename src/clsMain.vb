' Keeps database connection settings and the shared OleDb connection in module-level globals.
' ReadIni fills the settings from alexql.ini in the resolved working folder and builds the
' connection string, Open_Db opens CNALEX from it, and Close_Db releases it; the calls must run in
' that order.
Imports System.Data.OleDb

Public Module clsMain
    Public INTEGRATED_SECURITY As Single
    Public USER_NAME As String
    Public DATABASE_NAME As String
    Public PASSWORD_DB As String
    Public SERVER_NAME As String
    Public CONNECTION_STRING As String
    Public CNALEX As OleDbConnection
    Public TEMP_PATH As String
    Public PRIVATE_PATH As String

    Public Function ReadIni() As Boolean
        Dim csTool As ClsTool = New ClsTool
        ' GetAppDataFolder may show the profile dialog and also sets TEMP_PATH and PRIVATE_PATH as
        ' a side effect.
        Dim PATH_SELRELIA_QUERY As String = csTool.GetAppDataFolder & "\alexql.ini"
        ' Dir returns an empty string when the file is absent, so a missing settings file makes
        ' ReadIni return False.
        If Dir(PATH_SELRELIA_QUERY) > "" Then
            SERVER_NAME = cIniFile.ReadIni(PATH_SELRELIA_QUERY, "Connection String", "Data Source")
            DATABASE_NAME = cIniFile.ReadIni(PATH_SELRELIA_QUERY, "Connection String", "Initial Catalog")
            USER_NAME = cIniFile.ReadIni(PATH_SELRELIA_QUERY, "Connection String", "User ID")
            PASSWORD_DB = cIniFile.ReadIni(PATH_SELRELIA_QUERY, "Connection String", "User Password")
            ' Val reads the text, blank or absent as 0; any nonzero value selects Windows
            ' authentication in Db_Conn_Str.
            INTEGRATED_SECURITY = Val(cIniFile.ReadIni(PATH_SELRELIA_QUERY, "Connection String", "Integrated Security"))
            Db_Conn_Str()
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Reads the globals set by ReadIni; the SSPI branch leaves out user name and password
    ''' entirely.
    ''' </summary>
    Public Sub Db_Conn_Str()
        If INTEGRATED_SECURITY Then
            CONNECTION_STRING = _
            "Provider=" & "SQLOLEDB.1" & _
                ";Integrated Security=SSPI" & _
                ";Persist Security Info=False" & _
                ";Initial Catalog=" & DATABASE_NAME & _
                ";Data Source=" & SERVER_NAME & _
                ";"
        Else
            CONNECTION_STRING = _
            "Provider=" & "SQLOLEDB.1" & _
                ";Integrated Security=" & _
                ";Persist Security Info=False" & _
                ";User ID=" & USER_NAME & _
                ";Password=" & PASSWORD_DB & _
                ";Initial Catalog=" & DATABASE_NAME & _
                ";Data Source=" & SERVER_NAME & _
                ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;"
        End If
    End Sub
    Public Function Open_Db() As Boolean
        Open_Db = False
        ' Open failures set Err instead of throwing; a nonzero Err.Number is the only failure
        ' signal.
        On Error Resume Next
        ' A new connection replaces CNALEX on every call.
        CNALEX = New OleDbConnection(CONNECTION_STRING)
        CNALEX.Open()

        If Err.Number Then
            MsgBox("[" & Err.Number & "] - " & Err.Description, MsgBoxStyle.Critical, "Apertura Connession")
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Assumes Open_Db succeeded, since CNALEX is otherwise unset; Main calls it only then. The
    ''' result is never assigned, so it is always False.
    ''' </summary>
    Public Function Close_Db() As Boolean
        CNALEX.Close()
        CNALEX = Nothing

    End Function
End Module
