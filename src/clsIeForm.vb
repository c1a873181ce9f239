' Plain record of one tab's state, with public fields and no logic; until assigned, strings are
' Nothing, handles and process id are zero, and Selected is False.
Option Explicit On
Option Strict On
Public Class clsIeForm
    'This class module stores data for each IE tab
    Public Title As String
    Public URL As String
    Public HandleWindow As Integer
    Public HandleWindowBase As Integer
    Public HandleWindowBase2 As Integer
    Public HandleWindowProc As IntPtr
    Public HandleWindowProc2 As IntPtr
    Public WindowClassName As String
    Public WindowClassName2 As String
    Public ProcessId As Integer
    Public Selected As Boolean
End Class
