Imports System
Imports System.Windows.Forms
Imports System.Data.oledb
Imports System.Math
Imports Microsoft


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
