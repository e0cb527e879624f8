''' <summary>
''' Reads the Windows physical, page-file and virtual memory figures into one shared snapshot. The
''' shared constructor fills it on first use of the class, and Refresh fills it again on demand.
''' Every property reads only that cached snapshot, so the values stay the same until Refresh is
''' called again. On other platforms the structure keeps its default zeros.
''' </summary>
Public Class MemoryStatus
    Private Shared m_ms As MEMORYSTATUS_INFO

    ''' <summary>
    ''' ByRef lets the native call write straight into m_ms.
    ''' </summary>
    Private Declare Sub GlobalMemoryStatus Lib "kernel32.dll" _
        (ByRef lpBuffer As MEMORYSTATUS_INFO)

    ''' <summary>
    ''' The call fills this structure by reference as one block. Field order must therefore match
    ''' the native structure, whose byte counts are pointer-sized and unsigned.
    ''' </summary>
    Private Structure MEMORYSTATUS_INFO
        Dim dwLength As Integer
        Dim dwMemoryLoad As Integer
        Dim dwTotalPhys As UIntPtr
        Dim dwAvailPhys As UIntPtr
        Dim dwTotalPageFile As UIntPtr
        Dim dwAvailPageFile As UIntPtr
        Dim dwTotalVirtual As UIntPtr
        Dim dwAvailVirtual As UIntPtr
    End Structure

    Public Shared Sub Refresh()
        ' The length field must be set before the call. With 8-byte UIntPtr this gives 4 + 4 + 6 ×
        ' 8 = 56 bytes; with 4-byte UIntPtr it gives 32.
        m_ms.dwLength = Runtime.InteropServices.Marshal.SizeOf(GetType(MEMORYSTATUS_INFO))
        ' kernel32 exists only on Windows; elsewhere the snapshot stays empty.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then GlobalMemoryStatus(m_ms)
    End Sub
    ''' <summary>
    ''' Runs once, before any shared member is first used, so the properties never read an unfilled
    ''' snapshot on Windows.
    ''' </summary>
    Shared Sub New()
        Refresh()
    End Sub

    Public Shared ReadOnly Property MemoryLoad() As Integer
        Get
            ' The call reports this as a percentage from 0 to 100.
            Return m_ms.dwMemoryLoad
        End Get
    End Property
    Public Shared ReadOnly Property TotalPhysical() As ULong
        Get
            ' The conversion widens the pointer-sized count. With 4-byte UIntPtr the value can
            ' never go past the 32-bit range.
            Return m_ms.dwTotalPhys.ToUInt64
        End Get
    End Property
    Public Shared ReadOnly Property AvaliablePhysical() As ULong
        Get
            Return m_ms.dwAvailPhys.ToUInt64
        End Get
    End Property
    Public Shared ReadOnly Property TotalPageFile() As ULong
        Get
            Return m_ms.dwTotalPageFile.ToUInt64
        End Get
    End Property
    Public Shared ReadOnly Property AvailablePageFile() As ULong
        Get
            Return m_ms.dwAvailPageFile.ToUInt64
        End Get
    End Property
    Public Shared ReadOnly Property TotalVirtual() As ULong
        Get
            Return m_ms.dwTotalVirtual.ToUInt64
        End Get
    End Property
    Public Shared ReadOnly Property AvailableVirtual() As ULong
        Get
            Return m_ms.dwAvailVirtual.ToUInt64
        End Get
    End Property
End Class
