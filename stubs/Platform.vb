' Stand-in for the device platform's app manager, controls, sound, folders, clock and memory
' readings (Pronto.AppManager, Pronto.Controls, Pronto.Audio, Pronto.Strings, Pronto.DateTime,
' Pronto.Tools): plain desktop counterparts, reading from the runtime and the machine where they can.
Namespace Pronto

    Public Class AppManager

        Public Enum MenuSection
            tools
        End Enum

        Public Event On_MenuItemClick(ByVal mi As MenuItem)
        Public Event On_Suspending()

        Public Sub New(ByVal TheForm As Form)
            AddHandler TheForm.FormClosed, AddressOf Form_FormClosed
        End Sub

        Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            RaiseEvent On_Suspending()
        End Sub

        Public Function AddMenuItem(ByVal Text As String, ByVal Section As MenuSection, ByVal Position As Integer) As MenuItem
            Dim mi As New MenuItem(Text)
            AddHandler mi.Click, AddressOf MenuItem_Click
            Return mi
        End Function

        Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent On_MenuItemClick(CType(sender, MenuItem))
        End Sub

    End Class

    Namespace Controls
        Public Class TextBox
            Inherits System.Windows.Forms.TextBox
        End Class
    End Namespace

    Public Class Audio

        Public Enum enBeep
            Alert
            ErrorBeep
        End Enum

        ''' <summary>There is no sound device: the busy sound is left out.</summary>
        Public Shared Sub BusyBeep_Start(ByVal Priority As System.Threading.ThreadPriority, ByVal FileName As String, ByVal boFlag As Boolean)
        End Sub

        Public Shared Sub BusyBeep_Stop(ByVal boFlag As Boolean)
        End Sub

        Public Shared Sub beep(ByVal Kind As enBeep, ByVal boFlag As Boolean)
            Console.WriteLine("beep: " & Kind.ToString)
        End Sub

    End Class

    Namespace Strings
        Public Class Pathes

            ''' <summary>The user's folder: CALROVEL_USER, else ~/CalroVel/User.</summary>
            Public Shared ReadOnly Property User As String
                Get
                    Return Folder("CALROVEL_USER", "User")
                End Get
            End Property

            ''' <summary>The storage card: CALROVEL_STORAGECARD, else ~/CalroVel/StorageCard.</summary>
            Public Shared ReadOnly Property StorageCard As String
                Get
                    Return Folder("CALROVEL_STORAGECARD", "StorageCard")
                End Get
            End Property

            Private Shared Function Folder(ByVal Variable As String, ByVal DefaultName As String) As String
                Dim strPath As String = Environment.GetEnvironmentVariable(Variable)
                If String.IsNullOrEmpty(strPath) Then
                    strPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "CalroVel", DefaultName)
                End If
                Directory.CreateDirectory(strPath)
                Return strPath
            End Function

        End Class
    End Namespace

    Public Class DateTime

        Public Shared Function GetLocalTime() As Date
            Return Now
        End Function

        Public Shared Function Time2HMSStr(ByVal Time As Date) As String
            Return Time.ToString("HH:mm:ss")
        End Function

    End Class

    Namespace Tools

        Public Class Memory

            ''' <summary>A figure of the machine's /proc/meminfo in KB, 0 where it has none.</summary>
            Private Shared Function MemInfoKb(ByVal Name As String) As Long
                For Each strLine As String In File.ReadAllLines("/proc/meminfo")
                    If strLine.StartsWith(Name & ":") Then Return CLng(strLine.Substring(Name.Length + 1).Replace("kB", "").Trim)
                Next
                Return 0
            End Function

            Public Shared Function FreeRamInKb() As Long
                Return MemInfoKb("MemAvailable")
            End Function

            Public Shared Sub PhysicalRam(ByRef Total As Long, ByRef Free As Long)
                Total = MemInfoKb("MemTotal")
                Free = MemInfoKb("MemFree")
            End Sub

            ''' <summary>RAM and swap together.</summary>
            Public Shared Sub VirtualRam(ByRef Total As Long, ByRef Free As Long)
                Total = MemInfoKb("MemTotal") + MemInfoKb("SwapTotal")
                Free = MemInfoKb("MemAvailable") + MemInfoKb("SwapFree")
            End Sub

        End Class

        Public Class ObjectStore

            Public Shared Sub StoreInformation(ByRef Total As Long, ByRef Free As Long)
                Dim objDrive As New DriveInfo(Pronto.Strings.Pathes.User)
                Total = objDrive.TotalSize \ 1024
                Free = objDrive.AvailableFreeSpace \ 1024
            End Sub

        End Class

    End Namespace

End Namespace
