' Declares an empty public frmValuationReport class, importing Windows Forms, printing and Crystal
' Reports namespaces.
Imports System.Windows.Forms
Imports System.Drawing.Printing

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frmValuationReport

End Class
