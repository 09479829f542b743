Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' The shell's interface that hands a context-menu handler the selected files (an IDataObject
''' holding a CF_HDROP list).
''' </summary>
<ComImport(), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("000214E8-0000-0000-C000-000000000046")> _
Public Interface IShellExtInit
    <PreserveSig()> Function Initialize(pidlFolder As IntPtr, lpdobj As IntPtr, hKeyProgID As UInt32) As Integer
End Interface

''' <summary>
''' The shell's context-menu interface, methods in its vtable order.
''' </summary>
<ComImport(), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("000214E4-0000-0000-C000-000000000046")> _
Public Interface IContextMenu
    <PreserveSig()> Function QueryContextMenu(hMenu As UInt32, iMenu As UInt32, idCmdFirst As Integer, idCmdLast As Integer, uFlags As UInt32) As Integer
    Sub InvokeCommand(pici As IntPtr)
    Sub GetCommandString(idCmd As Integer, uFlags As UInt32, pwReserved As Integer, commandString As StringBuilder, cchMax As Integer)
End Interface

''' <summary>
''' Clipboard formats asked of the shell's data object.
''' </summary>
Public Enum CLIPFORMAT
    CF_HDROP = 15
End Enum

''' <summary>
''' MENUITEMINFOW: one menu item handed to InsertMenuItem.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
Public Structure MENUITEMINFO
    Public cbSize As Integer
    Public fMask As Integer
    Public fType As Integer
    Public fState As Integer
    Public wID As Integer
    Public hSubMenu As IntPtr
    Public hbmpChecked As IntPtr
    Public hbmpUnchecked As IntPtr
    Public dwItemData As IntPtr
    Public dwTypeData As String
    Public cch As Integer
    Public hbmpItem As IntPtr
End Structure

''' <summary>
''' CMINVOKECOMMANDINFO: what the shell passes to InvokeCommand; verb is the offset of the
''' chosen item from idCmdFirst (or a verb string).
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure INVOKECOMMANDINFO
    Public cbSize As Integer
    Public fMask As Integer
    Public hwnd As IntPtr
    Public verb As IntPtr
    Public parameters As IntPtr
    Public directory As IntPtr
    Public nShow As Integer
    Public dwHotKey As Integer
    Public hIcon As IntPtr
End Structure

''' <summary>
''' The Windows shell and menu calls the handler makes.
''' </summary>
Public NotInheritable Class Helpers

    ''' <summary>
    ''' iFile &amp;HFFFFFFFF gives the number of files in the drop list; otherwise copies file iFile's
    ''' path into lpszFile (at most cch characters with the terminating null) and gives its length.
    ''' </summary>
    <DllImport("shell32.dll", CharSet:=CharSet.Unicode, EntryPoint:="DragQueryFileW")> _
    Public Shared Function DragQueryFile(hDrop As IntPtr, iFile As UInt32, lpszFile As StringBuilder, cch As Integer) As UInt32
    End Function

    ''' <summary>
    ''' Inserts an item into a menu before position uItem (fByPosition 1) or before the item with
    ''' that command id.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Unicode, EntryPoint:="InsertMenuItemW")> _
    Public Shared Function InsertMenuItem(hMenu As Integer, uItem As Integer, fByPosition As Integer, <[In]()> ByRef lpmii As MENUITEMINFO) As Boolean
    End Function

End Class
