Imports System.IO

''' <summary>
''' The settings, lists and queues that frmMainMDI, MainForm and MyTcpClientConnection share, and
''' the helpers they call.
''' </summary>
Module modGlobal
    Public ListenerService As Boolean
    Public EvLog As New EventLog

    Public gUpdateBlTime As String
    Public strEMCS As String
    Public strIPassCS As String

    Public gTranFTP_IP As String
    Public gTranFTP_ID As String
    Public gTranFTP_PW As String
    Public gTranTime As String
    Public gTranFTPTime As String
    Public gBackupPath As String

    Public gBLFTP_IP As String
    Public gBLFTP_ID As String
    Public gBLFTP_PW As String
    Public gBLTime As String
    Public gTranBLTime As String

    Public gConnectServer As String
    Public gConnectMode As String
    Public gConnectID As String
    Public gConnectPS As String
    Public gIPass As String
    Public gEasyCard As String
    Public gReaderPort As Integer
    Public gLogSaveDay As Integer

    Public gLogFTP_IP As String
    Public gLogFTP_ID As String
    Public gLogFTP_PW As String
    Public gStationID As String

    '以讀卡機IP為鍵
    Public ClientList As New Hashtable
    Public ReaderIpList As New Hashtable
    Public ReaderBLList As New Hashtable
    Public gLastConnInfo As New Hashtable

    Public gBL_Version As String = ""
    Public Ftp_Queue As Queue = Queue.Synchronized(New Queue)
    Public Copy_File_Queue As Queue = Queue.Synchronized(New Queue)

    Public NeedSkipFtp As Boolean
    Public gIsFtpConnected As Boolean
    Public gIsCreateLog As Boolean
    Public gConnSuccess As Boolean
    Public gCheckNeedTran As Boolean

    ''' <summary>
    ''' Copies each file waiting in Copy_File_Queue into gBackupPath under its own name.
    ''' </summary>
    Public Sub StartCopyLogFile()
        Directory.CreateDirectory(gBackupPath)
        Do While Copy_File_Queue.Count > 0
            Dim sFile As String = Copy_File_Queue.Dequeue.ToString
            Dim sName As New oFile(sFile)
            File.Copy(sFile, Path.Combine(gBackupPath, sName.FileName & "." & sName.Exten), True)
        Loop
    End Sub

    ''' <summary>
    ''' Hands the configured value back as it is: the owner's decoding of stored passwords is not part
    ''' of this source, so the settings hold the values as the servers take them.
    ''' </summary>
    Public Function ConnStrDeEncryption(ByVal sValue As String) As String
        Return sValue
    End Function
End Module
