Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region "Filter Lists"

#End Region

End Class
