Option Explicit On
Option Strict Off

Imports Microsoft
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Data.SQLite
Imports XTCodeLib



Partial Public Class BatchCoding
    Inherits System.Windows.Forms.Form

End Class
