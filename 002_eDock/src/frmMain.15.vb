Imports Telerik.WinControls.UI
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    End Class
