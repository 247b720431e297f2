Option Strict Off
Option Explicit On 
Imports hssNET
Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
#End Region
	
End Class
End Namespace
