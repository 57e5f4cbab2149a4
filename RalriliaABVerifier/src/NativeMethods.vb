Option Infer Off

#Region "NativeMethods Class"
''' <summary>
''' Wraps the user32 calls used to pass a string to another window with WM_COPYDATA and to inject
''' a keystroke.
''' </summary>
Friend NotInheritable Class NativeMethods
#Region "WM"
  Public Const WM_COPYDATA As Integer = &H4A
#End Region
#Region "Public Structures"
  ''' <summary>
  ''' Mirrors the native COPYDATASTRUCT, so the field order and types must not change.
  ''' </summary>
  Public Structure CopyData
    Dim dwData As System.IntPtr
    Dim cbData As Integer
    Dim lpData As System.IntPtr
  End Structure
#End Region
#Region "Private Structures"
  ' Structure for SendKeyDown ()
  <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit)> _
  Private Structure INPUT
    ''' <summary>
    ''' The three input records overlap at offset 4, so only the one matching dwType carries
    ''' meaning.
    ''' </summary>
    <System.Runtime.InteropServices.FieldOffset(0)> Dim dwType As Integer
    <System.Runtime.InteropServices.FieldOffset(4)> Dim mouseInput As MOUSEINPUT
    <System.Runtime.InteropServices.FieldOffset(4)> Dim keyboardInput As KEYBDINPUT
    <System.Runtime.InteropServices.FieldOffset(4)> Dim hardwareInput As HARDWAREINPUT
  End Structure
  <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit)> _
  Private Structure KEYBDINPUT
    <System.Runtime.InteropServices.FieldOffset(0)> Dim wVk As Short
    <System.Runtime.InteropServices.FieldOffset(2)> Dim wScan As Short
    <System.Runtime.InteropServices.FieldOffset(4)> Dim dwFlags As Integer
    <System.Runtime.InteropServices.FieldOffset(8)> Dim time As Integer
    <System.Runtime.InteropServices.FieldOffset(12)> Dim dwExtraInfo As System.IntPtr
  End Structure
  <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit)> _
  Private Structure MOUSEINPUT
    <System.Runtime.InteropServices.FieldOffset(0)> Dim dx As Integer
    <System.Runtime.InteropServices.FieldOffset(4)> Dim dy As Integer
    <System.Runtime.InteropServices.FieldOffset(8)> Dim mouseData As Integer
    <System.Runtime.InteropServices.FieldOffset(12)> Dim dwFlags As Integer
    <System.Runtime.InteropServices.FieldOffset(16)> Dim time As Integer
    <System.Runtime.InteropServices.FieldOffset(20)> Dim dwExtraInfo As System.IntPtr
  End Structure
  <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit)> _
  Private Structure HARDWAREINPUT
    <System.Runtime.InteropServices.FieldOffset(0)> Dim uMsg As Integer
    <System.Runtime.InteropServices.FieldOffset(4)> Dim wParamL As Short
    <System.Runtime.InteropServices.FieldOffset(6)> Dim wParamH As Short
  End Structure
#End Region
#Region "Private Const"
  ''' <summary>
  ''' These codes are written to INPUT.dwType and pick which overlapped record SendInput reads.
  ''' </summary>
  Private Const INPUT_MOUSE As Integer = 0
  Private Const INPUT_KEYBOARD As Integer = 1
  Private Const INPUT_HARDWARE As Integer = 2
#End Region
#Region "Private DLLImport Methods"
  ''' <summary>
  ''' ByRef passes the address of the CopyData as lParam, which WM_COPYDATA expects.
  ''' </summary>
  Private Overloads Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" ( _
              ByVal hwnd As System.IntPtr, _
              ByVal msg As UInteger, _
              ByVal wparam As System.IntPtr, _
              ByRef lparam As CopyData) As IntPtr

  <System.Runtime.InteropServices.DllImportAttribute(("user32.dll"), CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
  Private Shared Function SendInput(ByVal cInputs As Integer, ByRef pInputs As INPUT, ByVal cbSize As Integer) As Integer

  End Function
#End Region
#Region "Public Static Methods"
  ''' <summary>
  ''' This will send the specified message with string data
  ''' </summary>
  Public Shared Overloads Function SendMessage(ByVal hwnd As System.IntPtr, ByVal msg As UInteger, ByVal wparam As System.IntPtr, ByVal lparam As String) As System.IntPtr
    ' The structure starts zeroed, so dwData is sent as zero.
    Dim cds As CopyData

    Try
      ' The text is copied to unmanaged memory for the receiving window. Freeing it in Finally
      ' works because SendMessage returns only after the target has handled the message.
      cds.lpData = System.Runtime.InteropServices.Marshal.StringToHGlobalAuto(lparam)
      ' The byte count is characters times character size and excludes the terminator. For
      ' example, "abc" with 2-byte characters gives 6. A Nothing lparam throws here.
      cds.cbData = lparam.Length * System.Runtime.InteropServices.Marshal.SystemDefaultCharSize
      Return SendMessage(hwnd, msg, wparam, cds)
    Finally
      System.Runtime.InteropServices.Marshal.FreeHGlobal(cds.lpData)
    End Try
  End Function
  ''' <summary>
  ''' Injects a single Down arrow press, with no release, into the input stream of the window that
  ''' has focus. The result is the number of events inserted, 0 if blocked.
  ''' </summary>
  Public Shared Overloads Function SendKeyDown() As Integer
    Dim inp As INPUT = New INPUT
    Dim kdi As KEYBDINPUT = New KEYBDINPUT

    'Fill in our input structure.
    inp.dwType = INPUT_KEYBOARD
    ' Assigning a fresh record clears the overlapped bytes before the keyboard fields are set.
    inp.keyboardInput = kdi
    inp.keyboardInput.wVk = Convert.ToInt16(Keys.Down)
    inp.keyboardInput.wScan = 0
    inp.keyboardInput.time = 0
    inp.keyboardInput.dwFlags = 0 ' Key press
    inp.keyboardInput.dwExtraInfo = IntPtr.Zero

    ' SendInput rejects the call unless cbSize equals the marshalled size of INPUT.
    Return SendInput(1, inp, System.Runtime.InteropServices.Marshal.SizeOf(GetType(INPUT)))
  End Function
#End Region
End Class
#End Region
