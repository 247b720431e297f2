Imports VB = Microsoft.VisualBasic



Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form


End Class
End Namespace
