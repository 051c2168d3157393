Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' Control extension methods suspend and resume repainting by sending WM_SETREDRAW. Call
''' SuspendDrawing before a batch of changes, then one of the ResumeDrawing overloads, which can
''' also repaint at once.
''' </summary>
Public Module Extensions

    ''' <summary>
    ''' WM_SETREDRAW is the Win32 message that turns repainting of a window on or off.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11 ' API required

    ''' <summary>
    ''' Every caller ignores the return value. wParam carries the on/off flag.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Function SendMessage(hWnd As IntPtr,
                                 Msg As Integer,
                                 wParam As Boolean,
                                 lParam As IntPtr) As Integer
    End Function

    <Extension>
    Public Sub ResumeDrawing(ByVal Target As Control, Redraw As Boolean)
        Try
            ' Reading Target.Handle creates the window if needed, and the empty Catch means
            ' failures are silently ignored.
            SendMessage(Target.Handle, WM_SETREDRAW, True, IntPtr.Zero)
            If Redraw Then
                ' Forces an immediate repaint, since changes made while suspended were not
                ' painted.
                Target.Refresh()
            End If
        Catch ex As Exception

        End Try

    End Sub

    <Extension>
    Public Sub SuspendDrawing(ByVal Target As Control)
        Try
            SendMessage(Target.Handle, WM_SETREDRAW, False, IntPtr.Zero)
        Catch ex As Exception

        End Try

    End Sub

    <Extension>
    Public Sub ResumeDrawing(ByVal Target As Control)
        ResumeDrawing(Target, True)
    End Sub

    <Extension>
    Public Sub ResumeDrawingSansRedraw(ByVal Target As Control)
        ' Painting is re-enabled but nothing repaints until the control is next invalidated.
        ResumeDrawing(Target, False)
    End Sub

End Module
