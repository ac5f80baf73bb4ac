Imports System.Data.SQLite

Partial Public Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

End Class
