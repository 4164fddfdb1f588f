' A form whose button handlers forward each click straight to native entry points exported by
' SecondDll.dll, passing fixed literal arguments. The declarations are Shared subs and functions
' with empty bodies, and the runtime binds each one to its export on first call. Calls fall into
' two groups, the sa-prefixed entries and the Timeout_-prefixed entries, and the two groups are
' never mixed within a handler. Button1 and Button2 chain several Timeout_ calls in a fixed order,
' while Button3 to Button6 expose create, close, show and hide as separate clicks. The form keeps
' no fields, so nothing in this class carries state from one click to the next.
Imports System.Runtime.InteropServices

Public Class Form1
    '加载dll函数
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saShowWindow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saShowWindow(ByVal IsShow As Int32)
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saCloseWindow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saCloseWindow()
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saPauseShow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saPauseShow()
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saResumeShow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saResumeShow()
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saStopShow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saStopShow()
    End Sub
    ''' <summary>
    ''' VBByRefStr sends the path as an ANSI buffer passed by reference, and any change the native
    ''' side makes to that buffer is copied back into the caller's String variable after the call.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saShowImageFromFilePath", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function saShowImageFromFilePath(<System.Runtime.InteropServices.MarshalAs(UnmanagedType.VBByRefStr)> ByRef path As String, ByVal IsStretch As Int32, ByVal DesX As Int32, ByVal DesY As Int32, ByVal DesWidth As Int32, ByVal DesHeight As Int32, ByVal IsRGB As Int32) As Int32
    End Function
    ''' <summary>
    ''' Because data is ByRef Double, only the address of a single Double is passed, so handing over
    ''' an array means passing its first element, with data_cols and data_rows giving the extent.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saShowBlock", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saShowBlock(ByRef data As Double, ByVal data_cols As Int32, ByVal data_rows As Int32, ByVal DesX As Int32, ByVal DesY As Int32, ByVal DesWidth As Int32, ByVal DesHeight As Int32, ByVal IsRGB As Int32)
    End Sub
    ''' <summary>
    ''' Here uMill comes before IsRGB, but Timeout_ShowImageFromFilePath takes IsRGB before uMill,
    ''' so positional arguments must be checked against each declaration.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saShowImageFromFolderPath", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saShowImageFromFolderPath(<System.Runtime.InteropServices.MarshalAs(UnmanagedType.VBByRefStr)> ByRef path As String, ByVal IsStretch As Int32, ByVal DesX As Int32, ByVal DesY As Int32, ByVal DesWidth As Int32, ByVal DesHeight As Int32, ByVal uMill As Int32, ByVal IsRGB As Int32)
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saShowImageFromFolder", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saShowImageFromFolder(ByVal IsStretch As Int32, ByVal DesX As Int32, ByVal DesY As Int32, ByVal DesWidth As Int32, ByVal DesHeight As Int32, ByVal uMill As Int32, ByVal IsRGB As Int32)
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="saShowImageFromSelector", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub saShowImageFromSelector(ByVal IsStretch As Int32, ByVal DesX As Int32, ByVal DesY As Int32, ByVal DesWidth As Int32, ByVal DesHeight As Int32, ByVal uMill As Int32, ByVal IsRGB As Int32)
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="Timeout_ShowImageFromFilePath", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function Timeout_ShowImageFromFilePath(<System.Runtime.InteropServices.MarshalAs(UnmanagedType.VBByRefStr)> ByRef path As String, ByVal IsStretch As Int32, ByVal DesX As Int32, ByVal DesY As Int32, ByVal DesWidth As Int32, ByVal DesHeight As Int32, ByVal IsRGB As Int32, ByVal uMill As Int32) As Int32
    End Function
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="Timeout_CreateWindow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub Timeout_CreateWindow()
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="Timeout_CloseWindow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub Timeout_CloseWindow()
    End Sub
    <System.Runtime.InteropServices.DllImport("SecondDll.dll", EntryPoint:="Timeout_ShowWindow", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub Timeout_ShowWindow(ByVal isShow As Int32)
    End Sub

    Private Sub Btn1_Click(sender As Object, e As EventArgs) Handles Btn1.Click
        '如果文件与此程序在同级目录，可以直接写文件名字，否则需要写完整的文件路径
        Dim path As String = "123.jpg"
        ' Positionally this is IsStretch 0, DesX 0, DesY 0, DesWidth 1000, DesHeight 700 and IsRGB
        ' 1, and the Int32 result is not read.
        saShowImageFromFilePath(path, 0, 0, 0, 1000, 700, 1)
    End Sub

    Private Sub Btn2_Click(sender As Object, e As EventArgs) Handles Btn2.Click
        ' Btn2 and Btn3 differ only in the flag, 0 here and 1 there, passed as IsShow.
        saShowWindow(0)
    End Sub

    Private Sub Btn3_Click(sender As Object, e As EventArgs) Handles Btn3.Click
        saShowWindow(1)             '拓展显示器显示出来
    End Sub

    Private Sub Btn4_Click(sender As Object, e As EventArgs) Handles Btn4.Click
        saCloseWindow()             '关闭拓展屏
    End Sub

    Private Sub Btn5_Click(sender As Object, e As EventArgs) Handles Btn5.Click
        Dim path As String = "jpg_10"
        ' The value 500 lands in uMill and the final 1 in IsRGB, following this declaration's
        ' order.
        saShowImageFromFolderPath(path, 0, 0, 0, 1000, 700, 500, 1)     '显示文件夹
    End Sub
    Private Sub Btn6_Click(sender As Object, e As EventArgs) Handles Btn6.Click
        saPauseShow()
    End Sub

    Private Sub Btn7_Click(sender As Object, e As EventArgs) Handles Btn7.Click
        saResumeShow()
    End Sub

    Private Sub Btn8_Click(sender As Object, e As EventArgs) Handles Btn8.Click
        saStopShow()
    End Sub

    Private Sub Btn9_Click(sender As Object, e As EventArgs) Handles Btn9.Click
        ' Btn9 and Btn10 pass the same arguments as Btn5 except that no path is given.
        saShowImageFromFolder(0, 0, 0, 1000, 700, 500, 1)     '显示文件夹
    End Sub

    Private Sub Btn10_Click(sender As Object, e As EventArgs) Handles Btn10.Click
        saShowImageFromSelector(0, 0, 0, 1000, 700, 500, 1)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' These four calls run in sequence on the UI thread, so the form handles no other messages
        ' until each one returns, and the close is issued directly after the image call returns.
        Timeout_CreateWindow()                      '开启定时属性的拓展屏
        Timeout_ShowWindow(1)                       '显示拓展屏窗口
        Dim path As String = "123.jpg"
        '显示一张图片2000毫秒（2秒）
        Timeout_ShowImageFromFilePath(path, 0, 1200, 0, 1920, 1080, 1, 2000)      '显示单张图片如果文件与此程序在同级目录，可以直接写文件名字，否则需要写完整的文件路径
        Timeout_CloseWindow()                       '关闭定时属性的拓展屏窗口
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim i As Int32
        ' In VB, Dim path(9) gives an upper bound of 9, so the array holds ten elements, indexed 0
        ' through 9.
        Dim path(9) As String
        path(0) = "jpg_10/1.jpg"                    '放入文件的名称及路径到STRING数组中
        path(1) = "jpg_10/2.jpg"
        path(2) = "jpg_10/3.jpg"
        path(3) = "jpg_10/4.jpg"
        path(4) = "jpg_10/5.jpg"
        path(5) = "jpg_10/6.jpg"
        path(6) = "jpg_10/7.jpg"
        path(7) = "jpg_10/8.jpg"
        path(8) = "jpg_10/9.jpg"
        path(9) = "jpg_10/10.jpg"

        Timeout_CreateWindow()                      '开启定时属性的拓展屏
        Timeout_ShowWindow(1)                       '显示拓展屏窗口
        ' The bounds 0 To 9 are inclusive and match the array's upper bound, so each of the ten
        ' paths is passed once, with IsStretch 1 and a 700 by 450 area placed at DesX 0, DesY 600.
        For i = 0 To 9
            '显示一张图片2000毫秒（2秒）
            Timeout_ShowImageFromFilePath(path(i), 1, 0, 600, 700, 450, 1, 2000)
        Next i
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Button3 and Button4 split Button1's create and close steps into separate clicks.
        Timeout_CreateWindow()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Timeout_CloseWindow()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Button5 and Button6 pass 1 and 0 to Timeout_ShowWindow, the same pair of flags that Btn3
        ' and Btn2 send to saShowWindow.
        Timeout_ShowWindow(1)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Timeout_ShowWindow(0)
    End Sub

End Class
