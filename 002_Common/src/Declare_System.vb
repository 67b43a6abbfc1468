' Collects Win32 entry points and the functions of Sx32w.dll in one module, so the rest of the
' program can call them directly. It covers menus, GDI drawing and palettes, memory, processes and
' threads, shell dialogs, printing, the registry and INI files. No Declare here names Ansi,
' Unicode or Auto, so VB marshals every String as ANSI, which agrees with the explicit ...A
' aliases. The CopyMemory and ZeroMemory overloads all bind RtlMoveMemory and RtlZeroMemory;
' overload resolution picks the one whose parameter types match the arguments, so a structure can
' move to and from a Byte buffer or a raw address without casts. Handles and addresses travel as
' Integer throughout.
Option Strict Off
Option Explicit On
''' <summary>
''' Being a Module, every non-Private declaration below can be called from anywhere in the project
''' without qualifying it by the module name.
''' </summary>
Public Module Declare_System
    '=======================
    ' メニュー関連
    '=======================
    Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    ''' <summary>
    ''' wFlags decides whether nPosition counts as a zero-based position or as a command identifier,
    ''' and what kind of item is inserted. A changed menu bar is not repainted by itself, so
    ''' DrawMenuBar must follow on the owning window.
    ''' </summary>
    Declare Function InsertMenu Lib "user32"  Alias "InsertMenuA" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer, ByVal wIDNewItem As Integer, ByVal lpNewItem As String) As Integer
    Declare Function DrawMenuBar Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function GetMenu Lib "user32" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' Returns -1 when hMenu is not a valid menu, so a loop bounded by this count should check for
    ''' that value first.
    ''' </summary>
    Declare Function GetMenuItemCount Lib "user32"  (ByVal hMenu As Integer) As Integer
    ''' <summary>
    ''' Returns -1 when the item at nPos opens a submenu rather than issuing a command; GetSubMenu
    ''' at the same position gives that submenu's handle.
    ''' </summary>
    Declare Function GetMenuItemID Lib "user32"  (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    ''' <summary>
    ''' lpString must already hold at least nMaxCount characters, because a ByVal String in a
    ''' Declare is handed over as a buffer whose changes come back to the caller. The return value
    ''' is the number of characters copied, so Left(buffer, result) is the item text. WFLAG chooses
    ''' whether wIDItem is a command id or a position.
    ''' </summary>
    Declare Function GetMenuString Lib "user32"  Alias "GetMenuStringA" (ByVal hMenu As Integer, ByVal wIDItem As Integer, ByVal lpString As String, ByVal nMaxCount As Integer, ByVal WFLAG As Integer) As Integer
    ''' <summary>
    ''' Returns -1 when no such item exists; otherwise it returns state flags (checked, grayed and
    ''' so on) that callers test bit by bit.
    ''' </summary>
    Declare Function GetMenuState Lib "user32"  (ByVal hMenu As Integer, ByVal Wid As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' Unlike DeleteMenu, removing an item that opens a submenu leaves that submenu's handle alive,
    ''' so it can be inserted again elsewhere.
    ''' </summary>
    Declare Function RemoveMenu Lib "user32"  (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' The RECT is in client coordinates, so Left and Top come back as 0 and Right and Bottom are
    ''' the client width and height.
    ''' </summary>
    Declare Function GetClientRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As Structures_MODULE.RECT) As Integer

    ''' <summary>
    ''' Each call adds or subtracts one from a display counter, and the cursor is visible only while
    ''' that counter is zero or more, so hide and show calls must be balanced.
    ''' </summary>
    Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer
    Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
    Declare Function ReleaseCapture Lib "user32" () As Integer
    Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function GetDesktopWindow Lib "user32" () As Integer
    ''' <summary>
    ''' Every DC taken here must be given back through ReleaseDC with the same window handle;
    ''' passing 0 as hwnd yields a DC for the whole screen.
    ''' </summary>
    Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
    Declare Function GetForegroundWindow Lib "user32" () As Integer
    ''' <summary>
    ''' An object still selected into a DC must be swapped out with SelectObject before it is
    ''' deleted here.
    ''' </summary>
    Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' LPPoint takes the first element of a Point array by reference, and nCount points are read
    ''' from there; System.Drawing.Point holds two 32-bit integers, the same layout as POINT.
    ''' </summary>
    Private Declare Sub Polyline Lib "gdi32" (ByVal hdc As IntPtr, ByRef LPPoint As System.Drawing.Point, ByVal nCount As Integer)
    Private Declare Function Ellipse Lib "gdi32" (ByVal hdc As IntPtr, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Private Declare Sub Arc Lib "gdi32" (ByVal hdc As IntPtr, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal X3 As Integer, ByVal Y3 As Integer, ByVal X4 As Integer, ByVal Y4 As Integer)
    Private Declare Sub Rectangle Lib "gdi32" (ByVal hdc As IntPtr, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
    ''' <summary>
    ''' crColor is a COLORREF laid out as 0x00BBGGRR: pure red is 255 and pure blue is &amp;HFF0000,
    ''' which is 16711680.
    ''' </summary>
    Private Declare Sub SetPixelV Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer)
    ''' <summary>
    ''' A memory DC from CreateCompatibleDC draws nothing visible until a bitmap from
    ''' CreateCompatibleBitmap is put into it with SelectObject. Before DeleteDC, select the
    ''' returned old object back in, then delete the bitmap with DeleteObject.
    ''' </summary>
    Private Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Private Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteDC Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Private Declare Function PatBlt Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal dwRop As Integer) As Integer
    ''' <summary>
    ''' lpPaletteEntries is the first element of an array that must hold at least wNumEntries
    ''' entries, because that many are written from there onward.
    ''' </summary>
    Private Declare Function GetSystemPaletteEntries Lib "gdi32" (ByVal hdc As IntPtr, ByVal wStartIndex As Integer, ByVal wNumEntries As Integer, ByRef lpPaletteEntries As Structures_MODULE.PALETTEENTRY) As Integer
    Private Declare Function SelectPalette Lib "gdi32" (ByVal hdc As IntPtr, ByVal hPalette As Integer, ByVal bForceBackground As Integer) As Integer
    Private Declare Function RealizePalette Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Private Declare Sub StretchBlt Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer)
    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    ''' <summary>
    ''' With wFillType 0 the fill spreads until it reaches the border color crColor; with 1 it
    ''' spreads across every pixel whose color equals crColor.
    ''' </summary>
    Private Declare Function ExtFloodFill Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer, ByVal wFillType As Integer) As Integer
    Declare Function SetPaletteEntries Lib "gdi32" (ByVal hPalette As Integer, ByVal wStartIndex As Integer, ByVal wNumEntries As Integer, ByRef lpPaletteEntries As Structures_MODULE.PALETTEENTRY) As Integer
    Declare Function GetPaletteEntries Lib "gdi32" (ByVal hPalette As Integer, ByVal wStartIndex As Integer, ByVal wNumEntries As Integer, ByRef lpPaletteEntries As Structures_MODULE.PALETTEENTRY) As Integer
    Declare Function ResizePalette Lib "gdi32" (ByVal hPalette As Integer, ByVal nNumEntries As Integer) As Integer
    ''' <summary>
    ''' The LOGPALETTE passed here names its version and entry count; a palette only affects drawing
    ''' once it has been selected with SelectPalette and mapped with RealizePalette on that DC.
    ''' </summary>
    Declare Function CreatePalette Lib "gdi32" (ByRef lpLogPalette As Structures_MODULE.LOGPALETTE) As Integer
    Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    ''' <summary>
    ''' While the process is still running, lpExitCode receives STILL_ACTIVE (259), so that value
    ''' cannot tell a live process from one that exited with 259.
    ''' </summary>
    Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    ''' <summary>
    ''' Returns 0 when access is refused or the process id is unknown; a nonzero handle has to be
    ''' closed later with CloseHandle.
    ''' </summary>
    Declare Function OpenProcess Lib "kernel32" (ByVal dwAccess As Integer, ByVal flnherit As Short, ByVal hObject As Integer) As Integer
    Declare Function GetCurrentProcessId Lib "kernel32" () As Integer
    Declare Sub GlobalMemoryStatus Lib "kernel32" (ByRef lpBuffer As Structures_MODULE.MEMORYSTATUS)
    ''' <summary>
    ''' Free space in bytes is sectors per cluster × bytes per sector × free clusters, for example 8
    ''' × 512 × 1000 = 4,096,000. That product can pass the Integer maximum, so multiplying in Long
    ''' keeps it from overflowing.
    ''' </summary>
    Declare Function GetDiskFreeSpace Lib "kernel32" Alias "GetDiskFreeSpaceA" (ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTotalNumberOfClusters As Integer) As Integer

    ''' <summary>
    ''' RtlMoveMemory takes the destination first. An Integer in first place is therefore an address
    ''' that receives cbCopy bytes, such as a pointer from GlobalLock, and a structure in first
    ''' place is filled from the address given second. The bytes copied are those of the structure's
    ''' marshaled layout.
    ''' </summary>
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal hpvDest As Integer, ByRef hpvSource As Structures_MODULE.DEVMODE_TYPE, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal hpvDest As Integer, ByRef hpvSource As Structures_MODULE.DEVNAMES_TYPE, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.DEVMODE_TYPE, ByVal hpvDest As Integer, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.DEVNAMES_TYPE, ByVal hpvDest As Integer, ByVal cbCopy As Integer)
    ''' <summary>
    ''' The String is marshaled as an ANSI BSTR, so its single-byte characters are copied into the
    ''' Byte buffer. cbCopy must not exceed the string's length, nor the bytes remaining after the
    ''' Byte element passed.
    ''' </summary>
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As Byte, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AnsiBStr)> ByVal hpvSource As String, ByVal cbCopy As Integer)
    ''' <summary>
    ''' In these overloads the structure sits in the destination slot, so RtlMoveMemory fills it
    ''' with cbCopy bytes starting at the Byte argument. The first element of a Byte array at least
    ''' cbCopy long covers the whole buffer.
    ''' </summary>
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As TFIndex, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As TFDATA_MODULE.TFDATA, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As NETPARA_MODULE.NETPARA, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As BFIndex_MODULE.BFIndex, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.TTmpMv, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.TSockRec, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.TLyrDspAttr, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.TAreaSet, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.TDataUpSet, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Structures_MODULE.TBoardList, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As DCAPT_MODULE.DCAPT, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As P_ID_MODULE.P_ID, ByRef hpvDest As Byte, ByVal cbCopy As Integer)

    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As NETZOKU_Module.NETZOKU, ByRef hpvDest As Byte, ByVal cbCopy As Integer)


    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As P_TBL_MODULE.P_TBL, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As PC_TBL, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As S_TBL_MODULE.S_TBL, ByRef hpvDest As Byte, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As NETCOLOR_MODULE.NETCOLOR, ByRef hpvDest As Byte, ByVal cbCopy As Integer)

    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As NETPAIR_MODULE.NETPAIR, ByRef hpvDest As Byte, ByVal cbCopy As Integer)

    ''' <summary>
    ''' Here the Byte argument is the destination, so the structure's marshaled bytes are written
    ''' into the buffer from that element onward; the buffer needs at least cbCopy bytes.
    ''' </summary>
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As TFIndex, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As TFDATA_MODULE.TFDATA, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As NETPARA_MODULE.NETPARA, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As BFIndex_MODULE.BFIndex, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TTmpMv, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TSockRec, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TLyrDspAttr, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TAreaSet, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TNetUpSet, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TDataUpSet, ByVal cbCopy As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvSource As Byte, ByRef hpvDest As Structures_MODULE.TBoardList, ByVal cbCopy As Integer)

    ''' <summary>
    ''' Sets the first Length bytes of the structure's marshaled copy to zero; that copy then comes
    ''' back into the structure because it is passed ByRef.
    ''' </summary>
    Declare Sub ZeroMemory Lib "kernel32" Alias "RtlZeroMemory" (ByRef Destination As Structures_MODULE.TSockRec, ByVal Length As Integer)
    Declare Sub ZeroMemory Lib "kernel32" Alias "RtlZeroMemory" (ByRef Destination As Structures_MODULE.TBoardList, ByVal Length As Integer)
    Declare Sub ZeroMemory Lib "kernel32" Alias "RtlZeroMemory" (ByRef Destination As TFDATA_MODULE.TFDATA, ByVal Length As Integer)
    Declare Sub ZeroMemory Lib "kernel32" Alias "RtlZeroMemory" (ByRef Destination As BFIndex_MODULE.BFIndex, ByVal Length As Integer)

    ''' <summary>
    ''' GlobalAlloc returns a handle, not an address. GlobalLock turns it into an address usable by
    ''' the Integer overloads of CopyMemory, and every lock needs a matching GlobalUnlock before
    ''' GlobalFree.
    ''' </summary>
    Declare Function GlobalLock Lib "kernel32" (ByVal hMem As Integer) As Integer
    Declare Function GlobalUnlock Lib "kernel32" (ByVal hMem As Integer) As Integer
    Declare Function GlobalAlloc Lib "kernel32" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As Integer
    Declare Function GlobalFree Lib "kernel32" (ByVal hMem As Integer) As Integer

    Declare Function GetCurrentProcess Lib "kernel32" () As Integer
    ''' <summary>
    ''' lpStartAddress is the raw entry-point address. If dwCreationFlags asks for a suspended
    ''' start, the thread runs only after ResumeThread.
    ''' </summary>
    Declare Function CreateThread Lib "kernel32" (ByRef lpThreadAttributes As Structures_MODULE.SECURITY_ATTRIBUTES, ByVal dwStackSize As Integer, _
                                                        ByVal lpStartAddress As Integer, ByRef lpParameter As Integer, _
                                                        ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    ''' <summary>
    ''' The duplicate written to lpTargetHandle is a separate handle and needs its own CloseHandle.
    ''' </summary>
    Declare Function DuplicateHandle Lib "kernel32" (ByVal hSourceProcessHandle As Integer, ByVal hSourceHandle As Integer, _
                                                       ByVal hTargetProcessHandle As Integer, ByRef lpTargetHandle As Integer, _
                                                       ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, _
                                                       ByVal dwOptions As Integer) As Integer
    ''' <summary>
    ''' Returns the suspend count from before the call: a thread created suspended returns 1 here
    ''' and starts running, because the count falls to 0.
    ''' </summary>
    Declare Function ResumeThread Lib "kernel32" (ByVal hThread As Integer) As Integer
    ''' <summary>
    ''' As with processes, STILL_ACTIVE (259) comes back while the thread has not finished.
    ''' </summary>
    Declare Function GetExitCodeThread Lib "kernel32" (ByVal hThread As Integer, ByRef lpExitCode As Integer) As Integer

    '=======================
    ' シェル関連
    '=======================
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpOperation As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFile As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpParameters As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    ''' <summary>
    ''' The SHELLEXECUTEINFO must have its size member set before the call; options in it can ask
    ''' for a process handle to be returned, which then needs CloseHandle.
    ''' </summary>
    Declare Function ShellExecuteEx Lib "shell32.dll" (ByRef ExecInfo As Structures_MODULE.SHELLEXECUTEINFO) As Integer
    ''' <summary>
    ''' Returns an ID list pointer, or 0 when the user cancels. A nonzero pointer goes to
    ''' SHGetPathFromIDList and must then be freed with CoTaskMemFree.
    ''' </summary>
    Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolderA" (ByRef lpbi As Structures_MODULE.typBROWSEINFO) As Integer
    ''' <summary>
    ''' pszPath must already be at least 260 characters long, because the full path plus its
    ''' terminating null is written into it; the result is zero when the item is not a file-system
    ''' folder.
    ''' </summary>
    Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    Declare Sub CoTaskMemFree Lib "ole32" (ByVal pv_Renamed As Integer)

    '=======================
    ' スレッド関連
    '=======================
    Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' A dwMilliseconds of -1 (0xFFFFFFFF) waits without limit. The result is 0 when the object is
    ''' signaled and 258 when the time runs out.
    ''' </summary>
    Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    '=======================
    Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer
    '=======================
    Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
    '=======================
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' Passing Nothing as lpOutput asks only for the number of items, which lets the caller size
    ''' the output buffer before a second call.
    ''' </summary>
    Declare Function DeviceCapabilities Lib "winspool.drv" Alias "DeviceCapabilitiesA" (ByVal lpDeviceName As String, ByVal lpPort As String, ByVal iIndex As Integer, ByVal lpOutput As String, ByVal lpDevMode As Integer) As Integer
    ''' <summary>
    ''' Returns nonzero when the user confirms. The structure then carries global memory handles for
    ''' the device mode and device names, which have to be locked before CopyMemory can read them.
    ''' </summary>
    Declare Function PrintDialog Lib "comdlg32.dll" Alias "PrintDlgA" (ByRef pPrintdlg As Structures_MODULE.PRINTDLG_TYPE) As Integer

    '=======================
    ' レジスト関連
    '=======================
    Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    ''' <summary>
    ''' lpcbData goes in as the buffer size in bytes and comes back as the bytes written, including
    ''' the terminating null for string values. lpData must be pre-filled to that size. A result of
    ''' 0 means success.
    ''' </summary>
    Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Declare Function RegCloseKey Lib "advapi32" (ByVal hKey As Integer) As Integer
    ''' <summary>
    ''' lpdwDisposition comes back as 1 when a new key was created and 2 when an existing key was
    ''' opened; the key in phkResult must be closed with RegCloseKey.
    ''' </summary>
    Declare Function RegCreateKeyEx Lib "advapi32" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As Structures_MODULE.SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    ''' <summary>
    ''' For a string value, cbData is the byte count including the terminating null: "ABC" takes 4.
    ''' </summary>
    Declare Function RegSetValueEx Lib "advapi32" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer

    '=======================
    ' ネットワーク関連（Ｗ32)
    '=======================
    ' Format a packet to send
    Declare Function RNBOsproFormatPacket Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal ApiPackSize As Short) As Short
    ' InitKey(All Port)
    Declare Function RNBOsproInitialize Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET) As Short
    ' Ｕｎｉｔの検索
    Declare Function RNBOsproFindFirstUnit Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal developerID As Short) As Short
    ' Unitの検索
    Declare Function RNBOsproFindNextUnit Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET) As Short
    ' Read
    Declare Function RNBOsproRead Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal address As Short, ByRef datum As Short) As Short
    ' Activate
    Declare Function RNBOsproActivate Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal wPass As Short, ByVal aPass1 As Short, ByVal aPass2 As Short, ByVal address As Short) As Short
    ' Query
    Declare Function RNBOsproQuery Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal address As Short, ByRef Query As Structures_MODULE.DATAQUERY, ByRef response As Structures_MODULE.DATAQUERY, ByRef unused As Integer, ByVal length As Short) As Short
    ' サーバーとの接続／切断
    Declare Function RNBOsproSetContactServer Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal srvr As String) As Short
    ''' <summary>
    ''' srvr is written into, so it must already hold at least strlen characters; a ByVal String in
    ''' a Declare lets the callee's changes return to the caller.
    ''' </summary>
    Declare Function RNBOsproGetContactServer Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal srvr As String, ByVal strlen As Short) As Short
    ''' <summary>
    ''' ApiPack is passed ByRef, so whatever the library writes into the packet is visible to the
    ''' next call made with the same variable.
    ''' </summary>
    Declare Function RNBOsproGetSubLicense Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal cellAdd As Short) As Short
    ''' <summary>
    ''' numSubLic is an output filled through its reference, so its value on entry does not carry
    ''' over.
    ''' </summary>
    Declare Function RNBOsproReleaseLicense Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal cellAdd As Short, ByRef numSubLic As Integer) As Short

    '------------------------------------------------------------------------------------------------------'
    '改2000-->
    '１ポートのハードリミットを取得（サーバー上の少なくとも１つのライセンスを
    '取得するよう他のネットワークユニットに通知するために使用）
    '   hrdLmt      ハードリミット
    Declare Function RNBOsproGetHardLimit Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByRef hrdLmt As Short) As Short
    'コールバック関数追加（仮）
    '   enumFlag NSPRO_ENUM_LOCAL or NSPRO_ENUM_REMOTE
    '   devID       確認したいデベロッパーコード
    '   serverInfo  情報を記録する構造体（'WNSPROUD.BAS')
    '   numServers  Server の数(戻り)
    Declare Function RNBOsproEnumServer Lib "Sx32w.dll" (ByVal enumFlag As Short, ByVal devID As Integer, ByRef serverInfo As Structures_MODULE.SrvrInfoArr, ByRef numServers As Short) As Short
    ''' <summary>
    ''' monitorInfo is filled through its reference for the key chosen by keyIndex; the Short result
    ''' is the status of the call.
    ''' </summary>
    Declare Function RNBOsproGetKeyInfo Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal devID As Integer, ByVal keyIndex As Short, ByRef monitorInfo As Structures_MODULE.NSPRO_MONITOR_INFO) As Short
    '通信プロトコルの設定
    '   ProtocolFlag as Short NSPRO_?????????
    Declare Function RNBOsproSetProtocol Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal ProtocolFlag As Short) As Short
    'デフォルトの接続時間を変更
    Declare Function RNBOsproSetHeartBeat Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal heartbeat As Integer) As Short
    '<--2000
    '------------------------------------------------------------------------------------------------------'
    ' Privilege Database Overwrite
    Declare Function RNBOsproOverwrite Lib "Sx32w.dll" (ByRef ApiPack As Structures_MODULE.APIPACKET, ByVal wPass As Short, ByVal oPass1 As Short, ByVal oPass2 As Short, ByVal address As Short, ByVal datum As Short, ByVal accessCode As Short) As Short
    ''' <summary>
    ''' Copies at most dtsize - 1 characters into retDt, which must already be that long, and
    ''' returns how many it copied without the null. With a 256-space buffer and the value "ABC" it
    ''' returns 3, so Left(retDt, 3) is the value. If the key is missing, def is copied instead.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "Kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal section As String, ByVal key As String, ByVal def As String, ByVal retDt As String, ByVal dtsize As Integer, ByVal files As String) As Integer
    ''' <summary>
    ''' Passing Nothing as Str deletes the key, and passing Nothing as Key deletes the whole
    ''' section.
    ''' </summary>
    Declare Function WritePrivateProfileString Lib "Kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal Section As String, ByVal Key As String, ByVal Str As String, ByVal FileName As String) As Boolean
    ''' <summary>
    ''' Returns Def when the key is missing. When the value starts with digits, the number read from
    ''' them is returned, so "12ab" gives 12.
    ''' </summary>
    Declare Function GetPrivateProfileInt Lib "Kernel32.dll" Alias "GetPrivateProfileIntA" (ByVal Section As String, ByVal Key As String, ByVal Def As Integer, ByVal filename As String) As Integer

End Module
