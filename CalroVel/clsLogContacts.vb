' Keeps one appending text log on the storage card and provides helpers that format entries for
' it: a timestamp, a memory summary and changes in the last native error codes. StartLog must run
' before anything is recorded, because WriteLog silently does nothing while no writer is open, and
' EndLog writes a footer and closes the writer again. Each public logging method swallows its own
' exceptions, so logging never raises into the caller. The two error-code fields hold the last
' values seen, so LogGetLastError reports only codes that differ from the previous call.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO

#Region "DOCUMENTATION"
'.SYNOPSIS
'Class implements multiple logfiles
'.DESCRIPTION
' As CalroVel is as application only used on only one device, multiple instances is not ever a problem in this class.
#End Region

Public Class clsLogContacts

    Public Const C_LOGLEVELFILE_BASIC As String = "\Contacts_Log_Level_Basic.xml"
    Public Const C_LOGLEVELFILE_CASE_EXT As String = "\Contacts_Log_Level_CaseExt.xml"
    Public Const C_LOGLEVELFILE_CASE_ALL As String = "\Contacts_Log_Level_All.xml"

    Private Const C_LOGFILE As String = "\Pronto_Contacts_Log.txt"

    ''' <summary>
    ''' Open writer used by all logging methods; Nothing means logging is off, either before
    ''' StartLog or after EndLog.
    ''' </summary>
    Private StreamWriterLog As StreamWriter

    <DllImport("kernel32", EntryPoint:="SetLastError", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Sub SetLastError(ByVal dwErrCode As Long)
    End Sub

    <DllImport("kernel32", EntryPoint:="GetLastError", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function GetLastError() As Long
    End Function

    ''' <summary>
    ''' Last Win32 and VB DLL error codes reported by LogGetLastError; starting them at 0 means the
    ''' first nonzero code is always reported.
    ''' </summary>
    Private m_GetLastErrorOld As Integer
    Private m_GetLastErrorDllOld As Integer

    Public Sub New()
        MyNew()
    End Sub

    Private Sub MyNew()
        m_GetLastErrorOld = 0
        m_GetLastErrorDllOld = 0
    End Sub

    Public Sub EndLog()
        Try
            ' The Nothing check makes a second EndLog, or one without StartLog, a no-op; clearing
            ' the field afterwards also turns later WriteLog calls into no-ops.
            If Not StreamWriterLog Is Nothing Then
                StreamWriterLog.WriteLine("************************** On End **************************")
                StreamWriterLog.Flush()
                StreamWriterLog.WriteLine(LogTimeStamp() & LogMemory())
                StreamWriterLog.WriteLine("************************** Log END **************************")
                StreamWriterLog.WriteLine("****************************************************************")
                StreamWriterLog.WriteLine("****************************************************************")
                StreamWriterLog.Flush()
                StreamWriterLog.Close()
                StreamWriterLog = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    '''  Sub StartLog : sets log path and filename, creates or attach file. Used for debugging and reporting problems.
    ''' </summary>
    Public Sub StartLog()
        Dim strPath As String
        Try
            ' C_LOGFILE begins with a backslash, so the storage card path must come without a
            ' trailing separator.
            strPath = Pronto.Strings.Pathes.StorageCard & C_LOGFILE

            ' Closing an already open writer lets StartLog be called again without leaving the old
            ' file handle open.
            If Not StreamWriterLog Is Nothing Then
                StreamWriterLog.Flush()
                StreamWriterLog.Close()
            End If

            ' AppendText creates the file when it is missing and otherwise writes at its end, so
            ' entries from earlier sessions remain; AutoFlush pushes every line to the file at
            ' once.
            StreamWriterLog = File.AppendText(strPath)
            StreamWriterLog.AutoFlush = True
            StreamWriterLog.WriteLine("************************** Log Start **************************")
            StreamWriterLog.WriteLine("****************************************************************")
            StreamWriterLog.WriteLine("****************************************************************")
        Catch ex As Exception
        End Try

        ' Resetting the baselines lets the first LogGetLastError of the new session report any
        ' nonzero code.
        m_GetLastErrorOld = 0
        m_GetLastErrorDllOld = 0

    End Sub

    ''' <summary>
    '''  Sub WriteLog : Append log path and filename, creates or attach file. Used for debugging and reporting problems.
    ''' </summary>
    Public Sub WriteLog(ByVal strInfo As String)
        Try
            If Not StreamWriterLog Is Nothing Then
                ' Each entry is the timestamp, then " ***", the text and "###"; for strInfo
                ' "Saved" the line ends in " ***Saved###".
                StreamWriterLog.WriteLine(LogTimeStamp() & " ***" & strInfo & "###")
                StreamWriterLog.Flush()
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Function LogTimeStamp time for log. Used in logging.
    ''' </summary>
    Public Function LogTimeStamp() As String
        Try
            LogTimeStamp = Pronto.DateTime.Time2HMSStr(Pronto.DateTime.GetLocalTime)
        Catch ex As Exception
            ' An empty string keeps the concatenations in WriteLog and EndLog working when the
            ' time cannot be read.
            LogTimeStamp = ""
        End Try
    End Function


    ''' <summary>
    ''' Function LogMemory() reads memory values. Used in logging
    ''' </summary>
    ''' <returns>returns a stringvalue with memory reads</returns>
    Public Function LogMemory() As String

        ' Starting empty lets the Catch append its note to whatever segments were already
        ' collected.
        LogMemory = ""

        Try
            Dim memKB As Long
            memKB = Pronto.Tools.Memory.FreeRamInKb()
            LogMemory = "Memory usable = " & memKB.ToString & " KB"

            Dim physmemFree As Long
            Dim physmemTotal As Long

            Pronto.Tools.Memory.PhysicalRam(physmemTotal, physmemFree)
            LogMemory &= " physical = " & physmemFree.ToString & " from  " & physmemTotal.ToString & " KB"


            Dim virtmemFree As Long
            Dim virtmemTotal As Long

            Pronto.Tools.Memory.VirtualRam(virtmemTotal, virtmemFree)
            LogMemory &= " virtual = " & virtmemFree.ToString & " from  " & virtmemTotal.ToString & " KB"

            Dim osmemFree As Long
            Dim osmemTotal As Long

            Pronto.Tools.ObjectStore.StoreInformation(osmemTotal, osmemFree)
            LogMemory &= " ObjectStore = " & osmemFree.ToString & " from " & osmemTotal.ToString & " KB"
        Catch ex As Exception
            ' Text built before the failing call stays, so a failure in VirtualRam still returns
            ' the usable and physical figures followed by this note.
            LogMemory &= " Error on getting memory values "
        End Try

        Return LogMemory

    End Function

    ''' <summary>
    ''' Function LogGetLastError() reads PInvoke marshal.GetLastWin32Error() and Err().LastDllError. Used for debugging.
    ''' </summary>
    ''' <returns>returns a stringvalue with error messages (if anny)</returns>
    ''' <remarks>Uses PInvoke marshal.GetLastWin32Error() and Err().LastDllError.</remarks>
    Public Function LogGetLastError() As String
        Dim strTempResult As String = ""
        Dim iErrorCode As Integer = 0
        Dim iErrorCodeDll As Integer = 0
        Dim boolChange As Boolean = False

        Try
            ' GetLastWin32Error returns the code left by the last P/Invoke call declared with
            ' SetLastError.
            iErrorCode = System.Runtime.InteropServices.Marshal.GetLastWin32Error()
            ' With a stored 0 and a current code 5, the result becomes "LogGetLastError ErrorCode
            ' = 5"; a second call that sees 5 again returns an empty string for this part.
            If m_GetLastErrorOld <> iErrorCode Then
                boolChange = True
                m_GetLastErrorOld = iErrorCode
                strTempResult = "LogGetLastError ErrorCode = " & iErrorCode.ToString
            End If

            iErrorCodeDll = Err.LastDllError
            If (m_GetLastErrorDllOld <> iErrorCodeDll) Then
                m_GetLastErrorDllOld = iErrorCodeDll
                ' When both codes changed, the DLL code is appended to the first text: old values
                ' 0 and 0 with new values 5 and 5 give "LogGetLastError ErrorCode = 5 ErrorCodeDll
                ' = 5".
                If boolChange Then
                    strTempResult &= " ErrorCodeDll = " & iErrorCodeDll.ToString
                Else
                    strTempResult = "LogGetLastError ErrorCodeDll = " & iErrorCodeDll.ToString
                End If
            End If
        Catch ex As Exception
            strTempResult = "Error in LogGetLastError " & ex.ToString & " ErrorCode = " & iErrorCode.ToString
        End Try

        LogGetLastError = strTempResult
    End Function

End Class
