' Declares a public ReportMask class with no members of its own.
Imports System.Windows.Forms

Public Class ReportMask

End Class
