''' <summary>
''' Cuebanner Module
''' </summary>
Module CuebannerText
    ''' <summary>
    ''' This edit-control message sets the grey hint that shows while the box is empty.
    ''' </summary>
    Private Const EM_SETCUEBANNER As Integer = &H1501

    'Interop APIs
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As IntPtr, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr


    ''' <summary>
    ''' Set Cuebanner Text to comboboxes and textboxes
    ''' </summary>
    ''' <param name="cntrl">The control to apply the cue text to</param>
    ''' <param name="text">The cue text</param>
    Public Sub SetCueText(ByVal cntrl As Control, ByVal text As String)
        ' Text goes to the combo box's child Edit window. A combo box without one, such as a
        ' drop-down list, is left as it is. Other control types are ignored.
        If TypeOf cntrl Is ComboBox Then
            Dim hwnd As IntPtr = FindWindowEx(cntrl.Handle, IntPtr.Zero, "Edit", Nothing)
            If hwnd <> IntPtr.Zero Then
                ' A wParam of 0 hides the hint while the control has focus.
                SendMessage(hwnd, EM_SETCUEBANNER, 0, text)
            End If

        ElseIf TypeOf cntrl Is TextBox Then
            SendMessage(cntrl.Handle, EM_SETCUEBANNER, 0, text)
        End If
    End Sub

End Module
