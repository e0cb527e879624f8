''' <summary>
''' Wrapper around the kernel32 GlobalMemoryStatus call. Every property reads one shared snapshot.
''' </summary>
Public Class MemoryStatus
    Private Shared m_ms As MEMORYSTATUS_INFO

    Private Declare Sub GlobalMemoryStatus Lib "kernel32.dll" _
        (ByRef lpBuffer As MEMORYSTATUS_INFO)

    ''' <summary>
    ''' The call fills this structure by reference as one block. Field order must therefore match
    ''' the native structure.
    ''' </summary>
    Private Structure MEMORYSTATUS_INFO
        Dim dwLength As Integer
        Dim dwMemoryLoad As Integer
        Dim dwTotalPhys As Integer
        Dim dwAvailPhys As Integer
        Dim dwTotalPageFile As Integer
        Dim dwAvailPageFile As Integer
        Dim dwTotalVirtual As Integer
        Dim dwAvailVirtual As Integer
    End Structure

    ''' <summary>
    ''' The snapshot changes only here. Call Refresh before reading the properties to get current
    ''' numbers.
    ''' </summary>
    Public Shared Sub Refresh()
        m_ms.dwLength = Runtime.InteropServices.Marshal.SizeOf(GetType(MEMORYSTATUS_INFO))
        ' kernel32 exists only on Windows; elsewhere the snapshot stays empty.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then GlobalMemoryStatus(m_ms)
    End Sub
    ''' <summary>
    ''' The shared constructor fills the snapshot once, so the properties have data on first access.
    ''' </summary>
    Shared Sub New()
        Refresh()
    End Sub

    ''' <summary>
    ''' Percentage of physical memory in use, from 0 to 100.
    ''' </summary>
    Public Shared ReadOnly Property MemoryLoad() As Integer
        Get
            Return m_ms.dwMemoryLoad
        End Get
    End Property
    Public Shared ReadOnly Property TotalPhysical() As Integer
        Get
            Return m_ms.dwTotalPhys
        End Get
    End Property
    Public Shared ReadOnly Property AvaliablePhysical() As Integer
        Get
            Return m_ms.dwAvailPhys
        End Get
    End Property
    Public Shared ReadOnly Property TotalPageFile() As Integer
        Get
            Return m_ms.dwTotalPageFile
        End Get
    End Property
    Public Shared ReadOnly Property AvailablePageFile() As Integer
        Get
            Return m_ms.dwAvailPageFile
        End Get
    End Property
    Public Shared ReadOnly Property TotalVirtual() As Integer
        Get
            Return m_ms.dwTotalVirtual
        End Get
    End Property
    Public Shared ReadOnly Property AvailableVirtual() As Integer
        Get
            Return m_ms.dwAvailVirtual
        End Get
    End Property
End Class
