' Stand-in for Excel, a host program that cannot be had here. CreateObject("Excel.Application") makes
' this class; its Path is the folder of the stand-in excel.exe, a script that records which template
' it was asked to open.
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Property Path As String
        Get
            Return IO.Path.GetDirectoryName(GetType(Application).Assembly.Location)
        End Get
    End Property
End Class
